/*
 * Reads, edits and writes back the module's parameter record, which the DB layer holds as a
 * collection of which only the first row is used. GetRecordParametri loads that row and
 * GetAsdfParametroByDb maps it onto a new instance, turning "S" text flags into bools. Update and
 * Insert take the reverse path through ValorizzaRecordByDB, which writes each bool back as "S" or
 * "N". Update first runs Valida unless told to bypass it, and Valida compares the instance with a
 * freshly read copy of the stored record before checking that the chosen folders exist. The static
 * getters reload the record on every call and fall back to 0, false or an empty string when it is
 * missing or reading fails. Static paths report errors through the shared senderStatico, instance
 * methods through their own senderPerGestore.
 */
using System;
using System.Linq;
using Utility;
using GestoreMessaggi;
using GestoreFiles;
using DB;

namespace GestoreFramework
{
    /// <summary>
    /// Classe che gestisce i parametri per il modulo Conservazione sostitutiva
    /// </summary>
    public class ClsRALVENIAParametri : Cls_Base
    {

        /// <summary>
        /// Nome della classe
        /// </summary>
        private const string NomeClasse = "ClsRALVENIAParametri";

        /// <summary>
        /// Sender generico da USARE SOLO PERcHE' potrebbe essere cambiato
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Kept only in memory: neither GetAsdfParametroByDb nor ValorizzaRecordByDB copies it, so
        /// a value set here is not saved by Update or Insert, and a loaded instance always starts
        /// with an empty string.
        /// </summary>
        private string _codiceChk = string.Empty;

        /// <summary>
        /// Leaves the sender at whatever Cls_Base sets by default; instance methods pass
        /// this.senderPerGestore to ClsGestioneMessaggi when they report errors.
        /// </summary>
        public ClsRALVENIAParametri()
        {
        }

