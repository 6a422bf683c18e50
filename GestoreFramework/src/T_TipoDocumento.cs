/*
 * Maps document-type headers (TestaTipoDocumento) and their field rows (CorpoTipoDocumento) to and
 * from the database record classes AS_TipiDocumento_Testata and AS_TipiDocumento_Corpo, turning
 * each "S"/"N" string flag into a bool on load and back into "S"/"N" on save. Static getters fetch
 * records through the DB layer and pass each one through GetTestataDB or GetCampiTabellaBF, which
 * build objects marked IsNew = false. Instance Insert, Update and Delete first build a fresh
 * record from the current properties and then hand it to the record's own method. Most methods
 * catch exceptions, report them through ClsGestioneMessaggi.GeneraErrore and return null, false, 0
 * or -1 instead of throwing. Valida and ValidaRigaCorpoTipoDocumento check the data before it is
 * saved, and the two collection types add a stored row total to List.
 */
using DB;
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using Utility;
using enumTipoErrore = Utility.ClsStrutture.enumTipoErrore;

namespace GestoreFramework
{
    /// <summary>
    /// Header of a document type. Static methods report errors against the shared senderStatico.
    /// Instance methods report against senderPerGestore, which only the constructor that takes a
    /// sender assigns here.
    /// </summary>
    public class TestaTipoDocumento : Cls_Base
    {
        /// <summary>
        /// GetChiamante joins this name with each method's own name to label error messages.
        /// </summary>
        private const string NomeClasse = "TestaTipoDocumento";

        #region Static Variables
        /// <summary>
        /// A static field shared by every instance. It is the sender for errors raised in the
        /// static methods and in ValorizzaRecordByClasse, so setting it affects all of them at
        /// once.
        /// </summary>
        public static object senderStatico;
        #endregion

        #region Local Variables
        private int? _Codice;
        private string _Descrizione;
        private bool _AmmetteControlloProgressivi;
        private bool _LUL;
        private bool _Obbligatorio;
        private string _TipoProceduraSolrilin;
        /// <summary>
        /// Starts true and is set to false only by GetTestataDB for loaded records. No method in
        /// this class reads it, so the caller has to choose between Insert and Update.
        /// </summary>
        private bool _IsNew = true;
        /// <summary>
        /// Nullable, but Valida rejects a header unless this has a value.
        /// </summary>
        private short? _TipoDocImprontaInf;
        /// <summary>
        /// Kept as a bool here and stored as "S"/"N" in the record, like the other flag fields.
        /// </summary>
        private bool _flgDocEasy;
        private string _CartellaDocEasy;
        private string _ClasseDocumentaleDocEasy;
        #endregion

        #region Constructor
        /// <summary>
        /// Codice starts at 0 rather than null, so Valida's HasValue check passes and its zero
        /// check rejects the header until a real code is set. TipoProceduraSolrilin starts as "",
        /// which passes Valida's null check.
        /// </summary>
        public TestaTipoDocumento(object sender) : base(sender)
        {
            _Codice = 0;
            _TipoProceduraSolrilin = "";
            senderPerGestore = sender;
        }

        /// <summary>
        /// Sets the same defaults as the sender constructor but does not assign senderPerGestore.
        /// </summary>
        public TestaTipoDocumento()
        {
            _TipoProceduraSolrilin = "";
            _Codice = 0;
        }
        #endregion

        #region Public Proprieties

        /// <summary>
        /// The setters do no checking. Every rule on these values is enforced only when Valida is
        /// called.
        /// </summary>
        public int? Codice { get => _Codice; set => _Codice = value; }
        public string Descrizione { get => _Descrizione; set => _Descrizione = value; }
        public bool AmmetteControlloProgressivi { get => _AmmetteControlloProgressivi; set => _AmmetteControlloProgressivi = value; }
        public bool LUL { get => _LUL; set => _LUL = value; }
        public bool Obbligatorio { get => _Obbligatorio; set => _Obbligatorio = value; }
        public string TipoProceduraSolrilin { get => _TipoProceduraSolrilin; set => _TipoProceduraSolrilin = value; }
        public short? TipoDocImprontaInf { get => _TipoDocImprontaInf; set => _TipoDocImprontaInf = value; }
        public bool flgDocEasy { get => _flgDocEasy; set => _flgDocEasy = value; }
        public string CartellaDocEasy { get => _CartellaDocEasy; set => _CartellaDocEasy = value; }
        public string ClasseDocumentaleDocEasy { get => _ClasseDocumentaleDocEasy; set => _ClasseDocumentaleDocEasy = value; }

