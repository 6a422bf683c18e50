/*
 * Exposes DB.tabcauc rows as ClsTabcauc objects with a code and a description, both held as
 * strings. There are two read paths. GetByPK and GetAllCollection keep the raw description via
 * GetTabcaucGestitiByDB. The GetListTabCauc overloads read the whole table for a company database
 * and go through GetByDB, which prefixes the description with the code and can lower-case the
 * code. ValorizzaRecordTabcaucByDB converts back by parsing the string code to a 16-bit integer;
 * errors anywhere are reported through ClsGestioneMessaggi.GeneraErrore and become null results.
 */
using System;
using GestoreMessaggi;
using System.Collections.Generic;
using DB;

namespace GestoreFramework
{
    public class ClsTabcauc : Cls_Base
    {
        /// <summary>
        /// Names the two columns; the members match the private field names.
        /// </summary>
        public enum FieldExp { tb_codcauc, tb_descauc }

        private const string NomeClasse = "ClsTabcauc";
        private static Object senderStatico;

        #region Ctors

        public ClsTabcauc()
        { }

        public ClsTabcauc(Object sender)
            : base(sender)
        { }
        #endregion

        /// <summary>
        /// Captured from ClsFramework.AziendaBusiness when the instance is constructed. A later
        /// change to the framework value is not seen through this instance's AziendaBusiness
        /// property.
        /// </summary>
        string aziendaBusiness = ClsFramework.AziendaBusiness;

        #region properties
        public string AziendaBusiness
        {
            get { return aziendaBusiness; }
        }

        private string tb_descauc;
        private string tb_codcauc;

        public string tb_Descauc
        {
            get { return tb_descauc; }
            set { tb_descauc = value; }
        }

        public string tb_Codcauc
        {
            get { return tb_codcauc; }
            set { tb_codcauc = value; }
        }
        #endregion

        /// <summary>
        /// Static lookup by key in database iddb. A null result means either no match or an
        /// exception that was reported.
        /// </summary>
        public static ClsTabcauc GetByPK(object codice, string iddb)
        {
            string nomeMetodo = "GetByPK";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabcauc.NomeClasse, nomeMetodo);

            try
            {
                DB.tabcauc clsTabcauc = DB.tabcauc.GetByPk(codice, iddb);

                if (clsTabcauc != null)
                {
                    return GetTabcaucGestitiByDB(clsTabcauc);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// Any exception, including one raised while iterating the DB collection, is reported
        /// through this instance's senderPerGestore. The method then returns null instead of a
        /// partial list.
        /// </summary>
        public tabcauc_Collection GetAllCollection(string idDb)
        {
            string nomeMetodo = "GetAllCollection";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabcauc.NomeClasse, nomeMetodo);

            try
            {
                DB.tabcauc_Collection clscollection = DB.tabcauc.GetAllCollection(idDb);
                tabcauc_Collection clsRitorno = new tabcauc_Collection();

                foreach (tabcauc clsTabcauc in clscollection)
                {
                    clsRitorno.Add(ClsTabcauc.GetTabcaucGestitiByDB(clsTabcauc));
                }

                return clsRitorno;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// Keeps the plain description and turns the numeric code into its string form, so 12
        /// becomes "12".
        /// </summary>
        private static ClsTabcauc GetTabcaucGestitiByDB(tabcauc TabcaucDB)
        {
            string nomeMetodo = "GetTabcaucGestitiByDB";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabcauc.NomeClasse, nomeMetodo);
            try
            {
                return new ClsTabcauc()
                {
                    tb_Codcauc = TabcaucDB.tb_codcauc.ToString(),
                    tb_Descauc = TabcaucDB.tb_descauc
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// Convert.ToInt16 reverses the string code: "12" becomes 12 and a null code becomes 0. A
        /// non-numeric or out-of-range text such as "40000" throws, is reported, and the method
        /// returns null.
        /// </summary>
        private tabcauc ValorizzaRecordTabcaucByDB()
        {
            string nomeMetodo = "ValorizzaRecordOperatByDB";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabcauc.NomeClasse, nomeMetodo);
            try
            {
                return new tabcauc
                {
                    tb_codcauc = Convert.ToInt16(tb_Codcauc),
                    tb_descauc = tb_descauc
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        #region Metodi

        /// <summary>
        /// Uses the framework's current AziendaBusiness as the database id and keeps the codes as
        /// read.
        /// </summary>
        public static tabcauc_Collection GetListTabCauc()
        {
            return GetListTabCauc(ClsFramework.AziendaBusiness, false);
        }

        public static tabcauc_Collection GetListTabCauc(string AziendaBusiness)
        {
            return GetListTabCauc(AziendaBusiness, false);
        }
 
        /// <summary>
        /// Reads every row of the database named by AziendaBusiness. A null DB collection gives an
        /// empty list, while an exception gives null.
        /// </summary>
        public static tabcauc_Collection GetListTabCauc(string AziendaBusiness, bool bTolower)
        {
            string nomeMetodo = "GetByCodOggetto";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabcauc.NomeClasse, nomeMetodo);

            try
            {
                DB.tabcauc_Collection clsColl = DB.tabcauc.GetAllCollection(AziendaBusiness);
                tabcauc_Collection clsRit = new tabcauc_Collection();

                if (clsColl != null)
                {
                    foreach (tabcauc tabC in clsColl)
                    {
                        // Rows go through GetByDB, so descriptions here carry the code prefix,
                        // unlike those from GetAllCollection and GetByPK.
                        clsRit.Add(GetByDB(tabC, bTolower));
                    }
                }

                return clsRit;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        private static ClsTabcauc GetByDB(tabcauc tabC)
        {
            return GetByDB(tabC, false);
        }

        /// <summary>
        /// bTolower lower-cases only the code string and leaves the built description as it is.
        /// Errors are reported through the static sender and yield null.
        /// </summary>
        private static ClsTabcauc GetByDB(tabcauc tabC, bool bTolower)
        {
            string nomeMetodo = "GetByDB";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabcauc.NomeClasse, nomeMetodo);

            try
            {
                ClsTabcauc clsRit = new ClsTabcauc();

                clsRit.tb_codcauc = tabC.tb_codcauc.ToString();
                // For code 5 and description "ABC" the entry gets tb_codcauc "5" and tb_descauc "5
                // - ABC".
                clsRit.tb_descauc = tabC.tb_codcauc.ToString() + " - " + tabC.tb_descauc;

                if (bTolower)
                {
                    clsRit.tb_codcauc = clsRit.tb_codcauc.ToLower();
                }

                return clsRit;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }
        #endregion

        /// <summary>
        /// A list of ClsTabcauc with a separately stored total-row figure that the list does not
        /// maintain itself.
        /// </summary>
        [Serializable()]
        public class tabcauc_Collection : List<ClsTabcauc>
        {
            private int _totaleRighePerPaginazione;

            public int TotaleRighePerPaginazione
            {
                get
                {
                    return _totaleRighePerPaginazione;
                }
                set
                {
                    _totaleRighePerPaginazione = value;
                }
            }
        }
    }
}