        /// <summary>
        /// Instances built from the DB row use this constructor with senderStatico, so their error
        /// messages go to whatever shared sender is set at load time rather than to a
        /// caller-specific one.
        /// </summary>
        public ClsRALVENIAParametri(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        /// <summary>
        /// Id
        /// </summary>
        private Nullable<int> _id;
        /// <summary>
        /// Copied to the DB record as it is by ValorizzaRecordByDB; Insert ignores it and writes 1.
        /// </summary>
        public Nullable<int> id
        {
            get { return _id; }
            set { _id = value; }
        }

        /// <summary>
        /// Valida refuses to change this from a stored non-empty value to null or empty, but unlike
        /// the two lots folders it never checks that the folder exists.
        /// </summary>
        private string _PathBaseFileFirmati;
        public string PathBaseFileFirmati
        {
            get { return _PathBaseFileFirmati; }
            set { _PathBaseFileFirmati = value; }
        }
        /// <summary>
        /// Checked by Valida both for clearing and for existence, and read by
        /// getCartellaBaseLottiFirmati, which repeats the existence check on every call.
        /// </summary>
        private string _PathBaseLottiFirmati;
        public string PathBaseLottiFirmati
        {
            get { return _PathBaseLottiFirmati; }
            set { _PathBaseLottiFirmati = value; }
        }

        /// <summary>
        /// Its existence check passes false as the second argument of EsistenzaCartella, while the
        /// other two folder checks pass true.
        /// </summary>
        private string _PathBaseLottiMasterizzati;
        public string PathBaseLottiMasterizzati
        {
            get { return _PathBaseLottiMasterizzati; }
            set { _PathBaseLottiMasterizzati = value; }
        }

        /// <summary>
        /// Stored and reloaded unchanged, null included; SetTimeStampModifiche overwrites it with
        /// the local DateTime.Now.
        /// </summary>
        private Nullable<DateTime> _UltimaModificaTipiDocumento;

        public Nullable<DateTime> UltimaModificaTipiDocumento
        {
            get { return _UltimaModificaTipiDocumento; }
            set { _UltimaModificaTipiDocumento = value; }
        }

        /// <summary>
        /// Like every bool property here it is stored as "S" or "N"; on load only an exact "S"
        /// gives true, so "s", "N", null or any other text all read as false.
        /// </summary>
        private bool _ControlloValiditaCertificatoFirmaDigitale;
        public bool ControlloValiditaCertificatoFirmaDigitale
        {
            get { return _ControlloValiditaCertificatoFirmaDigitale; }
            set { _ControlloValiditaCertificatoFirmaDigitale = value; }
        }
        private bool _VerificaCRL;
        public bool VerificaCRL
        {
            get { return _VerificaCRL; }
            set { _VerificaCRL = value; }
        }
        private bool _RichiediTimestamp;
        public bool RichiediTimestamp
        {
            get { return _RichiediTimestamp; }
            set { _RichiediTimestamp = value; }
        }
        private bool _ProgrNumericiDaUno;
        public bool ProgrNumericiDaUno
        {
            get { return _ProgrNumericiDaUno; }
            set { _ProgrNumericiDaUno = value; }
        }

        private bool _ServizioArchiviazioneSostitutiva;
        public bool ServizioArchiviazioneSostitutiva
        {
            get { return _ServizioArchiviazioneSostitutiva; }
            set { _ServizioArchiviazioneSostitutiva = value; }
        }

        /// <summary>
        /// Carried to and from the DB with no validation, so it may be empty or name a folder that
        /// does not exist.
        /// </summary>
        private string _PathBaseFileSolrilin;
        public string PathBaseFileSolrilin
        {
            get { return _PathBaseFileSolrilin; }
            set { _PathBaseFileSolrilin = value; }
        }

        private bool _CreazioneXmlSolrilinInChiusuraLotti;

        public bool CreazioneXmlSolrilinInChiusuraLotti
        {
            get { return _CreazioneXmlSolrilinInChiusuraLotti; }
            set { _CreazioneXmlSolrilinInChiusuraLotti = value; }
        }


        private string _CodGruppo;
        public string CodGruppo
        {
            get { return _CodGruppo; }
            set { _CodGruppo = value; }
        }

        /// <summary>
        /// Can be cleared freely: Valida checks existence only when the value is non-empty and has
        /// no rule against emptying it.
        /// </summary>
        private string _PathPacchettiVersamento;
        public string PathPacchettiVersamento
        {
            get { return _PathPacchettiVersamento; }
            set { _PathPacchettiVersamento = value; }
        }
        /// <summary>
        /// Null when the column is null; getIdCategoriaRicevute turns null into 0, so a 0 from that
        /// getter can mean unset as well as a failed read.
        /// </summary>
        private Nullable<int> _idCategorieRicevute;
        public Nullable<int> idCategorieRicevute
        {
            get { return _idCategorieRicevute; }
            set { _idCategorieRicevute = value; }
        }
        private Nullable<int> _idCatIndicePdV;
        public Nullable<int> idCatIndicePdV
        {
            get { return _idCatIndicePdV; }
            set { _idCatIndicePdV = value; }
        }
        private Nullable<int> _idCatIndicePdD;
        public Nullable<int> idCatIndicePdD
        {
            get { return _idCatIndicePdD; }
            set { _idCatIndicePdD = value; }
        }

        private Nullable<int> _idCatRappContrInteg;
        public Nullable<int> idCatRappContrInteg
        {
            get { return _idCatRappContrInteg; }
            set { _idCatRappContrInteg = value; }
        }

        /// <summary>
        /// Carried to and from the DB unchanged; this class applies no range check to it or to
        /// NumGGAvviso.
        /// </summary>
        private Nullable<short> _NumMinAnniVerif;
        public Nullable<short> NumMinAnniVerif
        {
            get { return _NumMinAnniVerif; }
            set { _NumMinAnniVerif = value; }
        }

        private Nullable<short> _NumGGAvviso;
        public Nullable<short> NumGGAvviso
        {
            get { return _NumGGAvviso; }
            set { _NumGGAvviso = value; }
        }


        /// <summary>
        /// If the stored column is null, GetCodGruppoVerificatore returns null, not the empty
        /// string it returns when the whole record is missing.
        /// </summary>
        private string _CodGruppoVerificatore;
        public string CodGruppoVerificatore
        {
            get { return _CodGruppoVerificatore; }
            set { _CodGruppoVerificatore = value; }
        }

        /// <summary>
        /// Passed through as it is; no limit such as 0 to 100 is applied in this class.
        /// </summary>
        private Nullable<int> _PercentualeControlloIntegrita;
        public Nullable<int> PercentualeControlloIntegrita
        {
            get { return _PercentualeControlloIntegrita; }
            set { _PercentualeControlloIntegrita = value; }
        }

        private bool _AmmettiTutteLeEsten;
        public bool AmmettiTutteLeEsten
        {
            get { return _AmmettiTutteLeEsten; }
            set { _AmmettiTutteLeEsten = value; }
        }

        /// <summary>
        /// Reads and writes the in-memory _codiceChk only; the stored control code goes through
        /// GetCodiceControllo and SetCodiceControllo instead.
        /// </summary>
        public string CodiceChk
        {
            get { return _codiceChk; }
            set { _codiceChk = value; }
        }
        #region Funzioni
        /// <summary>
        /// Returns false both when saving throws and when no record exists: with no row
        /// GetRecordParametri gives null, the assignment below throws NullReferenceException and
        /// the catch swallows it without any message.
        /// </summary>
        public static bool SetTimeStampModifiche()
        {
            try
            {
                ClsRALVENIAParametri par = ClsRALVENIAParametri.GetRecordParametri();

                par.UltimaModificaTipiDocumento = DateTime.Now;

                // Update(true) skips Valida, so a timestamp-only change is saved even if the
                // stored folders no longer exist; its int result is not checked, so a 0 from a
                // failed update still gives true here.
                par.Update(true);

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }


        /// <summary>
        /// Ritorno la classe dei parametri
        /// </summary>
        /// <returns></returns>
        public static ClsRALVENIAParametri GetRecordParametri()
        {
            string NomeMetodo = "GetRecordParametri";
            // GetChiamante builds the label passed to GeneraErrore, so messages name this class
            // and method.
            string nomeFunzione = ClsRALVENIAParametri.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Each call goes to the DB and nothing is cached, so every static getter below
                // costs one full read of the collection.
                RALVENIA_Parametri_Collection parametri = DB.RALVENIA_Parametri.GetAllCollection();


                // Only the first row is used and any further rows are ignored; with no rows the
                // method returns null, the same result as a read error, so callers cannot tell the
                // two apart.
                if (parametri.Count() > 0)
                {
                    return GetAsdfParametroByDb(parametri[0]);
                }
                else
                {
                    return null;
                }
            }
            catch (System.Exception e)
            {
                // Reported as critical through the shared senderStatico, because this static
                // method has no instance sender.
                ClsGestioneMessaggi.GeneraErrore(ClsRALVENIAParametri.senderStatico, nomeFunzione, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return null;
            }
        }

        /// <summary>
        /// Copies each stored column onto a new instance, passing nullable numbers, dates and
        /// strings through and turning each "S"/"N" column into a bool; CodiceChk is not filled.
        /// Worked example: a stored VerificaCRL of null reads here as false, a later Update writes
        /// "N", so after that round trip the column no longer holds null.
        /// </summary>
        private static ClsRALVENIAParametri GetAsdfParametroByDb(RALVENIA_Parametri param)
        {
            return new ClsRALVENIAParametri(ClsRALVENIAParametri.senderStatico)
            {
                ControlloValiditaCertificatoFirmaDigitale = (param.ControlloValiditaCertificatoFirmaDigitale == "S" ? true : false),
                CreazioneXmlSolrilinInChiusuraLotti = (param.CreazioneXmlSolrilinInChiusuraLotti == "S" ? true : false),
                id = param.id,
                PathBaseFileFirmati = param.PathBaseFileFirmati,
                PathBaseFileSolrilin = param.PathBaseFileSolrilin,
                PathBaseLottiFirmati = param.PathBaseLottiFirmati,
                PathBaseLottiMasterizzati = param.PathBaseLottiMasterizzati,
                ProgrNumericiDaUno = (param.ProgrNumericiDaUno == "S" ? true : false),
                RichiediTimestamp = (param.RichiediTimestamp == "S" ? true : false),
                ServizioArchiviazioneSostitutiva = (param.ServizioArchiviazioneSostitutiva == "S" ? true : false),
                UltimaModificaTipiDocumento = param.UltimaModificaTipiDocumento,
                VerificaCRL = (param.VerificaCRL == "S" ? true : false),
                CodGruppo = param.CodGruppo,
                PathPacchettiVersamento = param.PathPacchettiVersamento,
                idCategorieRicevute = param.idCategorieRicevute,
                idCatIndicePdV = param.idCatIndicePdV,
                idCatIndicePdD = param.idCatIndicePdD,
                idCatRappContrInteg = param.idCatRappContrInteg,
                NumMinAnniVerif = param.NumMinAnniVerif,
                NumGGAvviso = param.NumGGAvviso,
                CodGruppoVerificatore = param.CodGruppoVerificatore,
                PercentualeControlloIntegrita = param.PercentualeControlloIntegrita,
                AmmettiTutteLeEsten = (param.AmmettiTutteLeEsten == "S" ? true : false)
            };
        }

        /// <summary>
        /// Effettuo l'update del record
        /// </summary>
        /// <returns></returns>
        public int Update()
        {
            // Same as Update(false): Valida must pass before anything is written.
            return Update(false);
        }
        /// <summary>
        /// Effettuo l'update del record con possibilità di bypassare le validazioni
        /// </summary>
        /// <returns></returns>
        public int Update(bool ByPassValidazione)
        {
            string NomeMetodo = "Update";
            string nomeFunzione = ClsRALVENIAParametri.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The record is built before validation; if ValorizzaRecordByDB fails it reports
                // the error and returns null, and unless Valida fails first, record.Update() below
                // then throws, which the catch reports a second time and turns into 0.
                RALVENIA_Parametri record = ValorizzaRecordByDB();

                // Passing true skips Valida entirely, including the folder-existence checks and
                // the rule against clearing the three base folders.
                if (!ByPassValidazione)
                {
                    if (!this.Valida())
                    {
                        // Return codes: -1 means Valida failed and has already reported why, 0
                        // means an exception was caught, and any other value comes straight from
                        // record.Update().
                        return -1;
                    }
                }

                return record.Update();
            }
            catch (System.Exception e)
            {
                // Reported with this instance's sender; the 0 returned marks the exception to the
                // caller.
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return 0;
            }
        }

        /// <summary>
        /// Effettuo l'insert del record
        /// Di solito questa cosa non succederà mai
        /// </summary>
        /// <returns></returns>
        public int Insert()
        {
            string NomeMetodo = "Insert";
            string nomeFunzione = ClsRALVENIAParametri.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Unlike Update, no Valida check runs before inserting.
                RALVENIA_Parametri record = ValorizzaRecordByDB();

                // The id is always 1, whatever this.id holds.
                record.id = 1;

                return record.Insert();
            }
            catch (System.Exception e)
            {
                // A null record from ValorizzaRecordByDB also ends here, through the
                // NullReferenceException raised when its id is assigned.
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return 0;
            }
        }

