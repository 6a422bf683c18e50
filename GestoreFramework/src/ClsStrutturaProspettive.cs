/*
 * Wraps DB.StrutturaProspettive records, each tied to a scheda code, into ClsStrutturaProspettive
 * objects through the private mapper GetDB. A static lookup returns one mapped record by scheda
 * code and field index. An instance method returns the distinct scheda codes linked to a base
 * table code, each named through ClsCategoria. Errors go to ClsGestioneMessaggi and become a null
 * result, with senderStatico as the sender from static code and the instance's senderPerGestore
 * from the instance method.
 */
using System.Collections.Generic;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsStrutturaProspettive : Cls_Base
    {
        private const string NomeClasse = "ClsStrutturaProspettive";
        public static object senderStatico;


        private string descrizione;
        private string nome;
        private int _codScheda;

        public ClsStrutturaProspettive() { }
        public ClsStrutturaProspettive(object sender) : base(sender)
        { }

        public int CodScheda { get => _codScheda; set => _codScheda = value; }
        public string Descrizione { get => descrizione; set => descrizione = value; }
        public string Nome { get => nome; set => nome = value; }
        public string Tipo { get; set; }

        /// <summary>
        /// CodScheda.Value throws when the DB record has no code, and the catch turns that into
        /// null, so GetByCodiceNumCampo can return null for a record that exists. The initializer
        /// writes the nome field directly, the same store the Nome property uses.
        /// </summary>
        private static ClsStrutturaProspettive GetDB(DB.StrutturaProspettive t)
        {
            string MetodoChiamante = "GetDB";
            string strPath = GetChiamante(NomeClasse, MetodoChiamante);
            try
            {
                return new ClsStrutturaProspettive()
                {
                    CodScheda = t.CodScheda.Value,
                    Descrizione = t.Descrizione,
                    nome = t.Nome,
                    Tipo = t.Tipo
                };
            }
            catch (System.Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strPath, exp.ToString());
                return null;
            }
        }


        /// <summary>
        /// recupera la struttura prospettiva per quel codice categoria e l'indice del campo
        /// </summary>
        /// <param name="CodScheda"></param>
        /// <param name="numCampo"></param>
        /// <returns></returns>
        public static ClsStrutturaProspettive GetByCodiceNumCampo(int CodScheda, int numCampo)
        {
            string MetodoChiamante = "GetByCodiceNumCampo";
            string strPath = GetChiamante(NomeClasse, MetodoChiamante);
            try
            {
                DB.StrutturaProspettive objDB = DB.StrutturaProspettive.GetByCodiceNumCampo(CodScheda, numCampo);
                if (objDB != null)
                    return GetDB(objDB);
                else
                    return null;
            }
            catch (System.Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strPath, exp.ToString());
                return null;
            }
        }

        /// <summary>
        /// Bisogna recuperare le struttureProspettive con tabellaPadreCTempl = codice della scheda
        /// Ovvero le categorie legate all'elemento di base con numero codTabella
        /// </summary>
        /// <param name="codTabella"></param>
        /// <returns></returns>
        public ClsStrutturaProspettive.StrutturaProspettive_Collection GetCategorieAssociateA_TabelleBase(int codTabella)
        {
            string MetodoChiamante = "GetCategorieAssociateA_TabelleBase";
            string strPath = GetChiamante(NomeClasse, MetodoChiamante);
            try
            {
                // Keeps one entry per distinct CodScheda: a linear Find over the entries already
                // collected lets the first occurrence win, so rows 3, 5, 3 give entries 3 and 5.
                // Only CodScheda and Descrizione are filled, with the description taken from
                // ClsCategoria.TrovaNomeCategoria rather than from the record, so Nome and Tipo
                // stay null.
                DB.StrutturaProspettive_Collection objCollDB = DB.StrutturaProspettive.GetByCodiceTabella(codTabella);
                ClsStrutturaProspettive.StrutturaProspettive_Collection coll = new ClsStrutturaProspettive.StrutturaProspettive_Collection();
                if (objCollDB != null)
                {
                    foreach (DB.StrutturaProspettive objDB in objCollDB)
                    {
                        ClsStrutturaProspettive sp = new ClsStrutturaProspettive();
                        sp.CodScheda = objDB.CodScheda.Value;
                        // The name lookup runs before the duplicate check, so it also runs for
                        // codes that are then discarded.
                        sp.descrizione = ClsCategoria.TrovaNomeCategoria(objDB.CodScheda.Value);
                        if (coll.Find(x => x.CodScheda == objDB.CodScheda.Value)==null)
                            coll.Add(sp);
                    }
                }
                return coll;
            }
            catch (System.Exception ex)
            {
                // An empty collection means no linked rows; null means an exception, including one
                // from a row whose CodScheda is null.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strPath, ex.ToString()); ;
                return null;
            }
        }

        /// <summary>
        /// TotaleRighePerPaginazione is a plain stored int that defaults to 0; none of the methods
        /// here assign it.
        /// </summary>
        [System.Serializable]
        public class StrutturaProspettive_Collection : List<ClsStrutturaProspettive>
        {
            public StrutturaProspettive_Collection()
                : base()
            { }
            int _totaleRighePerPaginazione;
            public int TotaleRighePerPaginazione
            {
                set { _totaleRighePerPaginazione = value; }
                get { return _totaleRighePerPaginazione; }
            }
        }
    }
}