        public bool IsNew
        {
            get => _IsNew;
            set => _IsNew = value;
        }

        #endregion

        #region Metodi statici
        /// <summary>
        /// Returns true whenever the lookup did not throw, including when nothing matches; in that
        /// case t is set to null, so callers must test t as well as the result. If the DB call
        /// throws, the method returns false before t is reset, so t keeps the value it was passed.
        /// </summary>
        public static bool GetByDescrizione(object par_Descrizione, ref TestaTipoDocumento t)
        {
            string methodName = "GetByDescrizione";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                AS_TipiDocumento_Testata testaTipoDocumentoDB = AS_TipiDocumento_Testata.GetByDescrizione(par_Descrizione);
                // Cleared only after the lookup succeeds, so a "not found" result overwrites any
                // object the caller passed in with null.
                t = null;

                if (testaTipoDocumentoDB != null)
                {
                    t = GetTestataDB(testaTipoDocumentoDB);
                }

                return true;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return false;
            }
        }
        /// <summary>
        /// Passes the flag straight through from the DB layer. An exception is swallowed without a
        /// report and gives false, so a failed read looks the same as a flag that is off.
        /// </summary>
        public static bool GetflgFenberia(object par_Codice)
        {
            string methodName = "GetflgFenberia";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                return AS_TipiDocumento_Testata.GetflgFenberia(par_Codice);
            }
            catch (Exception Err)
            {
                return false;
                
            }
        }
        /// <summary>
        /// Returns null both when no record has this key and when an error occurs; only the error
        /// case is reported.
        /// </summary>
        public static TestaTipoDocumento GetByPk(object par_Codice)
        {
            string methodName = "GetByPk";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                AS_TipiDocumento_Testata testaTipoDocumentoDB = AS_TipiDocumento_Testata.GetByPk(par_Codice);
                if (testaTipoDocumentoDB == null) return null;
                return GetTestataDB(testaTipoDocumentoDB);
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Builds a business object from one header record, with a null sender and IsNew = false. A
        /// null record causes an exception inside the initializer, which is caught and reported,
        /// and the method returns null.
        /// </summary>
        public static TestaTipoDocumento GetTestataDB(AS_TipiDocumento_Testata t)
        {
            string methodName = "GetTestataDB";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                // Only an exact "S" becomes true. "N", null, "" and lowercase "s" all become
                // false; for example, LUL = "s" loads as false and is saved back as "N" by
                // ValorizzaRecordByClasse.
                TestaTipoDocumento testaTipoDocumento =  new TestaTipoDocumento(null)
                {
                    Codice = t.Codice,
                    Descrizione = t.Descrizione,
                    AmmetteControlloProgressivi = t.AmmetteControlloProgressivi == "S" ? true : false,
                    LUL = t.LUL == "S" ? true : false ,
                    Obbligatorio = t.Obbligatorio == "S" ? true : false,
                    TipoDocImprontaInf = t.TipoDocImprontaInf,
                    TipoProceduraSolrilin = t.TipoProceduraSolrilin,
                    flgDocEasy = t.flgDocEasy == "S" ? true : false,
                    CartellaDocEasy = t.CartellaDocEasy,
                    ClasseDocumentaleDocEasy = t.ClasseDocumentaleDocEasy,
                    IsNew = false
                };

                return testaTipoDocumento;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Converts every stored header. If a single conversion fails, GetTestataDB returns null
        /// and that null is added to the list, so items can be null. If the DB returns a null
        /// collection, the foreach throws, and the method reports the error and returns null.
        /// </summary>
        public static TestaTipoDocumento_Collection GetAllCollection()
        {
            string methodName = "GetAllCollection";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                AS_TipiDocumento_Testata_Collection testateDB = AS_TipiDocumento_Testata.GetAllCollection();
                TestaTipoDocumento_Collection list = new TestaTipoDocumento_Collection();
                foreach (AS_TipiDocumento_Testata t in testateDB)
                {
                    list.Add(GetTestataDB(t));
                }

                return list;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return null;
            }
        }
        #endregion

        #region Metodi Publici

        /// <summary>
        /// Builds the record from the current properties and inserts it. The change timestamp is
        /// set only after the insert returns. On any error the method returns 0, and the timestamp
        /// is not touched if the insert threw.
        /// </summary>
        public int Insert()
        {
            string methodName = "Insert";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                // If ValorizzaRecordByClasse fails it returns null, and calling Insert on that
                // throws into the catch below.
                int l = ValorizzaRecordByClasse().Insert();
                ClsRALVENIAParametri.SetTimeStampModifiche();
                return l;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return 0;
            }
        }

        /// <summary>
        /// This method sets the change timestamp before the write, so the timestamp changes even
        /// when the update then throws and 0 is returned.
        /// </summary>
        public int Update()
        {
            string methodName = "Update";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                ClsRALVENIAParametri.SetTimeStampModifiche();
                return ValorizzaRecordByClasse().Update();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return 0;
            }
        }

        /// <summary>
        /// The reverse of GetTestataDB: true becomes "S" and false becomes "N". IsNew is not
        /// copied, because the record class has no use for it here. Any errors are reported to
        /// senderStatico, not senderPerGestore.
        /// </summary>
        private AS_TipiDocumento_Testata ValorizzaRecordByClasse()
        {
            string methodName = "ValorizzaRecordByClasse";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                return new AS_TipiDocumento_Testata()
                {
                    Codice = Codice,
                    Descrizione = Descrizione,
                    AmmetteControlloProgressivi = AmmetteControlloProgressivi ? "S" : "N",
                    LUL = LUL ? "S" : "N",
                    Obbligatorio = Obbligatorio ? "S" : "N",
                    TipoDocImprontaInf = TipoDocImprontaInf,
                    TipoProceduraSolrilin = TipoProceduraSolrilin,
                    flgDocEasy = flgDocEasy ? "S" : "N",
                    CartellaDocEasy = CartellaDocEasy,
                    ClasseDocumentaleDocEasy = ClasseDocumentaleDocEasy
                };
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return null;
            }
        }
        /// <summary>
        /// Deletes through DeleteCascate on a record rebuilt from the current properties, so the
        /// key comes from Codice. It returns -1 on error, which callers can tell apart from the
        /// record's own result.
        /// </summary>
        public int Delete()
        {
            string methodName = "Delete";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                return ValorizzaRecordByClasse().DeleteCascate();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return -1;
            }
        }

        /// <summary>
        /// Runs the checks in a fixed order and stops at the first failure, raising one message and
        /// returning false. Messages are labelled with the method name held in methodName, which is
        /// "ValorizzaRecordByClasse". listaCampi and validaCampi are used only for the field-level
        /// block.
        /// </summary>
        public bool Valida(CorpoTipoDocumento_Collection listaCampi,bool validaCampi)
        {
            string methodName = "ValorizzaRecordByClasse";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);

            try
            {
                // Only null and 0 are rejected. For example, Codice = 5 passes, the constructor
                // default of 0 fails with the "maggiore di 0" message, and a negative value is not
                // caught by either check.
                if (!Codice.HasValue)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Codice obbligatorio.", enumTipoErrore.ERRORE);
                    return false;
                }
                else
                {
                    if (Codice == 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Codice obbligatorio maggiore di 0.", enumTipoErrore.ERRORE);
                        return false;
                    }
                }

                // Descrizione must be 1 to 50 characters long. A 51-character description fails,
                // and the message includes Codice so the failing header can be found.
                if (String.IsNullOrEmpty(Descrizione))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Tipo documento: " + Codice + " - Descrizione obbligatoria.", enumTipoErrore.ERRORE);
                    return false;
                }
                else
                {
                    if (Descrizione.Length > 50)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Tipo documento: " + Codice + " - La lunghezza eccede i 50 caratteri consentiti.", enumTipoErrore.ERRORE);
                        return false;
                    }
                }

                // The field-list rules below run only when the caller asks for them, so a header
                // can pass with validaCampi = false even if it has no fields.
                if (validaCampi)
                {
                    bool errore = false;

                    // An empty list fails at once. A null list skips this check and the
                    // progressive checks, but the FindAll calls further down then throw, and the
                    // catch reports the exception text and returns false.
                    if (listaCampi != null)
                    {
                        if (listaCampi.Count == 0)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Attenzione il tipo documento " + Codice + " non ha campi impostati.", enumTipoErrore.ERRORE);
                            return false;
                        }
                    }

                    // A header that allows progressive checks needs at least one field marked as a
                    // numeric progressive or as a date-range bound. For example, a single field
                    // with only ProgressivoDataA set satisfies this rule.
                    if (AmmetteControlloProgressivi)
                    {
                        bool flgProgr = false;
                        if (listaCampi != null)
                        {
                            if (listaCampi.FindAll(x => x.ProgressivoNumerico == true).Count != 0)
                            {
                                flgProgr = true;
                            }
                        }

                        bool flgProgrData = false;
                        if (listaCampi != null)
                        {
                            if (listaCampi.FindAll(x => x.ProgressivoDataDa == true || x.ProgressivoDataA == true).Count != 0)
                            {
                                flgProgrData = true;
                            }
                        }

                        if (!flgProgrData && !flgProgr)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Attenzione il tipo documento " + Codice + " ammette controllo progressivi, ma non sono stati impostati correttamente i campi che fungeranno da controllo progressivi.", enumTipoErrore.ERRORE);
                            return false;
                        }
                    }

                    // At least one field must be flagged as the validity start date. A list where
                    // no field has DataInizioValiditaDocumenti set fails here.
                    List<CorpoTipoDocumento> listTemp = listaCampi.FindAll(x => x.DataInizioValiditaDocumenti == true);
                    if (listTemp == null)
                    {
                        errore = true;
                    }
                    else
                    {
                        if (listTemp.Count == 0) errore = true;
                    }

                    if (errore)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Attenzione la tipologia documento " + Codice + " non ha impostato nessun campo per il controllo data inizio validità documenti.", enumTipoErrore.ERRORE);
                        return false;
                    }

                    // errore is still false at this point, because a true value returned above.
                    // The same variable is reused for the end-date check.
                    listTemp = listaCampi.FindAll(x => x.DataFineValiditaDocumenti == true);
                    if (listTemp == null)
                    {
                        errore = true;
                    }
                    else
                    {
                        if (listTemp.Count == 0) errore = true;
                    }

                    if (errore)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Attenzione la tipologia documento " + Codice + " non ha impostato nessun campo per il controllo data fine validità documenti.", enumTipoErrore.ERRORE);
                        return false;
                    }
                }
                
                // Null is rejected, while "" (the constructor default) is accepted. Values longer
                // than 2 characters fail, so "ABC" is rejected and "AB" passes.
                if (TipoProceduraSolrilin == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "TipoProceduraSolrilin obbligatoria.", enumTipoErrore.ERRORE);
                    return false;
                }
                else
                {
                    if (TipoProceduraSolrilin.Length > 2)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "TipoProceduraSolrilin: la lunghezza eccede i 2 caratteri consentiti.", enumTipoErrore.ERRORE);
                        return false;
                    }
                }

                // Any value, including 0, passes; only a missing value fails.
                if (!TipoDocImprontaInf.HasValue)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Tipo Documento obbligatorio.", enumTipoErrore.ERRORE);
                    return false;
                }

                return true;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return false;
            }
        }

        #endregion
    }

    /// <summary>
    /// One field row of a document type, addressed by the pair CodTipoDocumento and CodCampo, as
    /// GetByPk shows. Insert assigns CodCampo itself.
    /// </summary>
    public class CorpoTipoDocumento : Cls_Base
    {
        private const string NomeClasse = "CorpoTipoDocumento";

        #region Static Variables
        /// <summary>
        /// Separate from TestaTipoDocumento.senderStatico. It receives the errors raised by this
        /// class's static methods, GetMaxCod and ValorizzaRecordByDB.
        /// </summary>
        public static object senderStatico;
        #endregion

        #region Local Variables
        private int? _CodTipoDocumento;
        private int? _CodCampo;
        private string _Descrizione;
        private string _Tipo;
        private short? _Lunghezza;
        private bool _ProgressivoNumerico;
        private bool _ProgressivoDataDa;
        private bool _ProgressivoDataA;
        private bool _CampoRottura;
        private bool _Obbligatorio;
        private bool _CampoControlloProgrLottoPrecedenti;
        private string _CodiceMetadatoSolrilin;
        private bool _DataInizioValiditaDocumenti;
        private bool _DataFineValiditaDocumenti;
        /// <summary>
        /// Holds another field's CodCampo. Delete clears this value, by setting it to null, on the
        /// rows that GetByCodiceObbligatorieta returns for the field being deleted.
        /// </summary>
        private int? _CodCampoObbligatorietaAlternativa;
        private string _AttributoDocEasy;
        private string _AttributoConservazione;
        private bool _AmmettiSpazio;
        private bool _IsNew = true;
        #endregion

        #region Constructor
        /// <summary>
        /// Creates a row without a sender. GetCampiTabellaBF uses this for loaded rows.
        /// </summary>
        public CorpoTipoDocumento() { }

        public CorpoTipoDocumento(object sender) : base(sender)
        { }
        #endregion

        #region Public Proprieties

        /// <summary>
        /// The setters do no checking. The per-row rules are applied only by
        /// ValidaRigaCorpoTipoDocumento.
        /// </summary>
        public int? CodTipoDocumento { get => _CodTipoDocumento; set => _CodTipoDocumento = value; }

        public int? CodCampo { get => _CodCampo; set => _CodCampo = value; }

        public string Descrizione { get => _Descrizione; set => _Descrizione = value; }

        public string Tipo { get => _Tipo; set => _Tipo = value; }

        public short? Lunghezza { get => _Lunghezza; set => _Lunghezza = value; }

        public bool ProgressivoNumerico { get => _ProgressivoNumerico; set => _ProgressivoNumerico = value; }

        public bool ProgressivoDataDa { get => _ProgressivoDataDa; set => _ProgressivoDataDa = value; }

        public bool ProgressivoDataA { get => _ProgressivoDataA; set => _ProgressivoDataA = value; }

        public bool CampoRottura { get => _CampoRottura; set => _CampoRottura = value; }

        public bool Obbligatorio { get => _Obbligatorio; set => _Obbligatorio = value; }

        public bool CampoControlloProgrLottoPrecedenti
        {
            get => _CampoControlloProgrLottoPrecedenti;
            set => _CampoControlloProgrLottoPrecedenti = value;
        }

        public string CodiceMetadatoSolrilin { get => _CodiceMetadatoSolrilin; set => _CodiceMetadatoSolrilin = value; }

        public bool DataInizioValiditaDocumenti
        {
            get => _DataInizioValiditaDocumenti;
            set => _DataInizioValiditaDocumenti = value;
        }

        public bool DataFineValiditaDocumenti
        {
            get => _DataFineValiditaDocumenti;
            set => _DataFineValiditaDocumenti = value;
        }

        public int? CodCampoObbligatorietaAlternativa
        {
            get => _CodCampoObbligatorietaAlternativa;
            set => _CodCampoObbligatorietaAlternativa = value;
        }

        public string AttributoDocEasy
        {
            get => _AttributoDocEasy;
            set => _AttributoDocEasy = value;
        }

        public string AttributoConservazione
        {
            get => _AttributoConservazione;
            set => _AttributoConservazione = value;
        }

        public bool AmmettiSpazio
        {
            get => _AmmettiSpazio;
            set => _AmmettiSpazio = value;
        }

        public bool IsNew
        {
            get => _IsNew;
            set => _IsNew = value;
        }

        #endregion

        #region Metodi statici
        /// <summary>
        /// Looks up one field by document type and conservation attribute. It returns null when
        /// nothing matches or on error. Errors are labelled "GetByCodTipoDocumento".
        /// </summary>
        public static CorpoTipoDocumento GetByCodTipoDocumentoAttributoConservazione(object codTipoDocumento, object AttributoConservazione)
        {
            string methodName = "GetByCodTipoDocumento";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                AS_TipiDocumento_Corpo campiTabellaDB = AS_TipiDocumento_Corpo.GetByCodiceAttributoConservazione(codTipoDocumento, AttributoConservazione);
                CorpoTipoDocumento campo = null;
                if (campiTabellaDB != null) campo = GetCampiTabellaBF(campiTabellaDB);

                return campo;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Works out the next CodCampo as the highest existing code plus one. For example, codes 1,
        /// 2 and 5 give 6, and no fields gives 1. If GetByCodTipoDocumento returns null, the result
        /// is also 1. An exception gives -1.
        /// </summary>
        private int GetMaxCod(object codTipoDocumento)
        {
            string methodName = "GetMaxCod";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                int max = 0;
                CorpoTipoDocumento_Collection listCampiTipoDoc = GetByCodTipoDocumento(codTipoDocumento);
                if (listCampiTipoDoc != null)
                {
                    foreach (CorpoTipoDocumento l in listCampiTipoDoc)
                    {
                        // A lifted comparison with a null CodCampo is false, so rows without a
                        // code are skipped and .Value is read only for non-null codes.
                        if (l.CodCampo > max) max = l.CodCampo.Value;
                    }
                }

                return max + 1;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return -1;
            }
        }

        /// <summary>
        /// Passes the result straight through from the DB layer. An exception gives null without
        /// any report.
        /// </summary>
        public static Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumento(object codCategoria,object codTipoDocumento)
        {
            string methodName = "getElencoCampiAssociatiByCategoriaByDocumento";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                return AS_TipiDocumento_Corpo.getElencoCampiAssociatiByCategoriaByDocumento(codCategoria, codTipoDocumento);
            }
            catch (Exception Err)
            {
                return null;
            }
        }
        /// <summary>
        /// Same pass-through as getElencoCampiAssociatiByCategoriaByDocumento, using the DB layer's
        /// Fenberia variant. Errors are again silent and give null.
        /// </summary>
        public static Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoFenberia(object codCategoria, object codTipoDocumento)
        {
            string methodName = "getElencoCampiAssociatiByCategoriaByDocumentoFenberia";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                return AS_TipiDocumento_Corpo.getElencoCampiAssociatiByCategoriaByDocumentoFenberia(codCategoria, codTipoDocumento);
            }
            catch (Exception Err)
            {
                return null;
            }
        }

        /// <summary>
        /// Same pass-through, using the DocEasy variant. Errors are silent and give null.
        /// </summary>
        public static Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoDocEasy(object codCategoria, object codTipoDocumento)
        {
            string methodName = "getElencoCampiAssociatiByCategoriaByDocumento";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                return AS_TipiDocumento_Corpo.getElencoCampiAssociatiByCategoriaByDocumentoDocEasy(codCategoria, codTipoDocumento);
            }
            catch (Exception Err)
            {
                return null;
            }
        }
        /// <summary>
        /// Returns an empty list when the DB returns no collection, and returns null only after a
        /// reported exception. Callers can therefore treat null as an error and an empty list as a
        /// document type with no fields.
        /// </summary>
        public static CorpoTipoDocumento_Collection GetByCodTipoDocumento(object codTipoDocumento)
        {
            string methodName = "GetByCodTipoDocumento";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                AS_TipiDocumento_Corpo_Collection campiTabellaDB = AS_TipiDocumento_Corpo.GetByCodice(codTipoDocumento);
                CorpoTipoDocumento_Collection lista = new CorpoTipoDocumento_Collection();
                if (campiTabellaDB != null)
                {
                    foreach (AS_TipiDocumento_Corpo c in campiTabellaDB)
                    {
                        lista.Add(GetCampiTabellaBF(c));
                    }
                }

                return lista;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// A null record gives null with no error raised, so GetByPk returns null for a missing key
        /// without a report. As in the header mapping, only an exact "S" becomes true, and every
        /// loaded row has IsNew = false.
        /// </summary>
        private static CorpoTipoDocumento GetCampiTabellaBF(AS_TipiDocumento_Corpo campiTabellaDB)
        {
            string methodName = "GetCampiTabellaBF";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                if (campiTabellaDB == null) return null;
                return new CorpoTipoDocumento()
                {
                    CampoControlloProgrLottoPrecedenti = campiTabellaDB.CampoControlloProgrLottoPrecedenti == "S" ? true : false,
                    CampoRottura = campiTabellaDB.CampoRottura == "S" ? true : false,
                    CodCampo = campiTabellaDB.CodCampo,
                    Lunghezza = campiTabellaDB.Lunghezza,
                    CodiceMetadatoSolrilin = campiTabellaDB.CodiceMetadatoSolrilin,
                    CodTipoDocumento = campiTabellaDB.CodTipoDocumento,
                    DataFineValiditaDocumenti = campiTabellaDB.DataFineValiditaDocumenti == "S" ? true : false,
                    DataInizioValiditaDocumenti = campiTabellaDB.DataInizioValiditaDocumenti == "S" ? true : false,
                    Descrizione = campiTabellaDB.Descrizione,
                    Obbligatorio = campiTabellaDB.Obbligatorio == "S" ? true : false,
                    ProgressivoDataA = campiTabellaDB.ProgressivoDataA == "S" ? true : false,
                    ProgressivoDataDa = campiTabellaDB.ProgressivoDataDa == "S" ? true : false,
                    ProgressivoNumerico = campiTabellaDB.ProgressivoNumerico == "S" ? true : false,
                    Tipo = campiTabellaDB.Tipo,
                    CodCampoObbligatorietaAlternativa = campiTabellaDB.CodCampoObbligatorietaAlternativa,
                    AttributoDocEasy = campiTabellaDB.AttributoDocEasy,
                    AttributoConservazione = campiTabellaDB.AttributoConservazione,
                    AmmettiSpazio = campiTabellaDB.AmmettiSpazio == "S" ? true : false,
                    IsNew = false
                };
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Returns null when no row matches, through the null check in GetCampiTabellaBF, or after
        /// a reported error. Errors are labelled "CampiTabella_GetByCodiceNumCampo".
        /// </summary>
        public static CorpoTipoDocumento GetByPk(int codTipoDoc, int codCampo)
        {
            string methodName = "CampiTabella_GetByCodiceNumCampo";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                return GetCampiTabellaBF(AS_TipiDocumento_Corpo.GetByPk(codTipoDoc, codCampo));
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return null;
            }
        }

        #endregion

        #region Metodi Publici
        /// <summary>
        /// Has no try block, so any exception reaches the caller. nomeColonna is set to an empty
        /// string and never changed on any path. Errors go to senderPerGestore and the method stops
        /// at the first failing rule.
        /// </summary>
        public bool ValidaRigaCorpoTipoDocumento(out string nomeColonna)
        {
            string methodName = "ValidaRigaCorpoTipoDocumento";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);

            nomeColonna = string.Empty;

            if (String.IsNullOrEmpty(Descrizione))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Inserire la descrizione del campo", enumTipoErrore.ERRORE);
                return false;
            }

            // Only alphanumeric break fields are limited in length. A Lunghezza of 300 fails, 255
            // passes, and a null Lunghezza passes because the lifted comparison is false.
            if (CampoRottura && Tipo == Utility.Tipo.GetAlfanumerico())
            {
                if (Lunghezza > 255)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, "Un campo di rottura alfanumerico può avere una lunghezza massima di 255 caratteri.", enumTipoErrore.ERRORE);
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Overwrites any CodCampo the caller set with the next free code from GetMaxCod and clears
        /// CodiceMetadatoSolrilin before inserting. If GetMaxCod fails, -1 becomes the code that is
        /// inserted. On error the method returns 0.
        /// </summary>
        public int Insert()
        {
            string methodName = "Insert";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                CodCampo = GetMaxCod(CodTipoDocumento);
                CodiceMetadatoSolrilin = "";
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return 0;
            }
        }

        /// <summary>
        /// Writes every property under the current key. Unlike the header's Update, it does not set
        /// the change timestamp.
        /// </summary>
        public int Update()
        {
            string methodName = "Update";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return 0;
            }
        }

        /// <summary>
        /// First clears CodCampoObbligatorietaAlternativa on each row that refers to this field,
        /// updating those rows one at a time, and then deletes the row itself. Returns -1 on error.
        /// </summary>
        public int Delete()
        {
            string methodName = "Delete";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                // Any failure while clearing the references is swallowed, so the delete below
                // still runs even if some referencing rows were left unchanged.
                try // E CANCELLO LA RELAZIONE CON I CAMPI SE CI FOSSERO RELAZIONI
                {
                    AS_TipiDocumento_Corpo_Collection listOb = AS_TipiDocumento_Corpo.GetByCodiceObbligatorieta(CodTipoDocumento, CodCampo);
                    if (listOb != null)
                    {
                        foreach (AS_TipiDocumento_Corpo ob in listOb)
                        {
                            ob.CodCampoObbligatorietaAlternativa = null;
                            ob.Update();
                        }
                    }
                }
                catch (Exception)
                {
                }

                // Uses a plain Delete on the record, not a cascade like the header's
                // DeleteCascate, so only this one row is removed.
                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return -1;
            }
        }

        /// <summary>
        /// The reverse of GetCampiTabellaBF: each bool becomes "S" or "N" and the other values are
        /// copied as they are, apart from IsNew. Errors are labelled "GetCampiTabellaBF" and
        /// reported to senderStatico, and the method returns null.
        /// </summary>
        private AS_TipiDocumento_Corpo ValorizzaRecordByDB()
        {
            string methodName = "GetCampiTabellaBF";
            string nomeMetodoCompleto = GetChiamante(NomeClasse, methodName);
            try
            {
                if (this == null) return null;
                return new AS_TipiDocumento_Corpo()
                {
                    CampoControlloProgrLottoPrecedenti = CampoControlloProgrLottoPrecedenti ? "S" : "N",
                    CampoRottura = CampoRottura ? "S" : "N",
                    CodCampo = CodCampo,
                    Lunghezza = Lunghezza,
                    CodiceMetadatoSolrilin = CodiceMetadatoSolrilin,
                    CodTipoDocumento = CodTipoDocumento,
                    DataFineValiditaDocumenti = DataFineValiditaDocumenti ? "S" : "N",
                    DataInizioValiditaDocumenti = DataInizioValiditaDocumenti ? "S" : "N",
                    Descrizione = Descrizione,
                    Obbligatorio = Obbligatorio ? "S" : "N",
                    ProgressivoDataA = ProgressivoDataA ? "S" : "N",
                    ProgressivoDataDa = ProgressivoDataDa ? "S" : "N",
                    ProgressivoNumerico = ProgressivoNumerico ? "S" : "N",
                    CodCampoObbligatorietaAlternativa = CodCampoObbligatorietaAlternativa,
                    AttributoDocEasy = AttributoDocEasy,
                    AttributoConservazione = AttributoConservazione,
                    AmmettiSpazio = AmmettiSpazio ? "S" : "N",
                    Tipo = Tipo
                };
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodoCompleto, Err.ToString(), enumTipoErrore.ERRORE);
                return null;
            }
        }
        #endregion
    }

    /// <summary>
    /// A List of headers with an extra settable row total kept apart from Count. None of the
    /// methods here set it, so it stays 0 unless a caller assigns it.
    /// </summary>
    [Serializable]
    public class TestaTipoDocumento_Collection : List<TestaTipoDocumento> 
    {
        public TestaTipoDocumento_Collection() : base() {}

        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
    }

    /// <summary>
    /// The same shape for field rows. Its TotaleRighePerPaginazione is likewise 0 unless a caller
    /// assigns it.
    /// </summary>
    [Serializable]
    public class CorpoTipoDocumento_Collection : List<CorpoTipoDocumento> 
    {
        public CorpoTipoDocumento_Collection() : base() { }

        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
    }
}