        /// <summary>
        /// Metodo che ritorna il record valorizzato per le operazioni di DB
        /// </summary>
        /// <returns></returns>
        private RALVENIA_Parametri ValorizzaRecordByDB()
        {
            string NomeMetodo = "ValorizzaRecordByDB";
            string nomeFunzione = ClsRALVENIAParametri.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A fresh record is filled only from this instance, with nothing taken from the
                // stored row, so unset fields are written as null paths and "N" flags.
                RALVENIA_Parametri record = new RALVENIA_Parametri();

                record.PathBaseFileFirmati = this.PathBaseFileFirmati;
                record.PathBaseFileSolrilin = this.PathBaseFileSolrilin;
                record.PathBaseLottiFirmati = this.PathBaseLottiFirmati;
                record.PathBaseLottiMasterizzati = this.PathBaseLottiMasterizzati;
                record.id = this.id;
                record.UltimaModificaTipiDocumento = this.UltimaModificaTipiDocumento;
                // Bools are written as "S" or "N" and never null, matching the exact "S" test used
                // on load.
                record.CreazioneXmlSolrilinInChiusuraLotti = this.CreazioneXmlSolrilinInChiusuraLotti ? "S" : "N";
                record.ProgrNumericiDaUno = this.ProgrNumericiDaUno ? "S" : "N";
                record.RichiediTimestamp = this.RichiediTimestamp ? "S" : "N";
                record.ServizioArchiviazioneSostitutiva = this.ServizioArchiviazioneSostitutiva ? "S" : "N";
                record.VerificaCRL = this.VerificaCRL ? "S" : "N";
                record.CodGruppo = this.CodGruppo;
                record.PathPacchettiVersamento = this.PathPacchettiVersamento;
                record.idCategorieRicevute = this.idCategorieRicevute;
                record.idCatIndicePdV = this.idCatIndicePdV;
                record.idCatIndicePdD = this.idCatIndicePdD;
                record.idCatRappContrInteg = this.idCatRappContrInteg;
                record.NumMinAnniVerif = this.NumMinAnniVerif;
                record.NumGGAvviso = this.NumGGAvviso;
                record.CodGruppoVerificatore = this.CodGruppoVerificatore;
                record.PercentualeControlloIntegrita = this.PercentualeControlloIntegrita;
                record.AmmettiTutteLeEsten = this.AmmettiTutteLeEsten ? "S" : "N";

                record.ControlloValiditaCertificatoFirmaDigitale = this.ControlloValiditaCertificatoFirmaDigitale ? "S" : "N";

                return record;
            }
            catch (System.Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                // Update and Insert use the returned record directly, so a null here leads to a
                // NullReferenceException there, which their own catch reports.
                return null;
            }
        }

