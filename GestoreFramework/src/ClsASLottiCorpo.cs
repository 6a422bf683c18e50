/*
 * Converts between DB.AS_Lotti_Corpo records and this business object, and offers lookups and
 * writes on them, each record keyed by lot, category and field codes. Reads call static queries on
 * DB.AS_Lotti_Corpo and turn each record into an instance through GetDB. Writes copy the current
 * properties into a new record with ValorizzaRecordByDB, and call its Insert, Update or Delete
 * only after Valida accepts the current user. Every method except the document count catches
 * exceptions, reports them as blocking errors through ClsGestioneMessaggi and returns a sentinel
 * (-1, false or null) instead of throwing. Static methods report against the shared senderStatico
 * field, and instance methods against senderPerGestore.
 */
using System;

namespace GestoreFramework
{
    public class ClsASLottiCorpo : Cls_Base
    {
        /// <summary>
        /// Static methods have no instance to take a sender from, so they pass this field to
        /// GeneraErrore. It is public and static, so a value set by one caller is used for every
        /// later static error report.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Passed to GetChiamante together with each method's own name to build the caller label
        /// that goes into error reports.
        /// </summary>
        private const string NomeClasse = "ClsASLottiCorpo";

        #region "Variabili"

        /// <summary>
        /// These three codes are the parts of the key that GetByPk takes, in the order lot,
        /// category, field.
        /// </summary>
        private Nullable<Int32> _CodLotto;
        private Nullable<Int32> _CodCategoria;
        private Nullable<Int32> _CodCampo;
        private String _RespintoDaSolrilin;

        #endregion

        #region "Costruttori"

        /// <summary>
        /// Empty Construct
        /// </summary>
        public ClsASLottiCorpo()
            : base()
        {
        }

        /// <summary>
        /// Construct
        /// </summary>
        /// <param name="sender"></param>
        public ClsASLottiCorpo(object sender)
            : base(sender)
        {
        }

        #endregion

        #region "Proprietà"

        public Nullable<Int32> CodLotto
        {
            get { return _CodLotto; }
            set { _CodLotto = value; }
        }

        public Nullable<Int32> CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }

        public Nullable<Int32> CodCampo
        {
            get { return _CodCampo; }
            set { _CodCampo = value; }
        }

        public String RespintoDaSolrilin
        {
            get { return _RespintoDaSolrilin; }
            set { _RespintoDaSolrilin = value; }
        }

        #endregion

        #region "Metodi Statici"

