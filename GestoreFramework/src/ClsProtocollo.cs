/*
 * Wraps one protocol-numbering record. ValorizzaRecord copies the instance fields into a
 * DB.Protocollo row for Insert, Update and Delete, and ValorizzaClasseByDB turns rows read by the
 * static lookups back into instances. The two boolean flags go to the database as the strings "S"
 * and "N". Insert checks the type and year, forces the framework's current company code, refuses a
 * duplicate type/series/company/year and assigns the next key. ChekEsistenzaInsertNew uses these
 * pieces to return an existing record's key or create the record for a year, taking its flags from
 * the year before.
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using Utility;


namespace GestoreFramework
{
    public class ClsProtocollo : Cls_Base
    {
        #region Campi
        private int? _ProtocoloID;
        private String _Tipo;
        private String _Serie;
        private String _CodiceDitta;
        private int? _Anno;
        private int? _NumeroProtocollo;
        private bool _DisbilitaUnivocitaUpdate;
        /// <summary>
        /// Starts as true, so a freshly constructed instance has DisabilitaUnivocitaInsert true and
        /// DisbilitaUnivocitaUpdate false until a caller or ValorizzaClasseByDB sets them.
        /// </summary>
        private bool _DisabilitaUnivocitaInsert = true;
        #endregion

        const string NomeClasse = "ClsProtocollo";
        #region Properties

        public int? ProtocoloID { get { return _ProtocoloID; } set { _ProtocoloID = value; } }
        public String Tipo { get { return _Tipo; } set { _Tipo = value; } }
        public String Serie { get { return _Serie; } set { _Serie = value; } }
        public int? Anno { get { return _Anno; } set { _Anno = value; } }
        public int? NumeroProtocollo { get { return _NumeroProtocollo; } set { _NumeroProtocollo = value; } }
        public String CodiceDitta { get { return _CodiceDitta; } set { _CodiceDitta = value; } }
        public bool DisbilitaUnivocitaUpdate { get { return _DisbilitaUnivocitaUpdate; } set { _DisbilitaUnivocitaUpdate = value; } }
        public bool DisabilitaUnivocitaInsert { get { return _DisabilitaUnivocitaInsert; } set { _DisabilitaUnivocitaInsert = value; } }
        #endregion

        #region Constructors

        public ClsProtocollo() : base()
        { }

        /// <summary>
        /// passare this dal chiamante
        /// </summary>
        public ClsProtocollo(Object senderPerGestore) : base(senderPerGestore)
        { }

        /// <summary>
        /// Builds the database row from the current fields. Each flag becomes "S" when true and "N"
        /// when false. The key is whatever ProtocoloID holds, so Update and Delete send a row that
        /// carries this instance's key.
        /// </summary>
        private DB.Protocollo ValorizzaRecord()
        {
            DB.Protocollo result = new DB.Protocollo
            {
                ProtocoloID = this._ProtocoloID,
                Tipo = this.Tipo,
                Serie = this.Serie,
                NumeroProtocollo = this.NumeroProtocollo,
                CodiceDitta = this.CodiceDitta,
                Anno = this.Anno,
                DisbilitaUnivocitaUpdate = this.DisbilitaUnivocitaUpdate ? "S" : "N",
                DisabilitaUnivocitaInsert = this.DisabilitaUnivocitaInsert ? "S" : "N"
            };
            return result;
        }

        /// <summary>
        /// Reverse of ValorizzaRecord. A flag is true only for the exact string "S": "N", lowercase
        /// "s", null or any other value all read as false. NumeroProtocollo is converted only when
        /// the column is not null, so a null counter leaves the property null.
        /// </summary>
        private static ClsProtocollo ValorizzaClasseByDB(DB.Protocollo objDb)
        {

            ClsProtocollo item = new ClsProtocollo();

            item.ProtocoloID = objDb.ProtocoloID;
            item.Tipo = objDb.Tipo;
            item.Serie = objDb.Serie;
            if (objDb.NumeroProtocollo != null)
                item.NumeroProtocollo = Convert.ToInt32(objDb.NumeroProtocollo);
            item.CodiceDitta = objDb.CodiceDitta;
            item.DisbilitaUnivocitaUpdate = objDb.DisbilitaUnivocitaUpdate == "S" ? true : false;
            item.DisabilitaUnivocitaInsert = objDb.DisabilitaUnivocitaInsert == "S" ? true : false;
            item.Anno = objDb.Anno;   

            return item;
        }
        #endregion

        /// <summary>
        /// Returns false with a message in erroreRet when the type or year is missing, or when the
        /// same type, series, company and year already exists. On success ProtocoloID receives the
        /// new key. Any exception is caught and turned into an error message that embeds the
        /// exception text.
        /// </summary>
        public Boolean Insert(ref String erroreRet, ref int ProtocoloID)
        {
            string NomeMetodo = "Insert";
            string NomeProprietaDB = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The caller's CodiceDitta is replaced with the framework's current company code
                // here and again before the write, so the duplicate check and the stored row both
                // use that code.
                CodiceDitta = ClsFramework.CodiceDitta;

                if (String.IsNullOrEmpty(Tipo))
                {
                    erroreRet = "Inserimento non effettuato. Inserire il tipo protocollo.";
                    return false;
                }

                if (String.IsNullOrEmpty(Serie))
                {
                    // A missing series is stored as an empty string, and the duplicate check below
                    // searches with that same empty value.
                    Serie = "";
                }

                if (String.IsNullOrEmpty(CodiceDitta))
                {
                    CodiceDitta = ClsFramework.CodiceDitta;
                }


                if (!this.Anno.HasValue)
                {
                    erroreRet = "Inserimento non effettuato. Inserire anno protocollo.";
                    return false;
                }
                //Controllo se esiste già lo stesso protocollo
                if (GetByTipoSerie(Tipo, Serie, CodiceDitta, Anno.ToString()) != null)
                {
                    erroreRet = "Inserimento non effettuato. Tipo e serie già esistenti.";
                    return false;
                }

                // The new key is one more than the current maximum from DB.Protocollo.GetMax().
                // With a maximum of 41 the record gets 42.
                _ProtocoloID = DB.Protocollo.GetMax() + 1;
                CodiceDitta = ClsFramework.CodiceDitta;

                // The row insert reports its outcome only through erroreRet. The method then
                // returns true once this call completes without throwing.
                ValorizzaRecord().Insert(ClsFramework.CodiceDitta, ClsFramework.Login, ref erroreRet);
                // Passes the key back through the ref parameter. The instance keeps it as well, so
                // a later Update or Delete on this object carries the new key.
                ProtocoloID = _ProtocoloID.Value;
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Writes the current fields over the stored row. A negative NumeroProtocollo is rejected
        /// before any write, while zero passes. The record's own Update result is returned
        /// directly, and exceptions become false with the exception text in erroreRet.
        /// </summary>
        public Boolean Update(ref String erroreRet)
        {
            string NomeMetodo = "Update";
            string NomeProprietaDB = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Protocollo recordProtocollo = this.ValorizzaRecord();
                if (recordProtocollo.NumeroProtocollo < 0)
                {
                    erroreRet = "Inserire un valore positivo per ultimo numeratore utilizato";
                    return false;
                }


                return recordProtocollo.Update(ClsFramework.CodiceDitta, ClsFramework.Login, ref erroreRet);
            }
            catch (Exception ex)
            {
                erroreRet = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Sends a row built from the current fields to the record's Delete. The instance must
        /// therefore hold the key of the row to remove, such as one read by GetByPk or filled in by
        /// Insert.
        /// </summary>
        public Boolean Delete(ref String erroreRet)
        {
            string NomeMetodo = "Delete";
            string NomeProprietaDB = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecord().Delete(ClsFramework.CodiceDitta, ClsFramework.Login, ref erroreRet);
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Looks up a record by type, series, company and year, with the year passed as text. A
        /// null result means either that no row matches or that an exception occurred, which has
        /// already been reported through ClsGestioneMessaggi.
        /// </summary>
        public static ClsProtocollo GetByTipoSerie(String Tipo, String Serie, String CodiceDitta, String Anno)
        {
            string NomeMetodo = "GetByPk";
            string NomeProprietaDB = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Protocollo objDb = DB.Protocollo.GetByTipoSerie(Tipo, Serie, CodiceDitta, Anno);
                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeProprietaDB, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TITE003);
                return null;
            }
        }

        /// <summary>
        /// Uses the same lookup-and-convert pattern as GetByTipoSerie, keyed on ProtocoloID. Null
        /// covers both not found and failure.
        /// </summary>
        public static ClsProtocollo GetByPk(int ProtocoloID)
        {
            string NomeMetodo = "GetByPk";
            string NomeProprietaDB = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Protocollo objDb = DB.Protocollo.GetByPk(ProtocoloID);
                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeProprietaDB, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TITE003);
                return null;
            }
        }

        /// <summary>
        /// Converts every DB row for the given type into a ClsProtocollo. A null DB result gives an
        /// empty collection, while an exception gives null after being reported, so callers can
        /// tell "no rows" apart from a failure.
        /// </summary>
        public static ClsProtocollo_Collection GetByTipo(Object Tipo)
        {
            string NomeMetodo = "GetByTipo";
            string NomeProprietaDB = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Protocollo_Collection objListaTemp = DB.Protocollo.GetByTipo(Tipo);
                ClsProtocollo_Collection objLista = new ClsProtocollo_Collection();
                if (objListaTemp != null)
                {
                    foreach (DB.Protocollo itemTemp in objListaTemp)
                    {
                        objLista.Add(ValorizzaClasseByDB(itemTemp));
                    }
                }

                return objLista;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeProprietaDB, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TITE003);
                return null;
            }
        }

        /// <summary>
        /// Works like GetByTipo, but is limited to the framework's current company code.
        /// </summary>
        public static ClsProtocollo_Collection GetAllCollectionByDitta()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeProprietaDB = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Protocollo_Collection objListaTemp = DB.Protocollo.GetAllCollectionByDitta(ClsFramework.CodiceDitta);
                ClsProtocollo_Collection objLista = new ClsProtocollo_Collection();
                if (objListaTemp != null)
                {
                    foreach (DB.Protocollo itemTemp in objListaTemp)
                    {
                        objLista.Add(ValorizzaClasseByDB(itemTemp));
                    }
                }

                return objLista;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeProprietaDB, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TITE003);
                return null;
            }
        }

        /// <summary>
        /// Returns rows for every company, with the same empty-versus-null convention as GetByTipo.
        /// </summary>
        public static ClsProtocollo_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeProprietaDB = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Protocollo_Collection objListaTemp = DB.Protocollo.GetAllCollection();
                ClsProtocollo_Collection objLista = new ClsProtocollo_Collection();
                if (objListaTemp != null)
                {
                    foreach (DB.Protocollo itemTemp in objListaTemp)
                    {
                        objLista.Add(ValorizzaClasseByDB(itemTemp));
                    }
                }

                return objLista;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeProprietaDB, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TITE003);
                return null;
            }
        }

        /// <summary>
        /// Makes sure a protocol exists for the given type, series and year in the current company,
        /// and puts its key in idProgressivo. An existing row's key is returned as is. Otherwise a
        /// new row is inserted with counter 0, and a true result means the key is ready.
        /// </summary>
        public static bool ChekEsistenzaInsertNew(string par_tipo, string par_serie, int par_Anno, ref int idProgressivo)
        {
            DB.Protocollo objEsistente = DB.Protocollo.GetByTipoSerieDittaAnno(par_tipo, par_serie, ClsFramework.CodiceDitta, par_Anno);
            if (objEsistente == null)
            {
                ClsProtocollo ors = new ClsProtocollo();
                ors.Anno = par_Anno;
                ors.Serie = par_serie;
                ors.CodiceDitta = ClsFramework.CodiceDitta;
                ors.Tipo = par_tipo;
                ors.NumeroProtocollo = 0;
                ors.DisbilitaUnivocitaUpdate = false;
                ors.DisabilitaUnivocitaInsert = true;
                //recupero i dati dall'anno precedente e poi inserisco
                DB.Protocollo orsAntecedente = DB.Protocollo.GetByTipoSerieDittaAnno(par_tipo, par_serie, ClsFramework.CodiceDitta, par_Anno-1);
                // When year N is requested and the record for N-1 exists, its two flags replace
                // the defaults set above. Otherwise DisbilitaUnivocitaUpdate stays false and
                // DisabilitaUnivocitaInsert stays true.
                if(orsAntecedente != null)
                {
                    ors.DisbilitaUnivocitaUpdate = orsAntecedente.DisbilitaUnivocitaUpdate == "S" ? true : false;
                    ors.DisabilitaUnivocitaInsert = orsAntecedente.DisabilitaUnivocitaInsert == "S" ? true : false;
                }



                string Errore = "";
                // Insert fills idProgressivo with the new key. If Insert refuses, for example
                // because the type is empty, the message is reported through ClsGestioneMessaggi
                // and false is returned, with idProgressivo left as it was passed in.
                if (!ors.Insert(ref Errore, ref idProgressivo))
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", Errore);
                    return false;
                }
            }
            else
            {
                idProgressivo = objEsistente.ProtocoloID.Value;
            }

            return true;
        }
    }

    /// <summary>
    /// A list of protocols with an extra TotaleRighePerPaginazione value. Callers set this value
    /// themselves: it starts at 0, is independent of Count, and none of the static readers above
    /// set it.
    /// </summary>
    [Serializable]
    public class ClsProtocollo_Collection : List<ClsProtocollo>
    {
        int _totaleRighePerPaginazione = 0;
        public ClsProtocollo_Collection() : base() { }

        public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }
    }
}