        /// <summary>
        /// Validazione dei parametri per l'update
        /// </summary>
        /// <returns>TRUE SE TUTTO OK</returns>
        public bool Valida()
        {
            string NomeMetodo = "Valida";
            string nomeFunzione = ClsRALVENIAParametri.GetChiamante(NomeClasse, NomeMetodo);


            // Read outside the try; GetRecordParametri handles its own errors and may return null.
            ClsRALVENIAParametri ParamAttuali = ClsRALVENIAParametri.GetRecordParametri();


            // Each clearing check reads ParamAttuali only when the new value is empty, because &&
            // short-circuits. New path empty and stored path set: rejected. Both empty: accepted.
            // New path set: accepted without reading the stored one. With no stored record and an
            // empty new path, that read throws and the catch below returns false.
            try
            {
                //Se sto azzerando la cartella allora non chiedo la validità del path
                if (string.IsNullOrEmpty(this.PathBaseFileFirmati) && !string.IsNullOrEmpty(ParamAttuali.PathBaseFileFirmati))
                {
                    // A literal message is used here, while the folder checks below use the
                    // Err1579 code with a label and the path as arguments.
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, @"Non è possibile azzerare la cartella base dei file firmati. ", Utility.ClsStrutture.enumTipoErrore.Critico);
                    return false;
                }

                if (string.IsNullOrEmpty(this.PathBaseLottiFirmati) && !string.IsNullOrEmpty(ParamAttuali.PathBaseLottiFirmati))
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, @"Non è possibile azzerare la cartella base dei lotti firmati. ", Utility.ClsStrutture.enumTipoErrore.Critico);
                    return false;
                }

                if (string.IsNullOrEmpty(this.PathBaseLottiMasterizzati) && !string.IsNullOrEmpty(ParamAttuali.PathBaseLottiMasterizzati))
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, @"Non è possibile azzerare la cartella base dei lotti masterizzati. ", Utility.ClsStrutture.enumTipoErrore.Critico);
                    return false;
                }


                //Controllo che le cartelle scritte siano corrette.     : Inizio

                if (!string.IsNullOrEmpty(this.PathBaseLottiFirmati) && !ClsGestoreFiles.EsistenzaCartella(this.PathBaseLottiFirmati, true))
                {
                    // Existence is checked only for non-empty values, so an empty path passes; the
                    // first failing folder stops validation, so the order of these checks decides
                    // which single error the user sees when several folders are wrong.
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, Utility.clsErrori.enumTipoErrore.Err1579, Utility.ClsStrutture.enumTipoErrore.Critico, new string[] { "Cartella Base Lotti Firmati", this.PathBaseLottiFirmati });
                    return false;
                }
                if (!string.IsNullOrEmpty(this.PathBaseLottiMasterizzati) && !ClsGestoreFiles.EsistenzaCartella(this.PathBaseLottiMasterizzati, false))
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, Utility.clsErrori.enumTipoErrore.Err1579, Utility.ClsStrutture.enumTipoErrore.Critico, new string[] { "Cartella Base Preparazione Masterizzazione Lotti Firmati", this.PathBaseLottiMasterizzati });
                    return false;
                }

                if (!string.IsNullOrEmpty(this.PathPacchettiVersamento) && !ClsGestoreFiles.EsistenzaCartella(this.PathPacchettiVersamento, true))
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, Utility.clsErrori.enumTipoErrore.Err1579, Utility.ClsStrutture.enumTipoErrore.Critico, new string[] { "Cartella Archiv. Sostitutiva", this.PathPacchettiVersamento });
                    return false;
                }

                //Controllo che le cartelle scritte siano corrette.     : Fine

                return true;
            }
            catch (System.Exception e)
            {
                // Any exception, including reading a missing stored record, becomes a critical
                // message and false, which Update turns into -1.
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeFunzione, "Si è verificata la seguente eccezione nella validazione dei dati. Err: " + e.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return false;
            }
        }
        #endregion

        #region imposta parametri di classificazione
        /// <summary>
        /// Ottiene l'id della categoria da assegnare alle ricevute firmate
        /// </summary>
        /// <returns></returns>
        static public int getIdCategoriaRicevute()
        {
            int id = 0;
            try
            {
                ClsRALVENIAParametri par = ClsRALVENIAParametri.GetRecordParametri();
                if (par == null) return 0;
                // Returns 0 when the record is missing, when the id is null, or when reading
                // throws; 0 is the only result for all of these.
                if (!par.idCategorieRicevute.HasValue) return 0;

                id = par.idCategorieRicevute.Value;
            }
            catch
            {  //lascio id = 0
            }
            return id;
        }
        /// <summary>
        /// Ottiene l'id della categoria da assegnare al progressivo indice di versamento (come file firmato)
        /// </summary>
        /// <returns></returns>
        static public int getidCatIndicePdV()
        {
            int id = 0;
            try
            {
                ClsRALVENIAParametri par = ClsRALVENIAParametri.GetRecordParametri();
                if (par == null) return 0;
                // Same fallback to 0 as getIdCategoriaRicevute, applied to idCatIndicePdV.
                if (!par.idCatIndicePdV.HasValue) return 0;

                id = par.idCatIndicePdV.Value;
            }
            catch
            {  //lascio id = 0
            }
            return id;
        }
        /// <summary>
        /// Ottiene il valore del campo AmmettiTutteLeEsten
        /// </summary>
        /// <returns></returns>
        static public bool getAmmettiTutteLeEsten()
        {
            try
            {
                ClsRALVENIAParametri par = ClsRALVENIAParametri.GetRecordParametri();
                // A missing record and an exception both give false, so a failed read looks the
                // same as the stored flag being "N".
                if (par == null) return false;
                return par.AmmettiTutteLeEsten;                            
            }
            catch
            {
                return false;
            }            
        }
        /// <summary>
        /// Ottiene l'id della categoria da assegnare al progressivo indice di distribuzione (come file firmato)
        /// </summary>
        /// <returns></returns>
        static public int getidCatIndicePdD()
        {
            int id = 0;
            try
            {
                ClsRALVENIAParametri par = ClsRALVENIAParametri.GetRecordParametri();
                if (par == null) return 0;
                // Same fallback to 0 as the other category getters, applied to idCatIndicePdD.
                if (!par.idCatIndicePdD.HasValue) return 0;

                id = par.idCatIndicePdD.Value;
            }
            catch
            {  //lascio id = 0
            }
            return id;
        }

        /// <summary>
        /// Ottiene l'id della categoria da assegnare al progressivo rapporto controllo integrita
        /// </summary>
        /// <returns></returns>
        static public int getidCatRappContrInteg()
        {
            int id = 0;
            try
            {
                ClsRALVENIAParametri par = ClsRALVENIAParametri.GetRecordParametri();
                if (par == null) return 0;
                // Same fallback to 0 as the other category getters, applied to
                // idCatRappContrInteg.
                if (!par.idCatRappContrInteg.HasValue) return 0;

                id = par.idCatRappContrInteg.Value;
            }
            catch
            {  //lascio id = 0
            }
            return id;
        }

        /// <summary>
        /// Ritorna il codice gruppo con permesso per le verifiche del responsabile (attenzione: il caller deve invocare prima verifica parametri, o verificare se stringa vuota)
        /// </summary>
        /// <returns></returns>
        static public string GetCodGruppoVerificatore()
        {
            string CodGruppoVerificatore = "";
            try
            {
                ClsRALVENIAParametri par = ClsRALVENIAParametri.GetRecordParametri();
                if (par == null) return "";

                CodGruppoVerificatore = par.CodGruppoVerificatore;

            }
            catch
            {
            }
            // Returns "" when no record exists or reading throws, but returns the stored value
            // itself, which can be null, when the record exists.
            return CodGruppoVerificatore;
        }

        #endregion

        #region funzioni di utilita'

        public static string getCartellaBaseLottiFirmati(out string errore)
        {
            // On success errore stays empty, so callers can test it instead of the returned path.
            errore = "";
            try
            {
                ClsRALVENIAParametri param = ClsRALVENIAParametri.GetRecordParametri();
                // A missing record and an empty path produce the same message, and both return "".
                if (param == null) { errore = "ATTENZIONE: non è stata impostata la cartella base per i lotti firmati."; return ""; }
                if (string.IsNullOrEmpty(param.PathBaseLottiFirmati)) { errore = "ATTENZIONE: non è stata impostata la cartella base per i lotti firmati."; return ""; }
                // Existence is checked again at each call, so a folder removed after validation is
                // still caught here.
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(param.PathBaseLottiFirmati, true)) { errore = "ATTENZIONE: La cartella impostata come base per i lotti firmati non è più esistente"; return ""; }
                return param.PathBaseLottiFirmati;
            }
            catch (System.Exception e)
            {
                // Only e.Message is kept here, unlike the other handlers in this class, which pass
                // e.ToString().
                errore = "ATTENZIONE: errore nella lettura dei dati:" + e.Message;
                return "";
            }
        }

        #endregion

        #region gestione key contr integr

        public static string GetCodiceControllo()
        {
            try
            {
                // Delegates entirely to the DB layer; on any exception the caller gets
                // String.Empty and no message is raised.
                string retVal = DB.RALVENIA_Parametri.GetCodiceControllo();
                return retVal;
            }
            catch
            {
                return String.Empty;
            }
        }

        public static bool SetCodiceControllo(string codice, out string errore)
        {
            errore = String.Empty;
            try
            {
                // On success errore holds whatever the DB layer sets, and its bool is returned
                // unchanged.
                return DB.RALVENIA_Parametri.SetCodiceControllo(codice, out errore);
            }
            catch (System.Exception e)
            {
                // The full exception text, stack trace included, goes back in errore, and the
                // method then returns false.
                errore = e.ToString();
            }
            return false;
        }
        #endregion
    }
}