        /// <summary>
        /// Restituisce true se esiste la categoria in uno o più lotti
        /// </summary>
        /// <param name="codiceCategoria">tipologia documento</param>
        /// <returns>True se categoria del documento presente in uno o più lotti</returns>
        public static bool IsLottiInCategoria(int codiceCategoria)
        {

            string nomeFunzione = "Valida";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                // An empty result gives false. A null result makes Count throw, and that is
                // caught, reported and also gives false, so a false return does not tell "no lots"
                // apart from a failure.
                DB.AS_Lotti_Corpo_Collection items = DB.AS_Lotti_Corpo.GetByCodCategoria(codiceCategoria);
                return (items.Count > 0);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsASLottiCorpo.senderStatico, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }
        }

        #endregion

        #region "Metodi Privati"

        /// <summary>
        /// Restituisce un oggetto di tipo ClsASLottiCorpo
        /// </summary>
        /// <param name="db">Oggetto DB.AS_Lotti_Corpo</param>
        /// <returns>ClsASLottiCorpo</returns>
        private static ClsASLottiCorpo GetDB(DB.AS_Lotti_Corpo db)
        {
            string nomeFunzione = "GetDB";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                // Copies the four values one to one. A new property must be added both here and in
                // ValorizzaRecordByDB, or it is lost when a record is read or written.
                ClsASLottiCorpo item = new ClsASLottiCorpo()
                {
                    CodCampo = db.CodCampo,
                    CodCategoria = db.CodCategoria,
                    CodLotto = db.CodLotto,
                    RespintoDaSolrilin = db.RespintoDaSolrilin
                };
                return item;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsASLottiCorpo.senderStatico, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return null;
            }
        }

        /// <summary>
        /// Restituisce un oggetto DB.AS_Lotti_Corpo valorizzato con le proprietà attuali
        /// </summary>
        /// <returns>DB.AS_Lotti_Corpo</returns>
        private DB.AS_Lotti_Corpo ValorizzaRecordByDB()
        {
            string nomeFunzione = "ValorizzaRecordByDB";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                // Builds a new record from the current property values on each call, so Insert,
                // Update and Delete always act on the values as they stand at that moment; no
                // record is kept between calls.
                DB.AS_Lotti_Corpo item = new DB.AS_Lotti_Corpo()
                {
                    CodCampo = CodCampo,
                    CodCategoria = CodCategoria,
                    CodLotto = CodLotto,
                    RespintoDaSolrilin = RespintoDaSolrilin
                };
                return item;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return null;
            }
        }

        #endregion

        #region "Metodi Istanza"

        // Command by PK


        /// <summary>
        /// Recupera un oggetto ClsASLottiCorpo per Pk
        /// </summary>
        /// <param name="CodCampo"></param>
        /// <returns>ClsASLottiCorpo</returns>
        public static ClsASLottiCorpo GetByPk(object CodLotto, object CodCategoria, object CodCampo)
        {
            string nomeFunzione = "GetByPK";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                // The key parts go through as object, in the same lot, category, field order as
                // this method's parameters.
                DB.AS_Lotti_Corpo item = DB.AS_Lotti_Corpo.GetByPk(CodLotto, CodCategoria, CodCampo);
                if (item != null) { return GetDB(item); }
                // Null means both "no record for this key" and "exception caught"; only the second
                // also raises a blocking error message.
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsASLottiCorpo.senderStatico, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return null;
            }
        }
        /// <summary>
        /// Insert
        /// </summary>
        /// <returns>int</returns>
        public Int32 Insert()
        {
            string nomeFunzione = "Insert";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                // Insert, Update and Delete are all gated by Valida. When it refuses, Valida has
                // already reported the reason, so only -1 is returned here.
                if (!Valida())
                {
                    return -1;
                }

                // Returns whatever the record's Insert returns, and -1 on refusal or exception. If
                // ValorizzaRecordByDB has already failed and returned null, this call throws, so
                // the error is reported a second time and the result is still -1.
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return -1;
            }
        }

        /// <summary>
        /// Update
        /// </summary>
        /// <returns>int</returns>
        public Int32 Update()
        {
            string nomeFunzione = "Update";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                if (!Valida())
                {
                    return -1;
                }

                // Follows the same steps as Insert: it checks the user first, rebuilds the record
                // from the current properties, and returns -1 on refusal or exception.
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return -1;
            }
        }

        /// <summary>
        /// Delete
        /// </summary>
        /// <returns>int</returns>
        public Int32 Delete()
        {
            string nomeFunzione = "Delete";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                // Delete requires the same user check, so a user who is not enabled for lots
                // cannot remove records through this method either.
                if (!Valida())
                {
                    return -1;
                }

                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return -1;
            }
        }

        /// <summary>
        /// Checks only whether the current user is enabled for lots, not the property values, so
        /// null or missing key codes are not rejected here.
        /// </summary>
        public bool Valida()
        {
            string nomeFunzione = "Valida";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                string err = "";
                // err is filled by IsUtenteAbilitatoLotti and becomes the text of the blocking
                // error reported just below.
                if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out err))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, err, Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }
                return true;

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }
        }
        #endregion

        #region "Metodi Statici"

        /// <summary>
        /// Recupera gli oggetti ClsASLottiCorpo_Collection del lotto
        /// </summary>
        /// <returns>ClsASLottiCorpo_Collection</returns>
        public static ClsASLottiCorpo_Collection GetByLotto(object CodLotto)
        {
            string nomeFunzione = "GetAllCollection";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                // A null query result gives an empty collection, not null. Null is returned only
                // when an exception is caught, so callers can tell "no records" apart from a
                // failure.
                DB.AS_Lotti_Corpo_Collection items = DB.AS_Lotti_Corpo.GetByCodLotto(CodLotto);
                ClsASLottiCorpo_Collection itemsEL = new ClsASLottiCorpo_Collection();
                if (items != null)
                {
                    foreach (DB.AS_Lotti_Corpo item in items)
                    {
                        itemsEL.Add(GetDB(item));
                    }
                }
                return itemsEL;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsASLottiCorpo.senderStatico, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return null;
            }
        }

        /// <summary>
        /// Recupera gli oggetti ClsASLottiCorpo_Collection per tipo documento e possibili validazioni
        /// </summary>
        /// <returns>ClsASLottiCorpo_Collection</returns>
        public static ClsASLottiCorpo_Collection GetByCategoriaDocumento(int CodCategoria, int codDocumento)
        {
            string nomeFunzione = "GetAllCollection";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                // Fetches the records that match both the category and the document code, and
                // converts them with GetDB in the order the query returns them.
                DB.AS_Lotti_Corpo_Collection items = DB.AS_Lotti_Corpo.GetByCategoriaDocumento(CodCategoria, codDocumento);
                ClsASLottiCorpo_Collection itemsEL = new ClsASLottiCorpo_Collection();
                if (itemsEL != null)
                {
                    foreach (DB.AS_Lotti_Corpo item in items)
                    {
                        itemsEL.Add(GetDB(item));
                    }
                }
                return itemsEL;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsASLottiCorpo.senderStatico, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return null;
            }
        }

        /// <summary>
        /// Recupera tutti gli oggetti ClsASLottiCorpo_Collection
        /// </summary>
        /// <returns>ClsASLottiCorpo_Collection</returns>
        public static ClsASLottiCorpo_Collection GetAllCollection()
        {
            string nomeFunzione = "GetAllCollection";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                // Loads every record with no filter or paging. TotaleRighePerPaginazione on the
                // returned collection is never set, so it stays at 0.
                DB.AS_Lotti_Corpo_Collection items = DB.AS_Lotti_Corpo.GetAllCollection();
                ClsASLottiCorpo_Collection itemsEL = new ClsASLottiCorpo_Collection();
                if (itemsEL != null)
                {
                    foreach (DB.AS_Lotti_Corpo item in items)
                    {
                        itemsEL.Add(GetDB(item));
                    }
                }
                return itemsEL;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsASLottiCorpo.senderStatico, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return null;
            }
        }

        /// <summary>
        /// Recupera il numero di documenti associati a lotti categoria DOCUMENTO ELETTRONICO e già postalizzati.
        /// </summary>
        /// <returns>Int32</returns>
        public static Int32 GetNumDocAssociatiALottiDiUnaTipologiaImprontaInformatica(int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, int codTipoDocImpronta)
        {
            // There is no try/catch here, unlike the other methods, so database exceptions reach
            // the caller instead of being reported and turned into a sentinel.
            return DB.AS_Lotti_Corpo.GetNumDocAssociatiALottiDiUnaTipologiaImprontaInformatica(annoFiscale, codiceDitta, codAnagrafeDittaImprInf, codTipoDocImpronta);
        }

        #endregion
    }
}
