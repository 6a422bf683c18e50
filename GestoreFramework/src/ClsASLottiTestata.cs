/*
 * Keeps one document-lot header record and drives it through its lifecycle: creation with
 * defaults, closing after validation, building a signing folder, signing, and reopening. Each
 * instance mirrors one DB.AS_Lotti_Testata row. GetDB copies a row into an instance and
 * ValorizzaRecordByDB copies it back, turning the bool flags into "S"/"N". ChiudiLotto runs
 * ValidaChiusuraLotto and then stores Stato "C". PreparaFirmaLotto runs ValidaFirmaLotto,
 * GeneraXmlFileImpronteCopiaFile and GeneraFileIndice, in that order, to fill a "Lotto_" folder
 * whose FileImpronte.xml the caller then signs. AllineamentoLotto chains reopen, close, prepare
 * and sign for a lot that already exists, while the static lookups forward to the DB layer and
 * report failures through ClsGestioneMessaggi.
 */
using System;
using System.Collections.Generic;
using Utility;
using System.Data;
using System.IO;
using System.Linq;
using System.Xml;
using GestoreMessaggi;
using GestoreFiles;

namespace GestoreFramework
{
    
    /// <summary>
    /// Instances are built either through the constructors, which apply Init defaults, or through
    /// GetDB, which overwrites every persisted property from a DB row. Persistence always passes
    /// through Valida: Insert and Update return -1 without touching the database when Valida fails.
    /// Stato is the field the workflow branches on. Init and ApriLotto set "A", ChiudiLotto sets
    /// "C", and AllineamentoLotto and SettaLottoFirmato set "F".
    /// </summary>
    public class ClsASLottiTestata : Cls_Base
    {
        /// <summary>
        /// Shared by every static method of the class as the sender passed to
        /// ClsGestioneMessaggi.GeneraErrore, so whatever is assigned here applies to messages
        /// raised from all lots at once.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Passed with each method's own name to GetChiamante to build the caller label that the
        /// catch blocks hand to GeneraErrore.
        /// </summary>
        private const string NomeClasse = "ClsASLottiTestata";

        /// <summary>
        /// Primary key of the lot. Insert assigns it as the current DB maximum plus one, and the
        /// header and body lookups (GetByLotto, GetPrecedente, GetSuccessivo) all use it.
        /// </summary>
        private Nullable<int> _Codice;
        private string _CodiceDitta;
        private string _CodDescrittivo;
        private Nullable<int> _TipoDocumento;
        /// <summary>
        /// Starts as "" for a new instance, so the Trim and IsNullOrEmpty tests in the validation
        /// methods see an empty class rather than null until a value is set or loaded.
        /// </summary>
        private string _ClasseRaggruppamento = "";
        /// <summary>
        /// Lot state tested throughout the workflow. This class writes "A" in Init and ApriLotto,
        /// "C" in ChiudiLotto and "F" after signing, and the validation methods branch on those
        /// three values.
        /// </summary>
        private string _Stato;
        private Nullable<System.DateTime> _DataCreazione;
        private Nullable<System.DateTime> _DataChiusura;
        private Nullable<System.DateTime> _DataFirma;
        /// <summary>
        /// Numeric progressive range of the lot. ValidaChiusuraLotto fills it from the sorted
        /// document progressives, and ApriLotto resets it to 0.
        /// </summary>
        private Nullable<int> _InizioProgressivo;
        private Nullable<int> _FineProgressivo;
        /// <summary>
        /// Date progressive range. Init and ApriLotto set it to the 1900 sentinel, and
        /// ValidaChiusuraLotto fills it from the earliest start date and the last end date when the
        /// document type uses date progressives.
        /// </summary>
        private Nullable<System.DateTime> _InizioProgressivoData;
        private Nullable<System.DateTime> _FineProgressivoData;
        /// <summary>
        /// Expected value of the first break field. ValidaChiusuraLotto compares it with every
        /// document after trimming and lowering both sides, and passes it to GetPrecedente and
        /// GetSuccessivo.
        /// </summary>
        private string _ValoreCampoRottura = "";
        private string _CodSupportoArchiviazioneMassa = "";
        private string _Note = "";
        private string _ValoreCampoRottura2 = "";
        /// <summary>
        /// The four Salta flags are kept as bools here but stored as "S"/"N" strings. GetDB maps
        /// only "S" to true, so a null column reads as false.
        /// </summary>
        private bool _SaltaControlliProgrConAltriLotti;
        private string _NomeXmlPerInvioASolrilin = "";
        private bool _RespintoDaSolrilin;
        /// <summary>
        /// Tax year of the lot. Init sets the current year, Valida refuses to save when it is null,
        /// and ValidaChiusuraLotto checks validity-date fields against it.
        /// </summary>
        private Nullable<short> _AnnoImpostaImprontaInf;
        private string _CodiceAnagraficaDittaImprontaInf = "";
        private bool _SaltaControlliProgrInLotto;
        /// <summary>
        /// When true, ValidaChiusuraLotto skips the certificate-expiry check on signed documents.
        /// The extension and content check still runs.
        /// </summary>
        private bool _SaltaControlliFirmaValida;
        /// <summary>
        /// Init puts DateTime.MinValue here and Valida raises any value before the 1900 sentinel to
        /// that sentinel, so a saved lot never carries MinValue.
        /// </summary>
        private Nullable<System.DateTime> _DataUltimaVerificaIntegrita;
        private Nullable<System.DateTime> _DataUltimaModifica;
        private string _StatoDocEasy;
        private string _ScartiDocEasy;
        private string _PDV_Codice;
        private string _PDV_VersioneSoftware;
        private string _PDV_ProduttoreSoftware;
        private Nullable<System.DateTime> _PDV_DataCreazione;
        /// <summary>
        /// PDV_ and PDA_ values are only carried between the DB row and the instance. Inside this
        /// class, only PDA_Stato is read, to block reopening an archived lot, and only Valida
        /// writes it, replacing an empty value with " ".
        /// </summary>
        private string _PDV_Stato;
        private string _PDV_utente;
        private string _PDV_Produttore_Nome;
        private string _PDV_Produttore_CodFiscale;
        private string _PDV_Destinatario_Nome;
        private string _PDV_Destinatario_CodFiscale;
        private string _PDA_Codice;
        private string _PDA_VersioneSoftware;
        private string _PDA_ProduttoreSoftware;
        private Nullable<System.DateTime> _PDA_DataCreazione;
        private string _PDA_Stato;
        private string _PDA_utente;
        private string _PDA_ResponsabileConservazione_Nome;
        private string _PDA_PDA_ResponsabileConservazione_CodFiscale;
        /// <summary>
        /// The three Fenberia values are stored with the rest of the record, and they can also be
        /// read or written one at a time through the static methods in the FENBERIA region.
        /// </summary>
        private Nullable<int> _ID_LavorazioneFenberia;
        private string _StatoFenberia;
        private string _RdVFenberia;


        /// <summary>
        /// Both constructors end in Init, so any instance starts open, dated now and bound to the
        /// current ClsFramework.CodiceDitta unless later overwritten.
        /// </summary>
        public ClsASLottiTestata() : base()
        {
            Init();

        }
        /// <summary>
        /// Same defaults as the parameterless constructor; the sender is only handed on to the base
        /// constructor.
        /// </summary>
        public ClsASLottiTestata(object sender) : base(sender)
        {
            Init();
        }

        /// <summary>
        /// Sets the starting state of a new lot. GetDB overwrites every value set here when loading
        /// from the database, so these defaults matter only for lots created in code. The 1900
        /// sentinel is parsed from "01/01/1900"; because day and month are both 01, the result is
        /// the same under either day/month order.
        /// </summary>
        public void Init()
        {
            Stato = "A";
            DataCreazione = System.DateTime.Now;
            InizioProgressivo = 0;
            FineProgressivo = 0;
            InizioProgressivoData = Convert.ToDateTime("01/01/1900");
            FineProgressivoData = Convert.ToDateTime("01/01/1900");
            RespintoDaSolrilin = false;
            SaltaControlliProgrConAltriLotti = false;
            // The tax year defaults to the year of the machine clock at construction time, for
            // example a lot built late on the last day of a year still takes that year.
            AnnoImpostaImprontaInf = Convert.ToInt16(System.DateTime.Now.Year);
            CodiceDitta = ClsFramework.CodiceDitta;
            SaltaControlliProgrInLotto = false;
            SaltaControlliFirmaValida = false;
            // MinValue is a placeholder: Valida replaces it with the 1900 sentinel before any
            // Insert or Update.
            DataUltimaVerificaIntegrita = DateTime.MinValue;
            DataUltimaModifica = DateTime.MinValue;
            StatoFenberia = "";
            ID_LavorazioneFenberia = 0;
            RdVFenberia = "";
        }

        /// <summary>
        /// Null until Insert assigns it or GetDB loads it. Many methods call Codice.Value, which
        /// throws on a lot that was never saved; the surrounding catch blocks then turn that into a
        /// failure result.
        /// </summary>
        public Nullable<int> Codice
        {
            set { _Codice = value; }
            get { return _Codice; }
        }

        public string CodiceDitta
        {
            set { _CodiceDitta = value; }
            get { return _CodiceDitta; }
        }

        public string CodDescrittivo
        {
            set { _CodDescrittivo = value; }
            get { return _CodDescrittivo; }
        }

        public Nullable<int> TipoDocumento
        {
            set { _TipoDocumento = value; }
            get { return _TipoDocumento; }
        }

        public string ClasseRaggruppamento
        {
            set { _ClasseRaggruppamento = value; }
            get { return _ClasseRaggruppamento; }
        }

        /// <summary>
        /// Compared as exact strings ("A", "C", "F") in the validation methods, so a different case
        /// or extra spaces would fail every state test.
        /// </summary>
        public string Stato
        {
            set { _Stato = value; }
            get { return _Stato; }
        }

        public Nullable<System.DateTime> DataCreazione
        {
            set { _DataCreazione = value; }
            get { return _DataCreazione; }
        }

        /// <summary>
        /// The _Str properties have no backing string: the getter formats the nullable date and the
        /// setter parses into the same field through TnetConvert, so both forms always show one
        /// value.
        /// </summary>
        public string DataCreazione_Str
        {
            get { return TnetConvert.ToDataString(_DataCreazione); }
            set { _DataCreazione = TnetConvert.ToDatetimeOrNull(value); }
        }

        public Nullable<System.DateTime> DataChiusura
        {
            set { _DataChiusura = value; }
            get { return _DataChiusura; }
        }

        public string DataChiusura_Str
        {
            get { return TnetConvert.ToDataString(_DataChiusura); }
            set { _DataChiusura = TnetConvert.ToDatetimeOrNull(value); }
        }

        public Nullable<System.DateTime> DataFirma
        {
            set { _DataFirma = value; }
            get { return _DataFirma; }
        }

        public string DataFirma_Str
        {
            get { return TnetConvert.ToDataString(_DataFirma); }
            set { _DataFirma = TnetConvert.ToDatetimeOrNull(value); }
        }

        public Nullable<int> InizioProgressivo
        {
            set { _InizioProgressivo = value; }
            get { return _InizioProgressivo; }
        }

        public Nullable<int> FineProgressivo
        {
            set { _FineProgressivo = value; }
            get { return _FineProgressivo; }
        }

        public Nullable<System.DateTime> InizioProgressivoData
        {
            set { _InizioProgressivoData = value; }
            get { return _InizioProgressivoData; }
        }

        public string InizioProgressivoData_Str
        {
            get { return TnetConvert.ToDataString(_InizioProgressivoData); }
            set { _InizioProgressivoData = TnetConvert.ToDatetimeOrNull(value); }
        }

        public Nullable<System.DateTime> FineProgressivoData
        {
            set { _FineProgressivoData = value; }
            get { return _FineProgressivoData; }
        }

        public string FineProgressivoData_Str
        {
            get { return TnetConvert.ToDataString(_FineProgressivoData); }
            set { _FineProgressivoData = TnetConvert.ToDatetimeOrNull(value); }
        }

        public string ValoreCampoRottura
        {
            set { _ValoreCampoRottura = value; }
            get { return _ValoreCampoRottura; }
        }

        public string CodSupportoArchiviazioneMassa
        {
            set { _CodSupportoArchiviazioneMassa = value; }
            get { return _CodSupportoArchiviazioneMassa; }
        }

        public string Note
        {
            set { _Note = value; }
            get { return _Note; }
        }

        public string ValoreCampoRottura2
        {
            set { _ValoreCampoRottura2 = value; }
            get { return _ValoreCampoRottura2; }
        }

        public bool SaltaControlliProgrConAltriLotti
        {
            set { _SaltaControlliProgrConAltriLotti = value; }
            get { return _SaltaControlliProgrConAltriLotti; }
        }

        /// <summary>
        /// ApriLotto clears this name, so a reopened lot carries no name from an earlier cycle.
        /// </summary>
        public string NomeXmlPerInvioASolrilin
        {
            set { _NomeXmlPerInvioASolrilin = value; }
            get { return _NomeXmlPerInvioASolrilin; }
        }

        /// <summary>
        /// AllineamentoLotto sets this to true right after the lot signature succeeds. GetDB and
        /// ValorizzaRecordByDB map it to and from "S"/"N".
        /// </summary>
        public bool RespintoDaSolrilin
        {
            set { _RespintoDaSolrilin = value; }
            get { return _RespintoDaSolrilin; }
        }

        public Nullable<short> AnnoImpostaImprontaInf
        {
            set { _AnnoImpostaImprontaInf = value; }
            get { return _AnnoImpostaImprontaInf; }
        }

        public string CodiceAnagraficaDittaImprontaInf
        {
            set { _CodiceAnagraficaDittaImprontaInf = value; }
            get { return _CodiceAnagraficaDittaImprontaInf; }
        }

        public bool SaltaControlliProgrInLotto
        {
            set { _SaltaControlliProgrInLotto = value; }
            get { return _SaltaControlliProgrInLotto; }
        }
        
        public bool SaltaControlliFirmaValida
        {
            set { _SaltaControlliFirmaValida = value; }
            get { return _SaltaControlliFirmaValida; }
        }

        public string StatoDocEasy
        {
            set { _StatoDocEasy = value; }
            get { return _StatoDocEasy; }
        }

        public string ScartiDocEasy
        {
            set { _ScartiDocEasy = value; }
            get { return _ScartiDocEasy; }
        }

        public string PDV_Codice
        {
            set { _PDV_Codice = value; }
            get { return _PDV_Codice; }
        }

        public string PDV_VersioneSoftware
        {
            set { _PDV_VersioneSoftware = value; }
            get { return _PDV_VersioneSoftware; }
        }

        public string PDV_ProduttoreSoftware
        {
            set { _PDV_ProduttoreSoftware = value; }
            get { return _PDV_ProduttoreSoftware; }
        }

        public Nullable<System.DateTime> PDV_DataCreazione
        {
            set { _PDV_DataCreazione = value; }
            get { return _PDV_DataCreazione; }
        }

        public string PDV_Stato
        {
            set { _PDV_Stato = value; }
            get { return _PDV_Stato; }
        }

        public string PDV_utente
        {
            set { _PDV_utente = value; }
            get { return _PDV_utente; }
        }

        public string PDV_Produttore_Nome
        {
            set { _PDV_Produttore_Nome = value; }
            get { return _PDV_Produttore_Nome; }
        }

        public string PDV_Produttore_CodFiscale
        {
            set { _PDV_Produttore_CodFiscale = value; }
            get { return _PDV_Produttore_CodFiscale; }
        }

        public string PDV_Destinatario_Nome
        {
            set { _PDV_Destinatario_Nome = value; }
            get { return _PDV_Destinatario_Nome; }
        }

        public string PDV_Destinatario_CodFiscale
        {
            set { _PDV_Destinatario_CodFiscale = value; }
            get { return _PDV_Destinatario_CodFiscale; }
        }

        public string PDA_Codice
        {
            set { _PDA_Codice = value; }
            get { return _PDA_Codice; }
        }

        public string PDA_VersioneSoftware
        {
            set { _PDA_VersioneSoftware = value; }
            get { return _PDA_VersioneSoftware; }
        }

        public string PDA_ProduttoreSoftware
        {
            set { _PDA_ProduttoreSoftware = value; }
            get { return _PDA_ProduttoreSoftware; }
        }

        public Nullable<System.DateTime> PDA_DataCreazione
        {
            set { _PDA_DataCreazione = value; }
            get { return _PDA_DataCreazione; }
        }

        public string PDA_Stato
        {
            set { _PDA_Stato = value; }
            get { return _PDA_Stato; }
        }

        public string PDA_utente
        {
            set { _PDA_utente = value; }
            get { return _PDA_utente; }
        }

        public string PDA_ResponsabileConservazione_Nome
        {
            set { _PDA_ResponsabileConservazione_Nome = value; }
            get { return _PDA_ResponsabileConservazione_Nome; }
        }

        public string PDA_PDA_ResponsabileConservazione_CodFiscale
        {
            set { _PDA_PDA_ResponsabileConservazione_CodFiscale = value; }
            get { return _PDA_PDA_ResponsabileConservazione_CodFiscale; }
        }
        
        /// <summary>
        /// Valida raises any value before the 1900 sentinel to the sentinel before saving.
        /// </summary>
        public Nullable<System.DateTime> DataUltimaVerificaIntegrita
        {
            set { _DataUltimaVerificaIntegrita = value; }
            get { return _DataUltimaVerificaIntegrita; }
        }

        public Nullable<System.DateTime> DataUltimaModifica
        {
            set { _DataUltimaModifica = value; }
            get { return _DataUltimaModifica; }
        }

        public Nullable<int> ID_LavorazioneFenberia
        {
            set { _ID_LavorazioneFenberia = value; }
            get { return _ID_LavorazioneFenberia; }
        }

        public string StatoFenberia
        {
            set { _StatoFenberia = value; }
            get { return _StatoFenberia; }
        }

        public string RdVFenberia
        {
            set { _RdVFenberia = value; }
            get { return _RdVFenberia; }
        }
        /// <summary>
        /// Not part of the DB record: neither GetDB nor ValorizzaRecordByDB copies it, so it lives
        /// only on the in-memory instance.
        /// </summary>
        public bool bSelezionato { get; set; }

        #region FENBERIA
        /// <summary>
        /// Writes the Fenberia state of one lot directly through the DB layer without loading the
        /// instance. Any exception is caught and dropped, so the method returns normally whether or
        /// not the row changed.
        /// </summary>
        public static void UpdateStatoFenberia(object par_StatoFenberia, object par_codiceLotto)
        {
            string NomeFunzione = "UpdateRdVFenberia";
            string sRisultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata.UpdateStatoFenberia(par_StatoFenberia, par_codiceLotto);
                
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Stores the RdV value for one lot straight through the DB layer. As with the other
        /// setters in this region, exceptions are swallowed and the caller gets no result.
        /// </summary>
        public static void UpdateRdVFenberia(object par_RdVFenberia, object par_codiceLotto)
        {
            string NomeFunzione = "UpdateRdVFenberia";
            string sRisultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata.UpdateRdVFenberia(par_RdVFenberia, par_codiceLotto);

            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Sets the Fenberia lavorazione id and state together in one DB call, keyed by the lot
        /// code. Exceptions are discarded, as in the other update helpers.
        /// </summary>
        public static void UpdateStatoFenberiaIniziale(object par_ID_LavorazioneFenberia, object par_StatoFenberia, object par_codiceLotto)
        {
            string NomeFunzione = "GetflgFenberia";
            string sRisultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata.UpdateStatoFenberiaIniziale(par_ID_LavorazioneFenberia, par_StatoFenberia, par_codiceLotto);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Returns the DB value as a string, or "" when the DB call throws, so callers cannot tell
        /// a failed read from an empty value.
        /// </summary>
        public static string GetID_LavorazioneFenberia(object par_Codice)
        {
            string NomeFunzione = "ID_LavorazioneFenberia";
            string sRisultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return DB.AS_Lotti_Testata.GetID_LavorazioneFenberia(par_Codice);
            }
            catch (Exception)
            {
                return "";
            }
        }

        /// <summary>
        /// Reads the RdV value for the given lot code; "" on any exception.
        /// </summary>
        public static string GetRdVFenberia(object par_Codice)
        {
            string NomeFunzione = "RdVFenberia";
            string sRisultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return DB.AS_Lotti_Testata.GetRdVFenberia(par_Codice);

            }
            catch (Exception)
            {
                return "";
            }
        }

        /// <summary>
        /// Reads the Fenberia state for a lot code; an exception also yields "".
        /// </summary>
        public static string GetStatoFenberia(object par_Codice)
        {
            string NomeFunzione = "GetflgFenberia";
            string sRisultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return DB.AS_Lotti_Testata.GetStatoFenberia(par_Codice);
            }
            catch (Exception)
            {
                return "";
            }
        }
        #endregion

        /// <summary>
        /// Returns the DB list of lot years. On failure the error is reported and an empty list is
        /// returned, so callers can iterate without a null check.
        /// </summary>
        public static List<string> GetAnniLotti()
        {
            try
            {
                return DB.AS_Lotti_Testata.GetAnniLotti();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "", ex.ToString());
                return new List<string>();
            }
        }

        /// <summary>
        /// Same pattern as GetAnniLotti: DB list on success, reported error and empty list on
        /// failure.
        /// </summary>
        public static List<string> GetTipiWS()
        {
            try
            {
                return DB.AS_Lotti_Testata.GetTipiWS();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "", ex.ToString());
                return new List<string>();
            }
        }

        /// <summary>
        /// The return value only says whether the query ran; the answer itself comes back in
        /// bFindNotifiche. Codice.Value throws for an unsaved lot, and that case ends in the catch
        /// block like any DB error, with the exception text appended to errore.
        /// </summary>
        public Boolean bLottoConFattureElettronicheConNotificheSDI(ref bool bFindNotifiche, ref string errore)
        {
            String NomeFunzione = "bLottoConFattureElettronicheConNotifiche";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                bFindNotifiche = DB.AS_Lotti_Testata.bLottoConFattureElettronicheConNotificheSDI(Codice.Value);

                return true;
            }
            catch (Exception ex)
            {
                errore += ex;
                return false;
            }
        }
        
        /// <summary>
        /// Each filter is a pair of a mode argument and one or two values, passed through unchanged
        /// to the DB query, which also receives the current ClsFramework.CodiceDitta. The result is
        /// an empty collection when the DB returns null, but null when an exception occurs, so
        /// callers must handle both.
        /// </summary>
        public static ClsASLottiTestata_Collection GetAllCollectionByFiltri(object tipoFiltroCodice, object codice, object tipoFiltroStato, object Stato, object tipoFiltroStatoConservazione, object StatoConservazione, object tipoFiltroStatoFenberia, object StatoFenberia,
                                                                            object tipoFiltroTipoDocumento, object TipoDocumento, object tipoFiltroDataCreazione, object DataCreazione, object DataCreazioneA,
                                                                            object tipoFiltroDataFirma, object DataFirma, object DataFirmaA, object tipoFiltroDataChiusura, object DataChiusura, object ChiusuraA,
                                                                            object tipoFiltroDittaImpronta, object DittaImpronta, object tipoFiltroAnno, object Anno, object AnnoA, object tipoFiltroClasse, object Classe)
        {
            string NomeFunzione = "GetAllCollectionByFiltri";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata_Collection dbColl = DB.AS_Lotti_Testata.GetAllCollectionByFiltri(ClsFramework.CodiceDitta, tipoFiltroCodice, codice, tipoFiltroStato, Stato, tipoFiltroStatoConservazione, StatoConservazione, tipoFiltroStatoFenberia, StatoFenberia,
                                                                    tipoFiltroTipoDocumento, TipoDocumento, tipoFiltroDataCreazione, DataCreazione, DataCreazioneA,
                                                                    tipoFiltroDataFirma, DataFirma, DataFirmaA, tipoFiltroDataChiusura, DataChiusura, ChiusuraA,
                                                                    tipoFiltroDittaImpronta, DittaImpronta, tipoFiltroAnno, Anno, AnnoA, tipoFiltroClasse, Classe);

                ClsASLottiTestata_Collection Lotti_Collection = new ClsASLottiTestata_Collection();

                if (dbColl != null)
                {
                    foreach (DB.AS_Lotti_Testata dbLotti_Testata in dbColl)
                    {
                        // GetDB returns null when its own copy fails, so in that case the
                        // collection can hold a null entry.
                        Lotti_Collection.Add(GetDB(dbLotti_Testata));
                    }
                }
                return Lotti_Collection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// DB list of tax years; reported error and empty list on failure.
        /// </summary>
        public static List<int> GetAnnoImposta()
        {
            try
            {
                return DB.AS_Lotti_Testata.GetAnnoImposta();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "", ex.ToString());
                return new List<int>();
            }
        }

        /// <summary>
        /// Filters by the given year and the current company. An empty DataTable, not null, comes
        /// back after a reported error.
        /// </summary>
        public static DataTable GetLottiNonElborati(int Anno)
        {
            try
            {
                return DB.AS_Lotti_Testata.GetLottiNonElborati(Anno, ClsFramework.CodiceDitta);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "", ex.ToString());
                return new DataTable();
            }
        }

        /// <summary>
        /// Re-runs the full cycle for one existing lot. It moves any current signed folder aside as
        /// BACK_, reopens the lot, and closes it again, signing the documents it lacks and retrying
        /// when needed. It then rebuilds the signing folder, signs FileImpronte.xml into a .p7m,
        /// marks the lot "F" and deletes the backup. Progress text goes both into Log and into the
        /// file at PathLog. stopElaborazione is set to true only when the base folder cannot be
        /// found or the lot signature fails.
        /// </summary>
        public static Boolean AllineamentoLotto(int CodLottoDaElaborare, string PathLog, int idCertificatoFirma, ClsDigitalSign objDigitalSign, ref bool stopElaborazione, ref string Log)
        {
            // Reset first so that a caller looping over many lots sees false unless this call hits
            // one of the two stopping failures.
            stopElaborazione = false;
            string strLog = "Inizio Elaborazione  Cod Lotto: " + CodLottoDaElaborare;
            Log = Log + strLog;
            
            try
            {
                string erroreCartella = "";
                // An empty error string is the success signal from getCartellaBaseLottiFirmati;
                // anything else is treated as a missing base folder and stops the batch.
                string pathBaseLottiFirmati = ClsRALVENIAParametri.getCartellaBaseLottiFirmati(out erroreCartella);

                if (erroreCartella != String.Empty)
                {
                    strLog = strLog + "PathLottiFirmati non trovato" + Environment.NewLine;
                    Log = Log + strLog;
                    ClsDebug.ScriviLog(PathLog, strLog);
                    stopElaborazione = true;

                    return false;
                }
                else
                {
                    ClsASLottiTestata lottoTestata = new ClsASLottiTestata();
                    // The instance built on the line above is replaced at once. GetByPk returns
                    // null both when the key is missing and when the DB read throws, and both
                    // cases end in "Lotto non trovato".
                    lottoTestata = ClsASLottiTestata.GetByPk(CodLottoDaElaborare);

                    if (lottoTestata == null)
                    {
                        strLog = strLog + "Lotto non trovato" + Environment.NewLine;
                        Log = Log + strLog;
                        ClsDebug.ScriviLog(PathLog, strLog);

                        return false;
                    }

                    strLog = strLog + "' Descrizione Lotto: '" + lottoTestata.CodDescrittivo + "'" + Environment.NewLine;
                    Log = strLog;
                    ClsDebug.ScriviLog(PathLog, strLog);


                    // The folder name must match the one ValidaFirmaLotto builds ("Lotto_" plus
                    // CodDescrittivo). ValidaFirmaLotto refuses to proceed when that folder
                    // already exists, which is why an existing folder is moved aside before
                    // PreparaFirmaLotto runs.
                    string nomeCartellaLottiFirmati = "Lotto_" + lottoTestata.CodDescrittivo;
                    string pathLottoFirmato = pathBaseLottiFirmati + "\\" + nomeCartellaLottiFirmati;
                    string pathBackUpLottoFirmato = pathBaseLottiFirmati + "\\BACK_" + nomeCartellaLottiFirmati;

                    // Only an existing signed folder is moved. If the move throws, the method
                    // stops before reopening, so the lot keeps its current state.
                    if(ClsGestoreFiles.EsistenzaCartella(pathLottoFirmato, true))
                    {
                        try
                        {
                            ClsGestoreFiles.MoveFile(pathLottoFirmato, pathBackUpLottoFirmato, TipoImpersonator.BranotorImpMove);
                        }
                        catch(Exception ex)
                        {
                            strLog = "Non è stato possibile fare la copia di back up del lotto. Err: " + ex.ToString() + Environment.NewLine;
                            Log = Log + strLog;
                            ClsDebug.ScriviLog(PathLog, strLog);
                            return false;
                        }
                    }

                    #region Apertura Lotto
                       
                        string error = "";

                        // ApriLotto fails for a lot whose Stato is already "A", so this method
                        // only works on lots that are closed or signed. Reopening resets closing,
                        // signing and progressive data and saves the lot.
                        if(!lottoTestata.ApriLotto(out error))
                        {
                            strLog = "Non è stato possibile aprire il lotto. Err: " + error + Environment.NewLine;
                            Log = Log + strLog;
                            ClsDebug.ScriviLog(PathLog, strLog);
                            return false;
                        }

                    #endregion

                    #region Chiuso Lotto

                            
                        // The first close attempt. ValidaChiusuraLotto fills elencoDocNonFirmati
                        // only when the CreazioneXmlSolrilinInChiusuraLotti parameter is on, and
                        // in that case unsigned documents make the close fail.
                        List<Utility.Documento> elencoDocNonFirmati = new List<Documento>();
                        string sPathLog = "";

                        if(!lottoTestata.ChiudiLotto(out elencoDocNonFirmati, ref sPathLog, out error))
                        {
                            // Documents are signed here only when the list is not empty and the
                            // workstation has the FLUSSI module. Without the module the code goes
                            // straight to the second close attempt, which meets the same unsigned
                            // documents.
                            if (elencoDocNonFirmati.Count > 0)
                            {
                                ClsSecurity _security = new ClsSecurity(null);
                                if (_security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FLUSSI))
                                {
                                    if(!FirmaFileLotto(elencoDocNonFirmati, idCertificatoFirma, objDigitalSign, ref error))
                                    {
                                        strLog = "Non è stato possibile firmare i documenti nel lotto. Err: " + error + Environment.NewLine;
                                        Log = Log + strLog;
                                        ClsDebug.ScriviLog(PathLog, strLog);
                                        return false;
                                    }
                                }
                            }

                            // ChiudiLotto writes "C" only after validation passes, so after a
                            // failed first attempt the state is still not "C" and the close is
                            // tried once more. A second failure ends the method.
                            if (lottoTestata.Stato != "C")
                            {
                                if(!lottoTestata.ChiudiLotto(out elencoDocNonFirmati, ref sPathLog, out error))
                                {
                                    
                                    strLog = "Non è stato possibile chiudere il lotto. Err: " + error + Environment.NewLine;
                                    Log = Log + strLog;
                                    ClsDebug.ScriviLog(PathLog, strLog);
                                    return false;
                                }
                            }
                        }

                    #endregion

                    #region Firma Lotto

                        string pathFileImpronte = "";
                        string pathLottoFirmatoFirma = "";

                        // On failure the partly built "Lotto_" folder is deleted. The BACK_ copy,
                        // if one was made, stays on disk under its backup name.
                        if(!lottoTestata.PreparaFirmaLotto(out pathFileImpronte, out pathLottoFirmatoFirma, out error))
                        {
                            if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathLottoFirmato, true))
                            {
                                GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                            }

                            strLog = "Non è stato possibile firmare il lotto. Err: " + error + Environment.NewLine;
                            Log = Log + strLog;
                            ClsDebug.ScriviLog(PathLog, strLog);
                            return false;
                            
                        }
                        else
                        {
                            // The lot file is signed with both trailing flags set to true, while
                            // FirmaFileLotto signs single documents with both set to false.
                            bool bGenerazioneHashCadesT = true;

                            // The output sits next to the input with ".p7m" appended, for example
                            // FileImpronte.xml becomes FileImpronte.xml.p7m inside the lot folder.
                            if (!objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, pathFileImpronte, pathFileImpronte + ".p7m", bGenerazioneHashCadesT, true))
                            {
                                strLog = "Non è stato possibile firmare il lotto. Err: " + error + Environment.NewLine;
                                Log = Log + strLog;
                                ClsDebug.ScriviLog(PathLog, strLog);
                                stopElaborazione = true;
                                return false;
                            }
                            else
                            {
                                // Marks the lot signed, stamps DataFirma with the current time and
                                // sets RespintoDaSolrilin before saving through Update, which runs
                                // Valida again.
                                lottoTestata.Stato = "F";
                                lottoTestata.DataFirma = System.DateTime.Now;
                                lottoTestata.RespintoDaSolrilin = true;
                                lottoTestata.Update();

                                // The backup is removed only on this success path, so after any
                                // earlier failure the BACK_ folder remains on disk.
                                if(GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathBackUpLottoFirmato, true))
                                {
                                    GestoreFiles.ClsGestoreFiles.DeletePath(pathBackUpLottoFirmato, true);
                                }
                            }

                            return true;
                        }

                    #endregion

                    
                }
            }
            catch (Exception ex)
            {
                // The exception path appends to Log only. Nothing is written to the PathLog file
                // here and stopElaborazione keeps its current value.
                Log = Log + Environment.NewLine + "ERRORE in fase di elaborazione di allineamento dei lotti. Err: " + ex.ToString();
                return false;
            }
        }
   
        /// <summary>
        /// Signs each listed document in turn and stops at the first one that fails. Documents
        /// already signed in that run stay signed. For each one it loads the document, requires
        /// write permission, downloads the file, signs it to a .p7m copy and deletes the unsigned
        /// download. It then stores the signed file found next to the download and deletes that
        /// local copy.
        /// </summary>
        public static Boolean FirmaFileLotto(List<Utility.Documento> elencoDocNonFirmati, int idCertificatoFirma, ClsDigitalSign objDigitalSign, ref string Errore)
        {
            foreach (Utility.Documento objDocLetta in elencoDocNonFirmati)
            {
                // The final false argument is passed the same way wherever this class loads
                // documents by category and id.
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(objDocLetta.idCategoria, objDocLetta.idDocumento, false);

                if (objDoc == null)
                {
                    Errore = " Documento non trovato: Categoria: '" + objDocLetta.idCategoria + "' Documento: '" + objDocLetta.idDocumento + "'";
                    return false;
                }

                // A document without write permission stops the whole run rather than being
                // skipped.
                if (objDoc.PermessoDoc != ClsStrutture.enumPermessi.Scrittura)
                {
                    Errore = " Documento senza permesso di scrittura: Categoria: '" + objDocLetta.idCategoria + "' Documento: '" + objDocLetta.idDocumento + "'";
                    return false;
                }

                // The download fills PathCompletoFileDowload, which every later step uses as the
                // base path for the input and output files.
                objDoc.DowloadFile();

                string strInFile = objDoc.PathCompletoFileDowload;
                string strOutFile = objDoc.PathCompletoFileDowload + ".p7m";

                if (!objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, strInFile, strOutFile, false, false))
                {
                    Errore = " Non è stato possibile firmare il documento con categoria: '" + objDocLetta.idCategoria + "' Documento: '" + objDocLetta.idDocumento + "'";
                    return false;
                }

                string _NomefileFirmato = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(objDoc.PathCompletoFileDowload) + ".p7m";

                // The unsigned download is deleted and IsFirmato is set before the signed output
                // is looked up.
                GestoreFiles.ClsGestoreFiles.CancellaFile(objDoc.PathCompletoFileDowload, true);
                objDoc.IsFirmato = true;
                string _NomefileFirmatoInUscita = objDoc.PathCompletoFileDowload + ".p7m";


                // The signed output is searched under three names in order: ".p7m", then
                // ".p7m.tsd", then ".p7m.p7x". If none exists the name becomes "", nothing is
                // stored, and the document still counts as processed.
                if (!ClsGestoreFiles.EsistenzaFile(_NomefileFirmatoInUscita, true))
                {
                    _NomefileFirmatoInUscita = objDoc.PathCompletoFileDowload + ".p7m.tsd";
                    if (!ClsGestoreFiles.EsistenzaFile(_NomefileFirmatoInUscita, true))
                    {
                        _NomefileFirmatoInUscita = objDoc.PathCompletoFileDowload + ".p7m.p7x";
                        if (!ClsGestoreFiles.EsistenzaFile(_NomefileFirmatoInUscita, true))
                            _NomefileFirmatoInUscita = "";
                    }
                }
                // AggiornaFirmato receives the first signed file that exists, and the local copy
                // is then deleted because it has been handed to the document.
                if (_NomefileFirmatoInUscita != String.Empty)
                {
                    objDoc.AggiornaFirmato(_NomefileFirmatoInUscita, true);
                }
                if (_NomefileFirmatoInUscita != String.Empty)
                {
                    GestoreFiles.ClsGestoreFiles.CancellaFile(_NomefileFirmatoInUscita, true);
                }

            }

            return true;

        }
        

        /// <summary>
        /// Reopens a closed or signed lot. It checks ValidaAperturaLotto, then resets Stato to "A",
        /// clears DataChiusura and DataFirma, puts both progressive ranges back to their Init
        /// values and empties NomeXmlPerInvioASolrilin before saving. The fields change in memory
        /// before Update runs.
        /// </summary>
        public bool ApriLotto(out string errore)
        {
            errore = string.Empty;
            try
            {
                if (!ValidaAperturaLotto(out errore))
                {
                    return false;
                }

                Stato = "A";
                DataChiusura = null;
                DataFirma = null;
                InizioProgressivo = 0;
                FineProgressivo = 0;
                InizioProgressivoData = Convert.ToDateTime("01/01/1900");
                FineProgressivoData = Convert.ToDateTime("01/01/1900");
                NomeXmlPerInvioASolrilin = "";
                

                Update();
                return true;
            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Rules for reopening. The lot must not already be "A" and the user must pass
        /// IsUtenteAbilitatoLotti. No other lot may be returned for the same document type and
        /// grouping class, and PDA_Stato must not equal StatoPacchettoVersato.PacchettoArchiviato.
        /// A null TipoDocumento throws on .Value and the message ends up in errore.
        /// </summary>
        private bool ValidaAperturaLotto(out string errore)
        {
            errore = string.Empty;
            try
            {
                if(this.Stato == "A")
                {
                    errore = "Un lotto deve essere chiuso o firmato per poter essere riaperto.";
                    return false;
                }

                if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out errore))
                {
                    return false;
                }

                // Any non-null result from GetByTipoDocumentoClasseRagg blocks the reopen, because
                // two open lots of the same type and class are not allowed.
                if (ClsASLottiTestata.GetByTipoDocumentoClasseRagg(TipoDocumento.Value, ClasseRaggruppamento) != null)
                {
                    errore = "Esiste già un lotto aperto con la stessa tipologia documento  e stessa classe di raggruppamento. Non è possibile riaprire il lotto";
                    return false;
                }

                if(this.PDA_Stato == StatoPacchettoVersato.PacchettoArchiviato.ToString())
                {
                    errore = "Non è possibile ri-aprire un lotto archiviato.";
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }
        }
        
        /// <summary>
        /// Builds the signing folder in three steps that must run in this order. ValidaFirmaLotto
        /// creates the folder. GeneraXmlFileImpronteCopiaFile copies the files and writes
        /// FileImpronte.xml, returning the file names and invoice notifications. GeneraFileIndice
        /// needs those names to write the index. pathFileImpronte is the file the caller signs
        /// next.
        /// </summary>
        public bool PreparaFirmaLotto(out string pathFileImpronte, out string pathLottoFirmato, out string errore)
        {
            pathLottoFirmato = string.Empty;
            pathFileImpronte = string.Empty;
            errore = string.Empty;
            
            try
            {
                string cartellaVersioneFirmataFile = string.Empty;
                // The lot body rows are loaded once and shared by all three steps, so they all see
                // the same set of documents.
                ClsASLottiCorpo_Collection collCategorieDocumenti = ClsASLottiCorpo.GetByLotto(this.Codice.Value);

                if (!ValidaFirmaLotto(collCategorieDocumenti, out pathLottoFirmato, out cartellaVersioneFirmataFile, out errore))
                {
                    return false;
                }

                List<Utility.Documento> elencoDocCopiati = new List<Utility.Documento>();
                List<FattureElettronicheNotifiche> fattureElettronicheNotifiche = new List<FattureElettronicheNotifiche>();


                if (!GeneraXmlFileImpronteCopiaFile(collCategorieDocumenti, pathLottoFirmato, cartellaVersioneFirmataFile, out pathFileImpronte, out elencoDocCopiati, out fattureElettronicheNotifiche, out errore))
                {
                    // GeneraXmlFileImpronteCopiaFile sets pathFileImpronte before anything can
                    // fail, so this test passes and the half-built folder is deleted whenever that
                    // step fails.
                    if (pathFileImpronte != string.Empty)
                    {
                        GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    }
                    return false;
                }
             
                // GeneraFileIndice reads DataChiusura.Value, which ChiudiLotto set when the lot
                // was closed. ValidaFirmaLotto has already required Stato "C" at this point.
                if (!GeneraFileIndice(collCategorieDocumenti, pathLottoFirmato, this._CodDescrittivo.ToString(), elencoDocCopiati, fattureElettronicheNotifiche,  out errore))
                {
                    if (pathFileImpronte != string.Empty)
                    {
                        GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    }
                    return false;
                }
                

                // The stylesheet is copied from the application's XML folder into the lot folder
                // after both XML files have been written.
                GestoreFiles.ClsGestoreFiles.CopiaFile(ClsFramework.PATH_APPLICAZIONE + "XML\\FileIndice2.xslt", pathLottoFirmato + "\\FileIndice2.xslt", TipoImpersonator.BranotorImpCopyOut);

                return true;
            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }
        }


        /// <summary>
        /// Marks the lot signed in the database without building or signing any files. Unlike
        /// AllineamentoLotto, it leaves RespintoDaSolrilin unchanged.
        /// </summary>
        public bool SettaLottoFirmato()
        {
            string NomeFunzione = "SettaLottoFirmato";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                this.Stato = "F";
                this.DataFirma = System.DateTime.Now;
                this.Update();
                return true;

            }
            catch(Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return false;
            }

        }

        /// <summary>
        /// Writes CodiceLotto + "_FileIndice.xml" into the lot folder by serializing a TipoDoc
        /// tree. That tree holds the lot dates and progressive range, the company identity and the
        /// type description. For each category it also holds one entry that lists the column names,
        /// followed by one numbered entry per document with its field values, file names and any
        /// invoice notifications.
        /// </summary>
        private bool GeneraFileIndice(ClsASLottiCorpo_Collection collCategorieDocumenti, string pathLottoFirmato , string CodiceLotto, List<Utility.Documento> elencoDocCopiati, List<FattureElettronicheNotifiche> fattureElettronicheNotifiche, out string errore)
        {
            errore = string.Empty;
            try
            {
                TipoDoc tipoDocXml = new TipoDoc();
                tipoDocXml.CodiceLotto = CodDescrittivo;

                if (this.DataCreazione.HasValue)
                    tipoDocXml.DataCreazioneLotto = this.DataCreazione.Value.ToShortDateString();
                else
                    tipoDocXml.DataCreazioneLotto = "";

                // DataChiusura.Value throws when the lot has no closing date; the exception ends
                // in the catch block and the index is not written.
                tipoDocXml.DataChiusuraLotto = this.DataChiusura.Value.ToShortDateString();
                tipoDocXml.DataFirmaLotto = DateTime.Now.ToShortDateString();
                tipoDocXml.NoteLotto = this.Note;
                // " " is the placeholder when neither progressive is known. The numeric value wins
                // when both exist. After Init or ApriLotto, InizioProgressivo is 0 and therefore
                // HasValue is true, so "0" is written and the date branch runs only when the
                // numeric value was loaded as null.
                tipoDocXml.DaProgressivoLotto = " ";

                if (this.InizioProgressivo.HasValue)
                    tipoDocXml.DaProgressivoLotto = this.InizioProgressivo.Value.ToString();
                else if (this.InizioProgressivoData.HasValue)
                    tipoDocXml.DaProgressivoLotto = this.InizioProgressivoData.Value.ToShortDateString();

                tipoDocXml.AProgressivoLotto = " ";

                if (this.FineProgressivo.HasValue)
                    tipoDocXml.AProgressivoLotto = this.FineProgressivo.Value.ToString();
                else if (this.FineProgressivoData.HasValue)
                    tipoDocXml.AProgressivoLotto = this.FineProgressivoData.Value.ToShortDateString();

                // The type lookup assumes the lot has a type; a null record would throw on the
                // next line and end in the catch block.
                TestaTipoDocumento tip = TestaTipoDocumento.GetByPk(TipoDocumento);
                tipoDocXml.Descrizione = tip.Descrizione;

                CorpoTipoDocumento_Collection corpo_coll = CorpoTipoDocumento.GetByCodTipoDocumento(tip.Codice);

                // -1 means the type has no numeric progressive field. Otherwise it holds the
                // CodCampo of the first field flagged ProgressivoNumerico, which is used below to
                // order documents.
                int Codfield = -1;
                if (corpo_coll != null)
                {
                    List<CorpoTipoDocumento> tds = corpo_coll.FindAll(x => x.ProgressivoNumerico);
                    if (tds != null && tds.Count > 0)
                    {
                        if (tds[0].CodCampo.HasValue)
                            Codfield = tds[0].CodCampo.Value;
                    }
                }

                // Company identity is filled in two passes. The ClsFE_Parametri cedente values
                // come first and are then overwritten by the ClsASImprontaInfAnagrafiDitte record
                // when that exists, with values trimmed.
                ClsFE_Parametri feParam = ClsFE_Parametri.GetByPk(CodiceAnagraficaDittaImprontaInf);

                if (feParam != null)
                {
                    tipoDocXml.PartitaIva = feParam.Cedente_IdCodice;
                    tipoDocXml.CodiceFiscale = feParam.Cedente_CodiceFiscale;
                    tipoDocXml.RagioneSociale = feParam.Cedente_Denominazione;
                }

                if (this.TipoDocumento.HasValue)
                {
                    TestaTipoDocumento td = TestaTipoDocumento.GetByPk(this.TipoDocumento.Value);

                    if(td != null)
                        tipoDocXml.TipoDocumento = td.Descrizione;
                }


                ClsASImprontaInfAnagrafiDitte objImpronta = ClsASImprontaInfAnagrafiDitte.GetByPk(this.CodiceAnagraficaDittaImprontaInf);

                if (objImpronta != null)
                {
                    tipoDocXml.CodiceFiscale = objImpronta.TitContab_CodFiscale.Trim();
                    tipoDocXml.PartitaIva = objImpronta.TitContab_PartitaIva.Trim();

                    // For subject type "F", only the surname becomes RagioneSociale; any other
                    // type uses the Denominazione.
                    if (objImpronta.TitContab_TipoSoggetto.ToUpper() == "F")
                    {
                        tipoDocXml.RagioneSociale = objImpronta.TitContab_Cognome.Trim();
                    }
                    else
                    {
                        tipoDocXml.RagioneSociale = objImpronta.TitContab_Denominazione.Trim();
                    }
                }

                List<TipoDocDocumento> tipoDocDocXml = new List<TipoDocDocumento>();
                // Distinct keeps the order in which categories first appear in the body rows, so
                // the index lists categories in that order.
                List<int> categorie = collCategorieDocumenti.Select(x => Convert.ToInt32(x.CodCategoria.Value)).AsEnumerable().Distinct().ToList();

                for (int k = 0; k < categorie.Count; k++)
                {
                    int numDocXCategoria = 0;
                    List<ClsASLottiCorpo> caategoriaDaOrdinare = collCategorieDocumenti.FindAll(y => y.CodCategoria.Value == categorie[k]);
                    // Maps field number to field name for this category and type. The same
                    // dictionary provides the column names and, by key, the value lookup for each
                    // document.
                    Dictionary<int, string> elencoCampi = CorpoTipoDocumento.getElencoCampiAssociatiByCategoriaByDocumento(categorie[k], tip.Codice);
                    List<TipoDocDocumentoAttributo> liattri = new List<TipoDocDocumentoAttributo>();

                    foreach (KeyValuePair<int, string> item in elencoCampi)
                    {
                        // In this column-list entry each attribute carries the field name as both
                        // Nome and Valore.
                        TipoDocDocumentoAttributo itemAtr = new TipoDocDocumentoAttributo();
                        itemAtr.Nome = item.Value;
                        itemAtr.Valore = item.Value;

                        liattri.Add(itemAtr);
                    }

                    // Two fixed columns for the signed and original file names are always added. A
                    // notifications column is added only when at least one document of this
                    // category has invoice notifications.
                    TipoDocDocumentoAttributo attrFirmato = new TipoDocDocumentoAttributo();
                    attrFirmato.Nome = "Nome File Firmato";
                    attrFirmato.Valore = "Nome File Firmato";
                    liattri.Add(attrFirmato);
                    TipoDocDocumentoAttributo attrOriginale = new TipoDocDocumentoAttributo();
                    attrOriginale.Nome = "Nome file";
                    attrOriginale.Valore = "Nome file";
                    liattri.Add(attrOriginale);

                    if(fattureElettronicheNotifiche.Exists(x => x.idCategoria == categorie[k]))
                    {
                        TipoDocDocumentoAttributo attrNotifiche = new TipoDocDocumentoAttributo();
                        attrNotifiche.Nome = "NotificheFE_SDI";
                        attrNotifiche.Valore = "NotificheFE_SDI";
                        liattri.Add(attrNotifiche);
                    }

                    // The column-list entry is added before the documents and has no Numero.
                    TipoDocDocumento tipoDocDoc = new TipoDocDocumento();
                    tipoDocDoc.Attributo = liattri.ToArray();
                    tipoDocDocXml.Add(tipoDocDoc);
                    // On a lot body row, CodCampo holds the document id within its category, as
                    // the GetDocumentoById calls here and elsewhere show.
                    List<int> collCampi = caategoriaDaOrdinare.Select(x => x.CodCampo.Value).ToList();
                    // Documents are reordered only when the type has a numeric progressive field
                    // and this category maps it to a category field; otherwise the body-row order
                    // is kept.
                    if (Codfield > 0)
                    {
                        ClsASCampiCategorie_Collection campicat = ClsASCampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(categorie[k], Codfield);
                        if (campicat != null && campicat.Count > 0)
                        {
                            if (campicat[0].CodCampoCategoria.HasValue)
                            {
                                int campoOrdinamento = campicat[0].CodCampoCategoria.Value;
                                collCampi = ClsDocumento.GetListSort(collCampi, categorie[k], campoOrdinamento);

                            }
                        }
                    }

                    // Numero restarts from 1 in every category, so with two categories of three
                    // documents each the numbers run 1, 2, 3 twice.
                    foreach (int item in collCampi)
                    {
                        TipoDocDocumento docum = new TipoDocDocumento();

                        ClsDocumento doc = ClsDocumento.GetDocumentoById(categorie[k], item, false);
                        // File names come from the list built while copying, matched by category
                        // and document id. A document without a match is written without file
                        // names.
                        Utility.Documento docNomi = elencoDocCopiati.Find(x => x.idCategoria == categorie[k] && x.idDocumento == item);

                        
                        if (docNomi != null)
                        {
                            docum.NomeFile = docNomi.nomeFile;
                            docum.NomeFileFirmato = docNomi.nomeFileFirmato;

                        }

                        numDocXCategoria++;
                        docum.Numero = numDocXCategoria;
                        List<TipoDocDocumentoAttributo> liAttributi = new List<TipoDocDocumentoAttributo>();

                        foreach (var itemCampo in elencoCampi)
                        {
                            TipoDocDocumentoAttributo att = new TipoDocDocumentoAttributo();
                            att.Nome = itemCampo.Value;

                            // A field with no stored value still gets an attribute, with only the
                            // name set.
                            ValoriCorpoDocumento va = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == itemCampo.Key);

                            if (va != null)
                            {
                                att.Valore = va.Valore;
                            }

                            liAttributi.Add(att);
                        }


                        docum.Attributo = liAttributi.ToArray();

                        //********  elementi FE *****************

                        FattureElettronicheNotifiche fattureElettronicheNotifica = fattureElettronicheNotifiche.Find(x => x.idCategoria == doc.IdCategoria.Value && x.idDocumento == doc.IdDocumento.Value);

                        // Notifications are attached only to documents for which
                        // GeneraXmlFileImpronteCopiaFile collected at least one; their values are
                        // copied field by field into Notifica entries.
                        if (fattureElettronicheNotifica != null)
                        {
                            List<Notifica> listaNotifiche = new List<Notifica>();

                            foreach (FattureElettronicheNotificheDettaglio notifica in fattureElettronicheNotifica.Notifiche)
                            {
                                Notifica notificheXml = new Notifica();

                                notificheXml.IdentificativoNotifica = notifica.IdentificativoNotifica;
                                notificheXml.MessaggeId = notifica.MessaggioId;
                                notificheXml.NomeFileNotifica = notifica.NomeFile;
                                notificheXml.TipoNotifica = notifica.TipoNotifica;
                                notificheXml.DataNotifica = notifica.DataArrivo;

                                listaNotifiche.Add(notificheXml);

                            }

                            docum.Notifiche = listaNotifiche.ToArray();
                        }

                        tipoDocDocXml.Add(docum);

                    }


                }

                tipoDocXml.Documento = tipoDocDocXml.ToArray();

                System.Xml.Serialization.XmlSerializer serializer;

                serializer = new System.Xml.Serialization.XmlSerializer(typeof(TipoDoc));

                // The file name uses the CodiceLotto argument, which PreparaFirmaLotto supplies
                // from CodDescrittivo, not from the numeric Codice.
                GestoreFiles.ClsGestoreFiles.SerializileStreamWriteWithAddProcessessing(pathLottoFirmato + "\\" + CodiceLotto + "_FileIndice.xml", tipoDocXml, serializer,true);
                return true;

            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// For every document in the lot it picks the name to use (FE invoices take the
        /// NomeFileOriginale field), copies the file into the lot folder through CopiaFilePerFirma,
        /// and records the copied names, the hex fingerprint and the metadata. For FE invoices with
        /// a console record it also renders HTML, unless archiving is "M", and saves each
        /// notification XML under a Notifiche subfolder with its own fingerprint. Everything is
        /// then serialized to FileImpronte.xml.
        /// </summary>
        private bool GeneraXmlFileImpronteCopiaFile(ClsASLottiCorpo_Collection collCategorieDocumenti, string pathLottoFirmato, string cartellaVersioneFirmataFile, out string pathFileImpronte, out List<Utility.Documento> elencoDocCopiati, out List<FattureElettronicheNotifiche> _fattureElettronicheNotifiche, out string errore)
        {
            errore = string.Empty;
            bool returnFunzione;
            // Set before the try block so that the caller's cleanup test in PreparaFirmaLotto sees
            // a non-empty path on every failure.
            pathFileImpronte = pathLottoFirmato + "\\FileImpronte.xml";
            elencoDocCopiati = new List<Utility.Documento>();

            _fattureElettronicheNotifiche = new List<FattureElettronicheNotifiche>();
            
            try
            {
                // Categories in order of first appearance, the same order GeneraFileIndice uses,
                // so both files list categories alike.
                List<int> categorie = collCategorieDocumenti.Select(x => Convert.ToInt32(x.CodCategoria.Value)).AsEnumerable().Distinct().ToList();

                List<Lista_DocumentiCategoria> listaDocCategoria = new List<Lista_DocumentiCategoria>();
                Lista_Documenti listaDocumenti = new Lista_Documenti();

                for (int k = 0; k < categorie.Count; k++)
                {
                    List<ClsASLottiCorpo> caategoriaDaOrdinare = collCategorieDocumenti.FindAll(y => y.CodCategoria.Value == categorie[k]);
                    Lista_DocumentiCategoria documentoCategoria = new Lista_DocumentiCategoria();
                    documentoCategoria.NomeCategoria = ClsCategoria.TrovaNomeCategoria(categorie[k]);

                    List<Lista_DocumentiCategoriaDocumento> lstDocumenti = new List<Lista_DocumentiCategoriaDocumento>();

                    foreach (ClsASLottiCorpo docu in caategoriaDaOrdinare)
                    {
                        ClsDocumento doc = ClsDocumento.GetDocumentoById(docu.CodCategoria.Value, docu.CodCampo.Value, false);


                        string impronta;
                        string nomeInControllo;
                        string nomeSostituito;
                        // The default name is the file name of the stored path. For FE invoices it
                        // is replaced by the NomeFileOriginale field when the document has one.
                        string nomeOriginale = System.IO.Path.GetFileName(doc.PathCompletoFile);
                        ClsFE_Consolle feConsolle = new ClsFE_Consolle();
                        feConsolle = feConsolle.GetByPkDocumento(doc.IdCategoria, doc.IdDocumento);
                        // Passed to CopiaFilePerFirma. It stays true except for an FE invoice
                        // whose console record has an id and a TipoArchiviazione equal to "M",
                        // compared after trimming and ignoring case.
                        bool chkconservazione = true;

                        if (doc.IsFE)
                        {
                                ValoriCorpoDocumento nomeFileOriginale = doc.ValoriCorpo.Find(
                                    delegate(ValoriCorpoDocumento c)
                                    {
                                        return c.CorpoCat.Nome.Equals("NomeFileOriginale");
                                    });

                                if (nomeFileOriginale != null)
                                {
                                    nomeOriginale = nomeFileOriginale.Valore;
                                }

                            if (feConsolle != null)
                            {
                                if (feConsolle.ID_Record.HasValue)
                                    if (feConsolle.TipoArchiviazione != null)
                                        if (feConsolle.TipoArchiviazione.Trim().ToLower() == ("M").ToLower())
                                            chkconservazione = false;
                            }
                        }

                        // Returns the impronta used in the FE file name below, the name under
                        // check recorded in the lists, and the replacement name. On failure it
                        // returns false, and errore keeps whatever CopiaFilePerFirma put in it.
                        if (!doc.CopiaFilePerFirma(pathLottoFirmato, nomeOriginale, chkconservazione, out impronta, out nomeInControllo, out nomeSostituito, out errore))
                        {
                            return false;
                        }

                        // Recorded right after the copy, so GeneraFileIndice can look up file
                        // names by category and document id.
                        elencoDocCopiati.Add(new Utility.Documento(doc.IdCategoria.Value, doc.IdDocumento.Value, nomeSostituito, nomeInControllo));

                        // A non-empty errore is the failure signal here, whatever object came
                        // back.
                        object item = doc.TrovaImprontaFile(out errore);
                        if (errore != string.Empty)
                        {
                            return false;
                        }
                        // BitConverter separates bytes with dashes, and removing them leaves
                        // uppercase hex, for example bytes 0A FF become "0A-FF" and then "0AFF".
                        string heximpronta = BitConverter.ToString((byte[])item).Replace("-", "").Replace(" ", "");

                        Lista_DocumentiCategoriaDocumento documentoINlista = new Lista_DocumentiCategoriaDocumento();
                        documentoINlista.Impronta_SHA256 = heximpronta;
                        documentoINlista.NomeFile = nomeInControllo;

                        // The same metadata list is later copied into each notification of this
                        // document, after the NomeFileFE entry.
                        List<Lista_DocumentiCategoriaDocumentoMetadato> metadati = GetMetadati(TipoDocumento, doc);
                        documentoINlista.Metadati = metadati.ToArray();

                        lstDocumenti.Add(documentoINlista);

                        //***** *FE ********
                        if (doc.IsFE)
                        {

                            // The invoice is downloaded again so the rendering step has a local
                            // file; the download is deleted once rendering is done.
                            doc.DowloadFile();
                            string pathFileFeFirmato = doc.PathCompletoFileDowload;

                            string nomeFileFattura = doc.getNomeFile();
                            // The impronta is inserted before the extension, for example
                            // "fattura.xml" with impronta "123" becomes "fattura123.xml".
                            nomeFileFattura = Path.GetFileNameWithoutExtension(nomeFileFattura) + impronta + Path.GetExtension(nomeFileFattura);


                            string original = "";
                            string pathOriginale = pathLottoFirmato;
                            if (feConsolle != null)
                            {
                                if (feConsolle.ID_Record.HasValue)
                                {
                                    // HTML rendering is skipped only when TipoArchiviazione is
                                    // exactly "M" in this comparison.
                                    if (feConsolle.TipoArchiviazione != "M")
                                        Cls_FE_GestioneNotifiche.StampaHtml(pathFileFeFirmato, nomeFileFattura, ref pathOriginale, ref original, false, 0, 0);

                                    ClsGestoreFiles.CancellaFile(doc.PathCompletoFileDowload, false);

                                    string pathNotifiche = "";

                                    int rec = (int)feConsolle.ID_Record;
                                    ClsFE_Consolle_Notifiche_Collection collNotifiche = ClsFE_Consolle_Notifiche.GetNotificheSdiByIdRecord(rec);
                                    // The Notifiche subfolder is created only when the record has
                                    // notifications. If it cannot be created, the whole lot folder
                                    // is deleted and the method fails.
                                    if ((collNotifiche != null) && (collNotifiche.Count > 0))
                                    {
                                        if (!ClsGestoreFiles.CreaCartellaSeInesistente(pathLottoFirmato, "Notifiche", true))
                                        {

                                            ClsGestoreFiles.DeletePath(pathLottoFirmato, true);

                                            errore = "ATTENZIONE: Errore nella creazione della cartella delle notifiche in " + pathLottoFirmato;

                                            return false;
                                        }
                                    }

                                    pathNotifiche = Path.Combine(pathLottoFirmato, "Notifiche");


                                    // One FattureElettronicheNotifiche entry is built per invoice
                                    // that has notifications. GeneraFileIndice uses it for the
                                    // notifications column and the per-document Notifica list.
                                    if ((collNotifiche != null) && (collNotifiche.Count > 0))
                                    {
                                        FattureElettronicheNotifiche fe = new FattureElettronicheNotifiche();
                                        fe.idCategoria = doc.IdCategoria.Value;
                                        fe.idDocumento = doc.IdDocumento.Value;
                                        fe.Notifiche = new List<FattureElettronicheNotificheDettaglio>();
                                        foreach (ClsFE_Consolle_Notifiche itemNot in collNotifiche)
                                        {
                                            #region notifica

                                            string nomeFile = "";

                                            List<Lista_DocumentiCategoriaDocumentoMetadato> metNot = new List<Lista_DocumentiCategoriaDocumentoMetadato>();

                                            // Notification metadata order is NomeFileFE, then a
                                            // copy of the invoice metadata, then DataNotifica,
                                            // TipoNotifica, IdentificativoNotifica and MessaggeId.
                                            Lista_DocumentiCategoriaDocumentoMetadato metaNomeNot = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metaNomeNot.Nome = "NomeFileFE";
                                            metaNomeNot.valore = nomeOriginale;
                                            metNot.Add(metaNomeNot);

                                            foreach (Lista_DocumentiCategoriaDocumentoMetadato metaDatoItem in metadati)
                                            {

                                                Lista_DocumentiCategoriaDocumentoMetadato meta = new Lista_DocumentiCategoriaDocumentoMetadato();
                                                meta.Nome = metaDatoItem.Nome;
                                                meta.valore = metaDatoItem.valore;
                                                metNot.Add(meta);
                                            }


                                            
                                            Lista_DocumentiCategoriaDocumentoMetadato metaDataNotifica = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metaDataNotifica.Nome = "DataNotifica";
                                            metaDataNotifica.valore = itemNot.DataArrivoMail.ToString();
                                            metNot.Add(metaDataNotifica);

                                            Lista_DocumentiCategoriaDocumentoMetadato metaTipoNotifica = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metaTipoNotifica.Nome = "TipoNotifica";
                                            // GetTipo turns the TipoSDI code into its text label,
                                            // or "" when the code is null or not known.
                                            metaTipoNotifica.valore = this.GetTipo(itemNot.TipoSDI);
                                            metNot.Add(metaTipoNotifica);

                                            Lista_DocumentiCategoriaDocumentoMetadato metaIdentificativoNotifica = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metaIdentificativoNotifica.Nome = "IdentificativoNotifica";

      
                                            metaIdentificativoNotifica.valore = itemNot.Id_Notifica.ToString();

                                            metNot.Add(metaIdentificativoNotifica);

                                            Lista_DocumentiCategoriaDocumentoMetadato metaMessaggioId = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metaMessaggioId.Nome = "MessaggeId";
                                            metaMessaggioId.valore = "";

                                            // The Contains test ignores case, but
                                            // GetElementsByTagName matches "MessageId" exactly, so
                                            // only that spelling adds text. When several such
                                            // elements exist, their texts are concatenated without
                                            // a separator.
                                            if (itemNot.FileXml.ToUpper().Contains("<MESSAGEID>"))
                                            {
                                                XmlDocument xlmNotifica = new XmlDocument();

                                                xlmNotifica.LoadXml(itemNot.FileXml);

                                                XmlNodeList lista = xlmNotifica.GetElementsByTagName("MessageId");
                                                foreach (XmlNode nodo in lista)
                                                {
                                                    metaMessaggioId.valore = metaMessaggioId.valore + nodo.InnerText;
                                                }

                                            }
                                            metNot.Add(metaMessaggioId);

                                            // The file name is the notification id and the message
                                            // id joined by "_", for example 57 and "9001" give
                                            // "57_9001.xml". An empty message id gives "57_.xml".
                                            nomeFile = itemNot.Id_Notifica + "_" + metaMessaggioId.valore + ".xml";

                                            Lista_DocumentiCategoriaDocumento documentoINNotifica = new Lista_DocumentiCategoriaDocumento();
                                            documentoINNotifica.Metadati = metNot.ToArray();

                                            string pathFileNotif = System.IO.Path.Combine(pathNotifiche, nomeFile);

                                            // The XML is parsed and saved again through
                                            // XmlDocument. The fingerprint below is computed on
                                            // the saved file, so it matches what ends up in the
                                            // folder.
                                            XmlDocument documnotifica = new XmlDocument();
                                            documnotifica.LoadXml(itemNot.FileXml);
                                            documnotifica.Save(pathFileNotif);

                                            // Notifications enter the copied-files list under
                                            // their own category and record ids, with an empty
                                            // second name.
                                            elencoDocCopiati.Add(new Utility.Documento((int)itemNot.CodiceCategoria, (int)itemNot.ChiaveRecordCategoria, nomeFile, ""));

                                            // This overload fingerprints the given path rather
                                            // than the document's own file; a non-empty errore
                                            // again means failure.
                                            object itemNotifica = doc.TrovaImprontaFile(pathFileNotif, out errore);
                                            if (errore != string.Empty)
                                            {
                                                return false;
                                            }

                                            string heximprontaNotifica = BitConverter.ToString((byte[])itemNotifica).Replace("-", "").Replace(" ", "");


                                            documentoINNotifica.Impronta_SHA256 = heximprontaNotifica;
                                            documentoINNotifica.NomeFile = nomeFile;

                                            lstDocumenti.Add(documentoINNotifica);
                                            
                                            // The argument order here is date, type, identifier,
                                            // message id and file name; GeneraFileIndice reads
                                            // these values back by property name.
                                            fe.Notifiche.Add(new FattureElettronicheNotificheDettaglio(metaDataNotifica.valore, metaTipoNotifica.valore,
                                                                                                        metaIdentificativoNotifica.valore,
                                                                                                        metaMessaggioId.valore,
                                                                                                        nomeFile));
                                            #endregion

                                        }
                                        // Added only after all notifications were written, so an
                                        // invoice whose notifications fail partway never appears
                                        // in the returned list.
                                        _fattureElettronicheNotifiche.Add(fe);

                                    }


                                }

                            }

                        }

                        //*** Fine FE ********
                    }

                    documentoCategoria.Documento = lstDocumenti.ToArray();
                    listaDocCategoria.Add(documentoCategoria);


                }

                listaDocumenti.Categoria = listaDocCategoria.ToArray();
                // FileImpronte.xml identifies the lot by its numeric Codice, while the index file
                // is named after CodDescrittivo.
                listaDocumenti.CodiceLotto = this.Codice.Value.ToString();
                listaDocumenti.DescrizioneLotto = this.CodDescrittivo;
                if (this.TipoDocumento.HasValue)
                {
                    TestaTipoDocumento tipdoc = TestaTipoDocumento.GetByPk(this.TipoDocumento.Value);

                    if (tipdoc != null)
                    {
                        listaDocumenti.TipoDocumento = tipdoc.Descrizione;
                    }
                }

                // The short date of the current clock, formatted with the current culture.
                listaDocumenti.DataFirma =  System.DateTime.Now.ToShortDateString();



                System.Xml.Serialization.XmlSerializer serializer;

                serializer = new System.Xml.Serialization.XmlSerializer(typeof(Lista_Documenti));
                // Written to the path fixed at the start of the method, which PreparaFirmaLotto
                // returns to its caller for signing.
                GestoreFiles.ClsGestoreFiles.SerializeStreamWrite(pathFileImpronte, listaDocumenti, serializer, true);

                returnFunzione = true;

            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                returnFunzione = false;
            }

            return returnFunzione;
        }

        /// <summary>
        /// Maps codes 1 to 7 to the fixed labels written in each branch. A null value or any other
        /// number yields "".
        /// </summary>
        private string GetTipo(Nullable<short> idTipo)
        {
            string tipoSDI = "";
            if (idTipo.HasValue)
            {
                if (idTipo == 1)
                {
                    tipoSDI = "scarto dello SDI";
                }
                else
                    if (idTipo == 2)
                    {
                        tipoSDI = "consegnato a PA";
                    }
                    else
                        if (idTipo == 3)
                        {
                            tipoSDI = "mancata consegna a PA";
                        }
                        else
                            if (idTipo == 4)
                            {
                                tipoSDI = "impossibilità di recapito fattura alla PA";
                            }
                            else
                                if (idTipo == 5)
                                {
                                    tipoSDI = "accettazione della PA";
                                }
                                else
                                    if (idTipo == 6)
                                    {
                                        tipoSDI = "rifiuto della PA";
                                    }
                                    else
                                        if (idTipo == 7)
                                        {
                                            tipoSDI = "decorrenza termini entro il quale la PA doveva rispondere";
                                        }
            }

            return tipoSDI;
        }


        /// <summary>
        /// Builds one metadata item per field associated with the document's category and the given
        /// type, named after the field and valued from the document field with the same number. A
        /// field with no stored value gets an item with only the name. A null type gives an empty
        /// list.
        /// </summary>
        private static List<Lista_DocumentiCategoriaDocumentoMetadato> GetMetadati(Nullable<int> TipoDocumento, ClsDocumento doc)
        {
            List<Lista_DocumentiCategoriaDocumentoMetadato> metadati = new List<Lista_DocumentiCategoriaDocumentoMetadato>();

            if (!TipoDocumento.HasValue)
                return metadati;

            TestaTipoDocumento tip = TestaTipoDocumento.GetByPk(TipoDocumento);
            Dictionary<int, string> dictCampi = CorpoTipoDocumento.getElencoCampiAssociatiByCategoriaByDocumento(doc.IdCategoria, tip.Codice);

            CorpoTipoDocumento_Collection coll = CorpoTipoDocumento.GetByCodTipoDocumento(tip.Codice);

            foreach (KeyValuePair<int, string> itemCampo in dictCampi)
            {
                TipoDocDocumentoAttributo att = new TipoDocDocumentoAttributo();
                att.Nome = itemCampo.Value;

                ValoriCorpoDocumento va = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == itemCampo.Key);

                Lista_DocumentiCategoriaDocumentoMetadato meta = new Lista_DocumentiCategoriaDocumentoMetadato();
                meta.Nome = itemCampo.Value;

                if (va != null)
                {
                    meta.valore = va.Valore;
                }

                metadati.Add(meta);
            }
            return metadati;
        }

        /// <summary>
        /// Checks everything signing needs and creates the folder. It requires signing rights,
        /// Stato "C", lot rights, and readable base-folder and indexed-path parameters, and the
        /// target folder must not already exist. It then creates "Lotto_"+CodDescrittivo with a
        /// VersFirmataFiles subfolder, checks every document file, and finally runs
        /// ChekDittaImprontaInformatica. Every failure after the folder exists deletes it again.
        /// </summary>
        private bool ValidaFirmaLotto(ClsASLottiCorpo_Collection collCategorieDocumenti, out string pathLottoFirmato,out string cartellaVersioneFirmataFile, out string errore)
        {
            errore = string.Empty;
            pathLottoFirmato = string.Empty;
            cartellaVersioneFirmataFile = string.Empty;
            string pathBaseFileIndicizzati = "";
            try
            {
                if (!ClsUtenti.IsUtenteAbilitatoFirmaLotti(out errore))
                {
                    // The fixed message is appended to whatever IsUtenteAbilitatoFirmaLotti
                    // already put in errore.
                    errore = errore + "Utente non abilitato alla firma.";
                    return false;
                }

                if (this.Stato != "C")
                {
                    errore = "Il lotto non risulta essere chiuso.";
                    return false;
                }

                if (!IsUtenteAbilitatoLotti(out errore))
                {
                    return false;

                }

                string pathBaseLottiFirmati = ClsRALVENIAParametri.getCartellaBaseLottiFirmati(out errore);
                if (errore != string.Empty)
                {
                    return false;
                }
                
                // Only the error output of this lookup is used: a failing lookup stops signing,
                // even though the path itself is not used further down.
                pathBaseFileIndicizzati = ClsParametri.getPathBaseFileIndicizzati(out errore);
                if (errore != String.Empty)
                {
                    return false;
                }
                string nomeCartellaLottiFirmati = "Lotto_" + this.CodDescrittivo;
                pathLottoFirmato = pathBaseLottiFirmati + "\\" + nomeCartellaLottiFirmati;
                cartellaVersioneFirmataFile = pathLottoFirmato + "\\VersFirmataFiles";

                // An existing folder is refused rather than overwritten; AllineamentoLotto moves
                // such a folder to BACK_ before reaching this point.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathLottoFirmato, true))
                {
                    errore = "ATTENZIONE: la cartella " + pathLottoFirmato + " risulta essere già esistente. E' necessario spostare o rinominare o cancellare tale cartella per poter completare la firma del lotto";
                    return false;
                }
                if (!GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(pathBaseLottiFirmati, nomeCartellaLottiFirmati, true))
                {
                    errore = "ATTENZIONE: Errore nella creazione della cartella " + pathLottoFirmato;
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    return false;
                }

                if (!GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(pathLottoFirmato, "VersFirmataFiles", true))
                {
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    errore = "ATTENZIONE: Errore nella creazione della cartella per versione firmata " + pathLottoFirmato;
                    return false;
                }

                // Every document is checked before deciding, so errore lists each missing file and
                // each unsigned file, one per line, not just the first.
                bool bErr = false;
                
                foreach(ClsASLottiCorpo itemCorpo in collCategorieDocumenti)
                {
                    ClsDocumento itemDoc = ClsDocumento.GetDocumentoById(itemCorpo.CodCategoria.Value, itemCorpo.CodCampo.Value, false);
                    if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(itemDoc.PathCompletoFile, true))
                    {
                        errore = errore + "Record " + itemDoc.IdDocumento + " ha associato un file inesistente. Path: '" + itemDoc.PathCompletoFile + "'" + Environment.NewLine;
                        bErr = true;
                    }


                    if (!itemDoc.IsFirmato)
                    {
                        errore = errore + "Record " + itemDoc.IdDocumento + " File non firmato. Path: '" + itemDoc.PathCompletoFile + "'" + Environment.NewLine;
                        bErr = true;
                    }

                }

                if (bErr)
                {
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    return false;
                }

                // Deletion is enabled, so a company record that fails here also removes the folder
                // built above.
                return ClsASLottiTestata.ChekDittaImprontaInformatica(this.CodiceAnagraficaDittaImprontaInf, pathLottoFirmato, true, ref errore);

            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Checks that the tax-company record exists and has a fiscal code and VAT number that are
        /// not blank after trimming. For subject type "F" it also needs a surname, otherwise a
        /// Denominazione. The first failing rule sets errore and returns false, deleting the lot
        /// folder only when bdeleteLotto is true.
        /// </summary>
        public static Boolean ChekDittaImprontaInformatica( string _CodiceAnagraficaDittaImprontaInf, string pathLottoFirmato, bool bdeleteLotto, ref string errore)
        {
            ClsASImprontaInfAnagrafiDitte objImpronta = ClsASImprontaInfAnagrafiDitte.GetByPk(_CodiceAnagraficaDittaImprontaInf);
            if (objImpronta == null)
            {
                errore = "Attenzione la ditta impronta informatica essere valorizzata.";
                if (bdeleteLotto)
                {
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                }
                return false;
            }


            if (string.IsNullOrEmpty(objImpronta.TitContab_CodFiscale.Trim()))
            {
                errore = "Attenzione la ditta impronta informatica deve avere il campo Codice fiscale correttamente valorizzata.";
                if (bdeleteLotto)
                {
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                }
                return false;
            }

            if (string.IsNullOrEmpty(objImpronta.TitContab_PartitaIva.Trim()))
            {
                errore = "Attenzione la ditta impronta informatica deve avere il campo   -  Partita iva    correttamente valorizzato";
                if (bdeleteLotto)
                {
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                }
                return false;
            }

            if (objImpronta.TitContab_TipoSoggetto.ToUpper() == "F")
            {
                if (string.IsNullOrEmpty(objImpronta.TitContab_Cognome.Trim()))
                {
                    errore = "Attenzione la ditta impronta informatica deve avere il campo  'Cognome' correttamente valorizzato per la tipologia persona fisica.";
                    if (bdeleteLotto)
                    {
                        GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    }
                    return false;
                }
            }
            else
            {
                if (string.IsNullOrEmpty(objImpronta.TitContab_Denominazione.Trim()))
                {
                    errore = "Attenzione la ditta impronta informatica deve avere il campo  'Denominazione' correttamente valorizzato per la tipologia persona giuridica.";
                    if (bdeleteLotto)
                    {
                        GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    }
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Closes with the date-range checks active, since it passes false for bSaltaControlliData.
        /// </summary>
        public bool ChiudiLotto(out List<Utility.Documento> elencoDocNonFirmati, ref string sPathLog, out string errore)
        {
            return ChiudiLotto(out elencoDocNonFirmati, false, ref sPathLog, out errore);
        }

        /// <summary>
        /// Validates and then stores the lot as closed. sPathLog is ref so that the log path chosen
        /// here also reaches ValidaChiusuraLotto and the caller. On success, Stato "C",
        /// DataChiusura and any progressive ranges set during validation are saved in one Update.
        /// </summary>
        public bool ChiudiLotto(out List<Utility.Documento> elencoDocNonFirmati, bool bSaltaControlliData, ref string sPathLog, out string errore)
        {
            elencoDocNonFirmati = new List<Documento>();
            errore = string.Empty;
            // The timestamp is built without zero padding and without seconds, for example month 3
            // appears as "3" rather than "03".
            string adesso = System.DateTime.Now.Year.ToString() + "_" +
                            System.DateTime.Now.Month.ToString() + "_" +
                            System.DateTime.Now.Day.ToString() + "_" +
                            System.DateTime.Now.Hour.ToString() + "_" +
                            System.DateTime.Now.Minute.ToString() + "_" +
                            System.DateTime.Now.Millisecond.ToString();

            // A default log path is built only when the caller passes none. Because it is written
            // back, ValidaChiusuraLotto receives a non-empty path and keeps it.
            if (string.IsNullOrEmpty(sPathLog))
            {
                sPathLog = GestoreFiles.ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) + GestoreFiles.ClsGestoreFiles.QualifyPath("Log") + "FirmaFileLog.txt";
                sPathLog = sPathLog + "LogChiusuraLotti_" + adesso + ".log";
            }

            ClsDebug.ScriviLog(sPathLog, "Inizio Elaborazione Chiusura Lotto: '" + this.CodDescrittivo + "' con codice lotto: '" + this.Codice + "'");
            ClsDebug.ScriviLog(sPathLog, "Inizio Elaborazione Chiusura Lotto Data: " + adesso);

            try
            {
                // soloVerifica is false here, so validation also requires the lot to be in state
                // "A".
                if (!ValidaChiusuraLotto(out elencoDocNonFirmati, bSaltaControlliData, false, ref sPathLog, out errore))
                {
                    return false;
                }

                // State and closing date change only after every check has passed, so a failed
                // close leaves Stato as it was.
                this.Stato = "C";
                this.DataChiusura = System.DateTime.Now;

                this.Update();

                ClsDebug.ScriviLog(sPathLog, "Fine Elaborazione Lotto Chiuso ");

                return true;
            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }

        }

        /// <summary>
        /// Raised during ValidaChiusuraLotto with a short progress message at each stage, so a
        /// screen can show how far the checks have got.
        /// </summary>
        public event EventHandler ElaborazioneLotto;

        /// <summary>
        /// The first two EventArgsElaborazione arguments carry a count and a position, for example
        /// the number of categories and the index of the current one.
        /// </summary>
        protected virtual void OnElaborazioneLotto(EventArgsElaborazione e)
        {
            if (ElaborazioneLotto != null)
                ElaborazioneLotto(this, e);
        }

        /// <summary>
        /// Runs the closing checks in stages and stops at the first stage that fails. The stages
        /// are lot state and rights, document-type setup, each category with its documents, the
        /// progressive ranges against neighbouring lots, and finally unsigned documents. Within one
        /// category the errors are gathered and reported together. With soloVerifica true, a lot
        /// not in state "A" can still be checked. Side effects are the progressive ranges set on
        /// this instance and the list of unsigned documents.
        /// </summary>
        public bool ValidaChiusuraLotto(out List<Utility.Documento> elencoDocNonFirmati, bool bSaltaControlliData, bool soloVerifica, ref string sPathLog, out string errore)
        {
            elencoDocNonFirmati = new List<Documento>();
            errore = string.Empty;


            try
            {
                OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Valida chiusura lotto"));

                ClsSecurity _security = new ClsSecurity(null);
                // Whether the workstation has the FLUSSI module; the value is passed to every
                // extension and content check below.
                Boolean atch = _security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FLUSSI);

                if (sPathLog == "")
                {
                    string adesso = System.DateTime.Now.Year.ToString() + "_" +
                                System.DateTime.Now.Month.ToString() + "_" +
                                System.DateTime.Now.Day.ToString() + "_" +
                                System.DateTime.Now.Hour.ToString() + "_" +
                                System.DateTime.Now.Minute.ToString() + "_" +
                                System.DateTime.Now.Millisecond.ToString();

                    sPathLog = GestoreFiles.ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) + GestoreFiles.ClsGestoreFiles.QualifyPath("Log") ?? "";
                    sPathLog = sPathLog + "LogChiusuraLotti_" + adesso + ".log";
                }
                ClsDebug.ScriviLog(sPathLog, "Inizio validazione lotto");

                // Read once and used for the unsigned-document rules at the start and at the end
                // of the checks.
                ClsRALVENIAParametri parametri = ClsRALVENIAParametri.GetRecordParametri();

                if (this.Stato != "A" && soloVerifica == false)
                {
                    errore = "Il lotto risulta essere già chiuso.";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa");

                    return false;
                }

                if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out errore))
                {
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa");

                    return false;
                }

                if (!this.TipoDocumento.HasValue)
                {
                    errore = "Selezionare un tipo documento per il lotto.";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa");

                    return false;
                }

                TestaTipoDocumento tipoDoc = TestaTipoDocumento.GetByPk(this.TipoDocumento.Value);

                // A type that checks progressives needs a grouping class, because that class, with
                // the type and break values, selects the neighbouring lots used in the progressive
                // checks.
                if (tipoDoc.AmmetteControlloProgressivi)
                {
                    if (this.ClasseRaggruppamento.Trim() == String.Empty)
                    {
                        errore = "La tipologia documento scelta per il lotto in esame ammette controllo progressivi; tuttavia non è stata scelta una classe di raggruppamento per tale lotto.";
                        ClsDebug.ScriviLog(sPathLog, errore);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa");

                        return false;
                    }
                }

                CorpoTipoDocumento_Collection collTipoDocCorpo = CorpoTipoDocumento.GetByCodTipoDocumento(Convert.ToInt32(this.TipoDocumento));

                // The type must define both an end-of-validity and a start-of-validity field;
                // missing either one gives the same message.
                List<CorpoTipoDocumento> dataValidita = collTipoDocCorpo.FindAll(x => x.DataFineValiditaDocumenti);

                if (dataValidita.Count == 0)
                {
                    errore = " La tipologia documento scelta per il lotto in esame non ha associati campi di inizio/fine validità documenti";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa");
                    return false;
                }

                dataValidita = collTipoDocCorpo.FindAll(x => x.DataInizioValiditaDocumenti);

                if (dataValidita.Count == 0)
                {
                    errore = " La tipologia documento scelta per il lotto in esame non ha associati campi di inizio/fine validità documenti";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa");
                    return false;
                }

                ClsDebug.ScriviLog(sPathLog, errore);
                ClsDebug.ScriviLog(sPathLog, "Controlli  formali lotti effettuati.");

                OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Controlli formali tipo documento sui progressivi numerici"));

                bool bProgressiviNumerici = false;
                bool bProgressiviData = false;

                // A type that checks progressives must use exactly one kind, date or numeric.
                // Neither kind, or both at once, is refused.
                if (tipoDoc.AmmetteControlloProgressivi)
                {
                    bProgressiviData = collTipoDocCorpo.FindAll(x => x.ProgressivoDataDa || x.ProgressivoDataA).Count != 0;
                    bProgressiviNumerici = collTipoDocCorpo.FindAll(x => x.ProgressivoNumerico).Count != 0;

                    if (!bProgressiviData && !bProgressiviNumerici)
                    {
                        errore = "La tipologia documento scelta per il lotto in esame ammette controllo progressivi; tuttavia tale tipologia documenti non ha settato nessun campo controllo progressivi";
                        ClsDebug.ScriviLog(sPathLog, errore);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa");
                        return false;
                    }

                    if (bProgressiviData && bProgressiviNumerici)
                    {
                        errore = "La tipologia documento scelta per il lotto in esame ammette controllo progressivi; tuttavia tale tipologia documenti ha settato dei campi di controllo progressivi sia di tipo data che di tipo numerico";
                        ClsDebug.ScriviLog(sPathLog, errore);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa");
                        return false;
                    }
                }

                ClsDebug.ScriviLog(sPathLog, "Controlli formali tipo documento sui progressivi numerici data effettuati");

                OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Controlli formali tipo documento campi rottura"));

                Nullable<int> TipoDocumentoCodCampo = null;
                Nullable<int> TipoDocumentoCodCampoRottura2 = null;

                // The first two fields flagged CampoRottura, in collection order, become the break
                // fields compared with ValoreCampoRottura and ValoreCampoRottura2.
                dataValidita = collTipoDocCorpo.FindAll(x => x.CampoRottura);

                if (dataValidita.Count > 0)
                {
                    TipoDocumentoCodCampo = dataValidita[0].CodCampo;
                }

                if (dataValidita.Count > 1)
                {
                    TipoDocumentoCodCampoRottura2 = dataValidita[1].CodCampo;
                }

                ClsDebug.ScriviLog(sPathLog, "Controlli formali tipo documento sui campi rotturaeffettuati");

                ClsASLottiCorpo_Collection collLottiCorpo = ClsASLottiCorpo.GetByLotto(this.Codice.Value);

                // An empty lot cannot be closed.
                if (collLottiCorpo.Count == 0)
                {
                    errore = "Il lotto è vuoto; pertanto non è possibile chiuderlo.";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa");

                    return false;
                }

                List<int> categorie = collLottiCorpo.Select(x => Convert.ToInt32(x.CodCategoria.Value)).AsEnumerable().Distinct().ToList();

                // Whether the tax company is flagged IntermediarioTrasm_Usato decides which year
                // rule applies to validity dates; a missing record counts as not flagged.
                ClsASImprontaInfAnagrafiDitte objDittaImpInf = ClsASImprontaInfAnagrafiDitte.GetByPk(this.CodiceAnagraficaDittaImprontaInf);
                Boolean bImprontaInformaticaUsato = false;
                int numGiorniXControlliAnnoImposta = 0;
                if (objDittaImpInf != null)
                {
                    bImprontaInformaticaUsato = objDittaImpInf.IntermediarioTrasm_Usato;
                }

                //verifica se è impostato il parametro XX
                string sNumAnniPrecedentiConservabili = string.Empty;
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.NumeroAnniPrecedentiConservabiliPerAnnoImposta, ClsFramework.CodiceDitta, ClsFramework.Login, out sNumAnniPrecedentiConservabili);
                if (!String.IsNullOrEmpty(sNumAnniPrecedentiConservabili))
                {
                    // A non-numeric parameter leaves the number at 0, which selects the same rules
                    // as an unset parameter.
                    int.TryParse(sNumAnniPrecedentiConservabili.Trim(), out numGiorniXControlliAnnoImposta);       
                }

                OnElaborazioneLotto(new EventArgsElaborazione(categorie.Count,0,"Inizio controlli categoria"));

                for (int k = 0; k < categorie.Count; k++)
                {
                    OnElaborazioneLotto(new EventArgsElaborazione(categorie.Count, k, "Inizio controlli categoria"));

                    List<ClsASLottiCorpo> caategoriaDaOrdinare = collLottiCorpo.FindAll(y => y.CodCategoria.Value == categorie[k]);
                    ClsDebug.ScriviLog(sPathLog, "Inizio controlli categoria" + categorie[k]);
                    string errControlloCategoria = string.Empty;

                    ClsCategorieAs newCat = ClsCategorieAs.GetByCodCategoria(categorie[k]);

                    // Each category must have the lot's document type and grouping class; a
                    // mismatch is recorded, and the document checks for this category are then
                    // skipped.
                    if (this.TipoDocumento != newCat.CodTipoDocumento)
                    {
                        string Stringa = "La categoria possiede una tipologia documento differente da quella del lotto in esame";
                        errControlloCategoria = errControlloCategoria + Environment.NewLine + Stringa;
                        ClsDebug.ScriviLog(sPathLog, Stringa);
                    }

                    if (this.ClasseRaggruppamento != newCat.CodClasseRaggruppamento)
                    {
                        string Stringa = "  La categoria possiede una classe di raggruppamento differente da quella del lotto in esame";
                        errControlloCategoria = errControlloCategoria + Environment.NewLine + Stringa;
                        ClsDebug.ScriviLog(sPathLog, Stringa);
                    }

                    //Controlli effettuati nella R&V della categoria
                    ClsAsCategorieDocumentiCorpo_Collection collCatDoc = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(categorie[k], true);

                    // The category's own validation runs only when the type and class already
                    // match.
                    if (errControlloCategoria == string.Empty)
                    {
                        ClsAsCategorieDocumentiCorpo catDocCorpo = new ClsAsCategorieDocumentiCorpo();
                        string tempStr = "";

                        if (!catDocCorpo.Valida(newCat, collCatDoc, this.ClasseRaggruppamento, out tempStr, false))
                        {
                            errControlloCategoria = errControlloCategoria + tempStr;
                            ClsDebug.ScriviLog(sPathLog, tempStr);
                        }
                    }
                    ClsASCampiCategorie campoRotturaDb = null;
                    // Each break field of the type must map to a field of this category, otherwise
                    // the category fails.
                    if (TipoDocumentoCodCampo.HasValue)
                    {
                        ClsASCampiCategorie_Collection campo = ClsASCampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(categorie[k], TipoDocumentoCodCampo.Value);
                        if (campo != null)
                            if (campo.Count > 0)
                            {
                                campoRotturaDb = campo[0];
                            }

                        if (campoRotturaDb == null)
                        {
                            string testo = "Non si è riusciti a determinare il codice del campo categoria collegato al primo campo di rottura della tipologia documento";
                            errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                            ClsDebug.ScriviLog(sPathLog, testo);
                        }
                    }


                    ClsASCampiCategorie campoRotturaDb2 = null;
                    if (TipoDocumentoCodCampoRottura2.HasValue)
                    {
                        ClsASCampiCategorie_Collection campo = ClsASCampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(categorie[k], TipoDocumentoCodCampoRottura2.Value);
                        if (campo != null)
                            if (campo.Count > 0)
                            {
                                campoRotturaDb2 = campo[0];
                            }

                        if (campoRotturaDb2 == null)
                        {
                            string testo = "Non si è riusciti a determinare il codice del campo categoria collegato al secondo campo di rottura della tipologia documento";
                            errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                            ClsDebug.ScriviLog(sPathLog, testo);
                        }
                    }

                    // A numeric-progressive type needs a category field flagged
                    // ProgressivoNumerico.
                    if (bProgressiviNumerici && collCatDoc != null)
                    {
                        List<ClsAsCategorieDocumentiCorpo> campoprogressivo = collCatDoc.FindAll(x => x.ProgressivoNumerico);

                        if (campoprogressivo.Count == 0)
                        {
                            string testo = "La tipologia documento ammette controllo progressivi numerici"
                                            + " ma la categoria non ha nessun campo associato al campo controllo progressivi.";

                            errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                            ClsDebug.ScriviLog(sPathLog, testo);
                        }
                    }

                    if (bProgressiviData && collCatDoc != null)
                    {
                        // A date-progressive type needs at least two category fields flagged
                        // ProgressivoDataDa or ProgressivoDataA.
                        if (collCatDoc.FindAll(x => x.ProgressivoDataA || x.ProgressivoDataDa).Count < 2)
                        {
                            string testo = " La tipologia documento ammette controllo progressivi data"
                                            + " ma la categoria non ha nessun campo associato al campo controllo da data o al campo a data.";
                            errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                            ClsDebug.ScriviLog(sPathLog, testo);
                        }
                    }

                    // Document checks run only for a category whose setup passed; setup errors are
                    // enough to fail the lot.
                    if (errControlloCategoria == string.Empty)
                    {
                        ClsDebug.ScriviLog(sPathLog, "Inizio controlli documenti");

                        OnElaborazioneLotto(new EventArgsElaborazione(categorie.Count, k, "Inizio controlli sui documenti"));

                        int Cont = 0;

                        foreach (ClsASLottiCorpo RecordSelez in caategoriaDaOrdinare)
                        {
                            Cont = Cont + 1;
                            OnElaborazioneLotto(new EventArgsElaborazione(caategoriaDaOrdinare.Count, Cont, "Controlli sui documenti"));

                            // A document that cannot be loaded is skipped without an error.
                            ClsDocumento doc = ClsDocumento.GetDocumentoById(Convert.ToInt32(RecordSelez.CodCategoria), Convert.ToInt32(RecordSelez.CodCampo), false);



                            if (doc != null)
                            {
                                //controllo file firmati
                                if (!doc.IsFirmato)
                                {
                                    // Unsigned documents are collected only when the parameter is
                                    // on, and then they block the close at the end. With the
                                    // parameter off they pass this stage.
                                    if (parametri.CreazioneXmlSolrilinInChiusuraLotti)
                                    {
                                        Utility.Documento docNico = new Utility.Documento();
                                        docNico.idCategoria = doc.IdCategoria.Value;
                                        docNico.idDocumento = doc.IdDocumento.Value;
                                        elencoDocNonFirmati.Add(docNico);

                                    }
                                }
                                else
                                {
                                    // The certificate of a signed file is compared with the
                                    // current time. Both an expired certificate and a failure to
                                    // read the expiry date are recorded.
                                    if (!this.SaltaControlliFirmaValida)
                                    {
                                        #region Controlli scadenza certificato
                                        DateTime? dtaScad;
                                        string strErr = "";
                                        if (doc.GetDataScadenzaCertificato(doc.PathCompletoFileFirmato, true, out dtaScad, out strErr))
                                        {
                                            if (DateTime.Now > dtaScad.Value)
                                            {
                                                string testo = "Nel record: " + doc.IdDocumento + " la data di scadenza del certificato :'" + dtaScad.Value.ToString() + "' è scaduta";
                                                errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                                ClsDebug.ScriviLog(sPathLog, testo);
                                            }
                                        }
                                        else
                                        {
                                            string testo = "Nel record: " + doc.IdDocumento + " non è stato possibile estrarre la data di scadenza del certificato. Err:" + strErr;
                                            errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                            ClsDebug.ScriviLog(sPathLog, testo);
                                        }
                                        #endregion
                                    }
                                    string strerrEst = "";

                                    // The extension and content check always runs for signed
                                    // documents, including when SaltaControlliFirmaValida is set.
                                    if (!doc.chekEstensioneMagicNumber(doc.PathCompletoFileFirmato, true, atch, doc.IsDocumentoCriptato, ref strerrEst))
                                    {
                                        string testo = "Nel record: " + doc.IdDocumento + " controllo estensioni ammesse e coerenza estensione, contenuto file non superato. Err:" + strerrEst;
                                        errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                        ClsDebug.ScriviLog(sPathLog, testo);
                                    }
                                }


                                // Mandatory fields are the category fields linked to a type field.
                                // An empty field passes when the type names an alternative field
                                // and that field has a value; the alternative is checked with the
                                // original field's ammettiSpazio setting.
                                foreach (ClsAsCategorieDocumentiCorpo campo in collCatDoc)
                                {
                                    bool campoValorizzato = false;
                                    if (campo.CodCampoTipoDocumento.HasValue)
                                    {
                                        ValoriCorpoDocumento corpodocAss = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo.Value == campo.CodCampoCategoria.Value);

                                        campoValorizzato = chekValorizzato(corpodocAss, campo.ammettiSpazio);

                                        if (!campoValorizzato)
                                        {
                                            CorpoTipoDocumento corpotipodoc = CorpoTipoDocumento.GetByPk(campo.CodTipoDocumento.Value, campo.CodCampoTipoDocumento.Value);
                                            if (corpotipodoc != null)
                                            {
                                                if (corpotipodoc.CodCampoObbligatorietaAlternativa.HasValue)
                                                {
                                                    ClsAsCategorieDocumentiCorpo campoalternativo = collCatDoc.Find(x => x.CodCampoTipoDocumento.HasValue &&
                                                                                                                            x.CodCampoTipoDocumento.Value == corpotipodoc.CodCampoObbligatorietaAlternativa.Value);
                                                    if (campoalternativo != null)
                                                    {
                                                        if (campoalternativo.CodCampoCategoria.HasValue)
                                                        {
                                                            campoValorizzato = chekValorizzato(doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo.Value == campoalternativo.CodCampoCategoria.Value),
                                                                                                campo.ammettiSpazio);
                                                        }
                                                    }
                                                }
                                            }
                                        }

                                        if (!campoValorizzato)
                                        {
                                            string testo = "Nel record: " + doc.IdDocumento + " risultano dei campi obbligatori ("
                                                                          + corpodocAss.CorpoCat.Descrizione + ") non correttamente valorizzati";
                                            errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                            ClsDebug.ScriviLog(sPathLog, testo);
                                        }
                                        else
                                            if (campo.DataFineValiditaDocumenti || campo.DataInizioValiditaDocumenti)
                                            {
                                                if (campo.CategoriaTipo == "D")
                                                {
                                                    DateTime data = DateTime.MinValue;
                                                    if (DateTime.TryParse(corpodocAss.Valore, out data))
                                                    {
                                                        if (AnnoImpostaImprontaInf.HasValue)
                                                        {
                                                            if (data.Year != AnnoImpostaImprontaInf.Value)
                                                            {
                                                                // With the tax year Y: if the company is not flagged
                                                                // and there is no parameter, the year must be Y.
                                                                // With parameter 2, years Y-2 to Y pass. With no
                                                                // parameter and the company flagged, only Y+1
                                                                // passes. bSaltaControlliData hides the last two
                                                                // errors but not the first.
                                                                if (!bImprontaInformaticaUsato && numGiorniXControlliAnnoImposta == 0)
                                                                {
                                                                    string testo = " Nel record: " + doc.IdDocumento + " risulta il campo   (" + corpodocAss.CorpoCat.Descrizione + ") non correttamente valorizzato per il  campo  anno di imposta: " + AnnoImpostaImprontaInf.ToString();
                                                                    errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                                                    ClsDebug.ScriviLog(sPathLog, testo);
                                                                }
                                                                else if (numGiorniXControlliAnnoImposta > 0)
                                                                {
                                                                    if (!(data.Year >= AnnoImpostaImprontaInf.Value - numGiorniXControlliAnnoImposta && data.Year <= AnnoImpostaImprontaInf.Value))
                                                                    {
                                                                        if (!bSaltaControlliData)
                                                                        {
                                                                            string testo = " Nel record: " + doc.IdDocumento + " risulta il campo   (" + corpodocAss.CorpoCat.Descrizione + ") non correttamente valorizzato per il  campo  anno di imposta: " + AnnoImpostaImprontaInf.ToString();
                                                                            errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                                                            ClsDebug.ScriviLog(sPathLog, testo);
                                                                        }
                                                                    }
                                                                }
                                                                //parametro non impostato, lotto impronta informatica quindi deve per forza essere l'anno successivo a quello dell'anno di imposta (es. fatture 2012 in lotto del 2013)
                                                                else if (bImprontaInformaticaUsato)
                                                                {
                                                                    if (data.Year != (AnnoImpostaImprontaInf.Value + 1))
                                                                    {
                                                                        if (!bSaltaControlliData)
                                                                        {
                                                                            string testo = " Nel record: " + doc.IdDocumento + " risulta il campo   (" + corpodocAss.CorpoCat.Descrizione + ") non correttamente valorizzato per il  campo  anno di imposta: " + AnnoImpostaImprontaInf.ToString();
                                                                            errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                                                            ClsDebug.ScriviLog(sPathLog, testo);
                                                                        }
                                                                    }
                                                                }
                                                            }
                                                        }
                                                    }
                                                }
                                                else
                                                {
                                                    int valint = 0;
                                                    if (Int32.TryParse(corpodocAss.Valore, out valint))
                                                    {
                                                        if (AnnoImpostaImprontaInf.HasValue)
                                                        {
                                                            if (valint != AnnoImpostaImprontaInf.Value)
                                                            {
                                                                string testo = " Nel record: " + doc.IdDocumento + " risulta il campo   (" + corpodocAss.CorpoCat.Descrizione + ") non correttamente valorizzato per il  campo  anno di imposta: " + AnnoImpostaImprontaInf.ToString();
                                                                errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                                                ClsDebug.ScriviLog(sPathLog, testo);
                                                            }
                                                        }
                                                    }
                                                }
                                            }
                                    }
                                }

                                // Only fields linked to a type field are compared with the break
                                // values; the comparison ignores case and surrounding spaces, so "
                                // Nord " matches "nord".
                                foreach (ValoriCorpoDocumento corpodoc in doc.ValoriCorpo)
                                {
                                    List<ClsAsCategorieDocumentiCorpo> campo = collCatDoc.FindAll(x => x.NumCampo.Value == corpodoc.CorpoCat.NumCampo.Value &&
                                                                                                                x.CodCampoTipoDocumento.HasValue);

                                    if (campo.Count != 0)
                                    {
                                        if (campoRotturaDb != null)
                                        {
                                            if (campoRotturaDb.CodCampoCategoria == corpodoc.CorpoCat.NumCampo && corpodoc.Valore.ToLower().Trim() != this.ValoreCampoRottura.ToLower().Trim())
                                            {
                                                string testo = "Nella categoria per il record numero: " + doc.IdDocumento + " il campo di rottura (" + corpodoc.CorpoCat.Descrizione + ") ha valore " + corpodoc.Valore + " diverso da " + this.ValoreCampoRottura + " previsto dal lotto.";
                                                errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                                ClsDebug.ScriviLog(sPathLog, testo);
                                            }
                                        }

                                        if (campoRotturaDb2 != null)
                                        {
                                            if (campoRotturaDb2.CodCampoCategoria == corpodoc.CorpoCat.NumCampo && corpodoc.Valore.ToLower().Trim() != this.ValoreCampoRottura2.ToLower().Trim())
                                            {
                                                string testo = "Nella categoria per il record numero: " + doc.IdDocumento + " il campo di rottura (" + corpodoc.CorpoCat.Descrizione + ") ha valore " + corpodoc.Valore + " diverso da " + this.ValoreCampoRottura2 + " previsto dal lotto.";
                                                errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                                ClsDebug.ScriviLog(sPathLog, testo);
                                            }
                                        }
                                    }

                                }

                                // The stored file must exist on disk, whatever the signing state.
                                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(doc.PathCompletoFile, true))
                                {
                                    string testo = "Record " + doc.IdDocumento + " ha associato un file inesistente";
                                    errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                    ClsDebug.ScriviLog(sPathLog, testo);
                                    testo = "Controlli Categoria " + ClsCategoria.TrovaNomeCategoria(categorie[k]) + ":" + Environment.NewLine + errControlloCategoria;
                                    errControlloCategoria = errControlloCategoria + Environment.NewLine + testo;
                                    ClsDebug.ScriviLog(sPathLog, testo);
                                }
                            }
                        }
                        ClsDebug.ScriviLog(sPathLog, "Fine controlli documenti");

                        OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Fine controlli sui documenti"));

                    }

                    // The first category with errors ends the validation, so later categories are
                    // not checked, and elencoDocNonFirmati may then hold only part of the unsigned
                    // documents.
                    if (errControlloCategoria != string.Empty)
                    {
                        errore = errore + Environment.NewLine + "Controlli Categoria " + ClsCategoria.TrovaNomeCategoria(categorie[k]) + ":" + Environment.NewLine + errControlloCategoria;
                        ClsDebug.ScriviLog(sPathLog, "RIEPILOGO ERRORI CATEGORIA: " + ClsCategoria.TrovaNomeCategoria(categorie[k]));
                        ClsDebug.ScriviLog(sPathLog, errControlloCategoria);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");
                        return false;
                    }
                    ClsDebug.ScriviLog(sPathLog, "Fine controlli categoria" + categorie[k]);
                }


                ClsDebug.ScriviLog(sPathLog, "Inizio controlli progressivi");

                OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Controlli prorogressivi numerici"));

                if (tipoDoc.AmmetteControlloProgressivi)
                {
                    // The number of fields flagged CampoControlloProgrLottoPrecedenti decides
                    // whether one or both break values restrict the search for the neighbouring
                    // lots.
                    List<CorpoTipoDocumento> prorogressivi = collTipoDocCorpo.FindAll(x => x.CampoControlloProgrLottoPrecedenti);
                    string valoreCampoCorpoProg1 = "";
                    string valoreCampoCorpoProg2 = "";
                    bool isCampoProg1 = false;
                    bool isCampoProg2 = false;
                    if (prorogressivi.Count > 0)
                    {
                        isCampoProg1 = true;
                        valoreCampoCorpoProg1 = this.ValoreCampoRottura;
                    }

                    if (prorogressivi.Count > 1)
                    {
                        isCampoProg2 = true;
                        valoreCampoCorpoProg2 = this.ValoreCampoRottura2;
                    }

                    // Neighbours are looked up before either kind of progressive check. A null
                    // result means there is no neighbour on that side, and the checks against it
                    // are skipped.
                    ClsASLottiTestata lottoPrecPro = this.GetPrecedente(isCampoProg1, valoreCampoCorpoProg1, isCampoProg2, valoreCampoCorpoProg2);
                    ClsASLottiTestata lottoSuccPro = this.GetSuccessivo(isCampoProg1, valoreCampoCorpoProg1, isCampoProg2, valoreCampoCorpoProg2);


                    if (bProgressiviNumerici)
                    {
                        string Errrr = "";
                        // The numeric progressive column is found per category through the type
                        // field, and its values are read from the category rows of this lot. A
                        // DBNull value makes Convert.ToInt32 throw, which ends the validation in
                        // the catch block.
                        TipoDocumentoCodCampo = collTipoDocCorpo.Find(x => x.ProgressivoNumerico).CodCampo;

                        List<int> progressiviInLotto = new List<int>();
                        for (int k = 0; k < categorie.Count; k++)
                        {
                            ClsAsCategorieDocumentiCorpo_Collection collCatDocCorpo = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(categorie[k], true);
                            string columnName = collCatDocCorpo.Find(x => x.CodCampoTipoDocumento == TipoDocumentoCodCampo.Value).Nome;

                            DataTable dt = ClsCategoria.GetRecordCategoriaByLotto(categorie[k], this.Codice.Value, out Errrr);

                            if (Errrr != "")
                            {
                                errore = errore + "Errore nella lettura dei dati." + Errrr;
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");

                                return false;
                            }

                            if (dt != null)
                            {
                                List<int> Dt_list = dt.Rows.OfType<DataRow>()
                                                     .Select(dr => Convert.ToInt32(dr[columnName]))
                                                     .ToList();

                                progressiviInLotto.AddRange(Dt_list);
                            }
                        }

                        // Values from all categories are merged and sorted ascending, so the
                        // checks below treat the lot as a single numeric sequence.
                        progressiviInLotto.Sort();

                        // The lot must continue the previous lot exactly: if the previous lot ends
                        // at 120, the first value here must be 121.
                        if (lottoPrecPro != null && SaltaControlliProgrConAltriLotti == false)
                        {
                            if (progressiviInLotto[0] != lottoPrecPro.FineProgressivo + 1)
                            {
                                errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine +
                                         "- Il primo progressivo del lotto deve avere valore " + (lottoPrecPro.FineProgressivo + 1) +", invece ha valore " + progressiviInLotto[0];
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");

                                return false;
                            }
                        }

                        // Without a previous lot, the sequence must start at 1 only when
                        // ProgrNumericiDaUno is set.
                        if (lottoPrecPro == null && SaltaControlliProgrConAltriLotti == false)
                        {
                            if (ClsRALVENIAParametri.GetRecordParametri().ProgrNumericiDaUno && progressiviInLotto[0] != 1)
                            {
                                errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine +
                                         "- Il primo progressivo del lotto deve avere valore 1, invece ha valore " + progressiviInLotto[0];
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");

                                return false;
                            }
                        }


                        bool progressivoCorretto = true;
                        // Every gap and every duplicate is listed before returning. Sorted values
                        // 4, 5, 5, 8 give a duplicate 5 and then a gap from 6 to 7.
                        if (SaltaControlliProgrInLotto == false)
                        {
                            for (int k = 1; k < progressiviInLotto.Count; k++)
                            {
                                if (progressiviInLotto[k] != progressiviInLotto[k - 1] + 1)
                                {
                                    errore = errore + Environment.NewLine + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:";

                                    if (progressiviInLotto[k] > progressiviInLotto[k - 1] + 1)
                                    {
                                        errore = errore + "- Mancano i documenti con campo progressivo che va da " + (progressiviInLotto[k - 1] + 1) + " a " + (progressiviInLotto[k] - 1) + Environment.NewLine;
                                        ClsDebug.ScriviLog(sPathLog, "- Mancano i documenti con campo progressivo che va da " + (progressiviInLotto[k - 1] + 1) + " a " + (progressiviInLotto[k] - 1) + Environment.NewLine);
                                    }
                                    else
                                    {
                                        errore = errore + "- Ci sono più documenti con campo progressivo con valore " + progressiviInLotto[k] + Environment.NewLine;
                                        ClsDebug.ScriviLog(sPathLog, "- Ci sono più documenti con campo progressivo con valore " + progressiviInLotto[k] + Environment.NewLine);
                                    }

                                    progressivoCorretto = false;
                                }
                            }

                            if (!progressivoCorretto)
                            {
                                return false;
                            }
                        }

                        // The last value must sit just before the next lot: if that lot starts at
                        // 200, this one must end at 199.
                        if (lottoSuccPro != null && SaltaControlliProgrConAltriLotti == false)
                        {

                            if (progressiviInLotto[progressiviInLotto.Count - 1] != lottoSuccPro.InizioProgressivo - 1)
                            {
                                errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine +
                                         "-L'ultimo progressivo del lotto deve avere valore " + (lottoSuccPro.InizioProgressivo - 1).ToString() + ", invece ha valore " + progressiviInLotto[progressiviInLotto.Count - 1];
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");

                                return false;
                            }
                        }


                        // The range is only set on the instance here; ChiudiLotto saves it with
                        // its Update.
                        this.InizioProgressivo = progressiviInLotto[0];
                        this.FineProgressivo = progressiviInLotto[progressiviInLotto.Count - 1];


                    }

                    // ******* Controllo  i progressivi data
                    OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Controlli prorogressivi data"));

                    // For date progressives, the ProgressivoDataDa field gives each document's
                    // start and the ProgressivoDataA field gives its end. The documents are then
                    // ordered by start date.
                    if (bProgressiviData)
                    {
                        string Errrr = "";
                        TipoDocumentoCodCampo = collTipoDocCorpo.Find(x => x.ProgressivoDataA).CodCampo;
                        int? TipoDocumentoCodCampoProgressivoDataDA = collTipoDocCorpo.Find(x => x.ProgressivoDataDa).CodCampo;

                        List<ProgressivoData> progressiviInLotto = new List<ProgressivoData>();
                        for (int k = 0; k < categorie.Count; k++)
                        {
                            ClsAsCategorieDocumentiCorpo_Collection collCatDocCorpo = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(categorie[k], true);
                            string columnName = collCatDocCorpo.Find(x => x.CodCampoTipoDocumento == TipoDocumentoCodCampo.Value).Nome;
                            string columnNameDataDA = collCatDocCorpo.Find(x => x.CodCampoTipoDocumento == TipoDocumentoCodCampoProgressivoDataDA.Value).Nome;

                            DataTable dt = ClsCategoria.GetRecordCategoriaByLotto(categorie[k], this.Codice.Value, out Errrr);

                            if (Errrr != "")
                            {
                                errore = errore + "Errore nella lettura dei dati." + Errrr;
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");

                                return false;
                            }

                            if (dt != null)
                            {
                                List<ProgressivoData> Dt_list = dt.Rows.OfType<DataRow>()
                                                     .Select(dr => new ProgressivoData { DataFine = Convert.ToDateTime(dr[columnName]), DataInizio = Convert.ToDateTime(dr[columnNameDataDA]) })
                                                     .ToList();

                                progressiviInLotto.AddRange(Dt_list);
                            }
                        }

                        progressiviInLotto = (from e in progressiviInLotto orderby e.DataInizio select e).ToList();

                        // The earliest start must come strictly after the previous lot's
                        // FineProgressivoData.
                        if (lottoPrecPro != null && SaltaControlliProgrConAltriLotti == false)
                        {
                            if (progressiviInLotto[0].DataInizio <= lottoPrecPro.FineProgressivoData.Value)
                            {
                                errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine +
                                         "Il primo progressivo del lotto deve avere data inizio > " + lottoPrecPro.FineProgressivoData.Value.ToShortDateString() + ", invece ha valore " + progressiviInLotto[0].DataInizio.ToShortDateString();
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");

                                return false;
                            }
                        }

                        // Within the lot, each document must start strictly after the previous one
                        // ends, so touching or overlapping ranges are refused.
                        if (SaltaControlliProgrInLotto == false)
                        {
                            for (int k = 1; k < progressiviInLotto.Count; k++)
                            {
                                if (progressiviInLotto[k].DataInizio > progressiviInLotto[k].DataFine)
                                {
                                    errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine
                                                    + " E' stato rilevato un documento che ha campo progressivo da data maggiore rispetto al campo progressivo a data. Campo da data: " + progressiviInLotto[k].DataInizio.ToShortDateString() + " campo a data: " + progressiviInLotto[k].DataFine.ToShortTimeString();
                                    ClsDebug.ScriviLog(sPathLog, errore);
                                    ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");

                                    return false;
                                }

                                if (progressiviInLotto[k].DataInizio <= progressiviInLotto[k - 1].DataFine)
                                {
                                    errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine +
                                         "- Rilevata un incongruenza, un documento ha il campo progressivo a data con valore " + progressiviInLotto[k - 1].DataFine + " ma il successivo documento ha campo progressivo da data con valore " + progressiviInLotto[k].DataInizio + "; quest'ultima data deve essere successiva alla prima";
                                    ClsDebug.ScriviLog(sPathLog, errore);
                                    ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");

                                    return false;
                                }
                            }
                        }

                        // The last end date must come strictly before the next lot's
                        // InizioProgressivoData.
                        if (lottoSuccPro != null && SaltaControlliProgrConAltriLotti == false)
                        {
                            if (progressiviInLotto[progressiviInLotto.Count - 1].DataFine >= lottoSuccPro.InizioProgressivoData)
                            {
                                errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine +
                                         "- L'ultimo progressivo del lotto deve avere data fine < " + lottoSuccPro.InizioProgressivoData.Value.ToShortDateString() + ", invece ha valore " + progressiviInLotto[progressiviInLotto.Count - 1].DataFine.ToShortTimeString();
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");

                                return false;
                            }
                        }

                        // Stored on the instance for ChiudiLotto to save, as with the numeric
                        // range.
                        this.InizioProgressivoData = progressiviInLotto[0].DataInizio;
                        this.FineProgressivoData = progressiviInLotto[progressiviInLotto.Count - 1].DataFine;

                    }
                }

                ClsDebug.ScriviLog(sPathLog, "Fine controlli progressivi");

                // This is the check that makes a close fail only because of unsigned documents.
                // AllineamentoLotto relies on that: it signs the returned list and tries the close
                // again.
                if (parametri.CreazioneXmlSolrilinInChiusuraLotti && elencoDocNonFirmati.Count > 0)
                {
                    errore = errore + Environment.NewLine + "Controlli documenti firmati. Esistono documenti non firmati, non è possibile chiudere il lotto.";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");
                    return false;
                }

                ClsDebug.ScriviLog(sPathLog, "Fine controlli file firmati");

                return true;
            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }

        }


        /// <summary>
        /// Decides whether a field counts as filled, by kind. "A" text must be non-empty, and also
        /// non-blank after trimming unless ammettivuoto is true. "D" only has to be non-empty. "N"
        /// must parse as a whole number above 0, and "V" as a decimal above 0 in the current
        /// culture. "0", "-3" or "abc" in an "N" field all count as empty, and any other kind is
        /// never filled.
        /// </summary>
        private static bool chekValorizzato(ValoriCorpoDocumento corpodocAss, bool ammettivuoto)
        {
            bool campoValorizzato = false;

            if (corpodocAss.CorpoCat.Tipo == "A" && !string.IsNullOrEmpty(corpodocAss.Valore))
            {
                if (ammettivuoto)
                    campoValorizzato = true;
                else
                if (!string.IsNullOrEmpty(corpodocAss.Valore.Trim()))
                    campoValorizzato = true;
            }

            if (corpodocAss.CorpoCat.Tipo == "D" && !string.IsNullOrEmpty(corpodocAss.Valore))
            {
                campoValorizzato = true;
            }

            if (corpodocAss.CorpoCat.Tipo == "N" && !string.IsNullOrEmpty(corpodocAss.Valore))
            {
                int valore = 0;

                int.TryParse(corpodocAss.Valore, out valore);

                if (valore > 0)
                    campoValorizzato = true;
            }

            if (corpodocAss.CorpoCat.Tipo == "V" && !string.IsNullOrEmpty(corpodocAss.Valore))
            {
                decimal valore = 0;

                decimal.TryParse(corpodocAss.Valore, out valore);

                if (valore > 0)
                    campoValorizzato = true;
            }

            return campoValorizzato;

        }
        /// <summary>
        /// Returns one Documento per body row, built from the category and the document id stored
        /// in CodCampo. A null collection gives an empty list.
        /// </summary>
        public static List<Documento> GetDocumentiPerLotto(object codLotto)
        {

            List<Documento> elencoDoc = new List<Documento>();

            ClsASLottiCorpo_Collection LottiCorpo_Col = ClsASLottiCorpo.GetByLotto(codLotto);
            if (LottiCorpo_Col != null)
            {
                foreach (ClsASLottiCorpo lotti in LottiCorpo_Col)
                {
                    elencoDoc.Add(new Documento(Convert.ToInt32(lotti.CodCategoria.Value), Convert.ToInt32(lotti.CodCampo.Value)));
                }
            }

            return elencoDoc;
        }

        /// <summary>
        /// The user must work at a workstation without the VISUALIZZAZIONE module, the
        /// lot-management group code must be set in parameters, and the current login must belong
        /// to that group. Errore explains the first rule that fails.
        /// </summary>
        public static Boolean IsUtenteAbilitatoLotti(out string Errore)
        {
            Errore = "";
            ClsSecurity _security = new ClsSecurity(null);
            //verifica se la stazione è abilitata in sola visualizzazione
            if (_security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.VISUALIZZAZIONE))
            {
                Errore = "Funzione non abilitata in visualizzazione.";
                return false;
            }

            ClsRALVENIAParametri parametri = ClsRALVENIAParametri.GetRecordParametri();

            //Verifica sel il parametro XX è stato correttamente settato in quanto XX deve essere il codice del gruppo abilitato alla gestione dei lotti
            if (String.IsNullOrEmpty(parametri.CodGruppo))
            {
                Errore = "Gruppo abilitato alla gestione dei lotti non censito.";
                return false;
            }

            //Verifica se l'utente è censito nel gruppo di gestione lotti GruppoGestioneLotti
            List<DB.Gruppi_AssociazioneUtenti> _associazioneGruppi = DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login).FindAll(x => x.CodGruppo == parametri.CodGruppo);
            if (_associazioneGruppi == null || _associazioneGruppi.Count == 0)
            {
                Errore = "Utente non censito nel gruppo amministratore dei lotti. Gruppo:" + parametri.CodGruppo;
                return false;
            }

            return true;
        }


        /// <summary>
        /// Same group test as IsUtenteAbilitatoLotti, but against CodGruppoVerificatore and without
        /// the workstation check.
        /// </summary>
        public static Boolean IsUtenteVerificatore(out string Errore)
        {
            Errore = "";

            ClsRALVENIAParametri parametri = ClsRALVENIAParametri.GetRecordParametri();

            //Verifica sel il parametro XX è stato correttamente settato in quanto XX deve essere il codice del gruppo abilitato alla gestione dei lotti
            if (String.IsNullOrEmpty(parametri.CodGruppoVerificatore))
            {
                Errore = "Gruppo abilitato alla gestione dei lotti non censito.";
                return false;
            }

            //Verifica se l'utente è censito nel gruppo di gestione lotti GruppoGestioneLotti
            List<DB.Gruppi_AssociazioneUtenti> _associazioneGruppi = DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login).FindAll(x => x.CodGruppo == parametri.CodGruppoVerificatore);
            if (_associazioneGruppi == null || _associazioneGruppi.Count == 0)
            {
                Errore = "Utente non censito nel gruppo dei verificatori dei lotti. Gruppo:" + parametri.CodGruppoVerificatore;
                return false;
            }

            return true;
        }

        /// <summary>
        /// Answered directly by the DB rights table for the current login and company.
        /// </summary>
        public static Boolean IsUtenteConservatore()
        {
            return DB.DirittiGruppiDitta.GetConservazioneSost(ClsFramework.Login, ClsFramework.CodiceDitta);
        }

        /// <summary>
        /// Copies a DB row into a new instance. The constructor runs Init first, but every value
        /// Init sets is then overwritten from the row, so no default leaks through. Each "S"/"N"
        /// column becomes true only for "S". Null is returned after a reported error.
        /// </summary>
        private static ClsASLottiTestata GetDB(DB.AS_Lotti_Testata db)
        {
            string NomeFunzione = "GetDB";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return new ClsASLottiTestata()
                {
                    Codice = db.Codice,
                    CodiceDitta = db.CodiceDitta,
                    CodDescrittivo = db.CodDescrittivo,
                    TipoDocumento = db.TipoDocumento,
                    ClasseRaggruppamento = db.ClasseRaggruppamento,
                    Stato = db.Stato,
                    DataCreazione = db.DataCreazione,
                    DataChiusura = db.DataChiusura,
                    DataFirma = db.DataFirma,
                    InizioProgressivo = db.InizioProgressivo,
                    FineProgressivo = db.FineProgressivo,
                    InizioProgressivoData = db.InizioProgressivoData,
                    FineProgressivoData = db.FineProgressivoData,
                    ValoreCampoRottura = db.ValoreCampoRottura,
                    CodSupportoArchiviazioneMassa = db.CodSupportoArchiviazioneMassa,
                    Note = db.Note,
                    ValoreCampoRottura2 = db.ValoreCampoRottura2,
                    SaltaControlliProgrConAltriLotti = db.SaltaControlliProgrConAltriLotti == "S" ? true : false,
                    NomeXmlPerInvioASolrilin = db.NomeXmlPerInvioASolrilin,
                    RespintoDaSolrilin = db.RespintoDaSolrilin == "S" ? true : false,
                    AnnoImpostaImprontaInf = db.AnnoImpostaImprontaInf,
                    CodiceAnagraficaDittaImprontaInf = db.CodiceAnagraficaDittaImprontaInf,
                    SaltaControlliProgrInLotto = db.SaltaControlliProgrInLotto == "S" ? true : false,
                    SaltaControlliFirmaValida = db.SaltaControlliFirmaValida == "S" ? true : false,
                    DataUltimaVerificaIntegrita = db.DataUltimaVerificaIntegrita,
                    DataUltimaModifica = db.DataUltimaModifica,
                    StatoDocEasy = db.StatoDocEasy,
                    ScartiDocEasy = db.ScartiDocEasy,
 
                    PDV_Codice = db.PDV_Codice,
                    PDV_VersioneSoftware = db.PDV_VersioneSoftware,
                    PDV_ProduttoreSoftware = db.PDV_ProduttoreSoftware,
                    PDV_DataCreazione = db.PDV_DataCreazione,
                    PDV_Stato = db.PDV_Stato,
                    PDV_utente = db.PDV_utente,
                    PDV_Produttore_Nome = db.PDV_Produttore_Nome,
                    PDV_Produttore_CodFiscale = db.PDV_Produttore_CodFiscale,
                    PDV_Destinatario_Nome = db.PDV_Destinatario_Nome,
                    PDV_Destinatario_CodFiscale = db.PDV_Destinatario_CodFiscale,
                    PDA_Codice = db.PDA_Codice,
                    PDA_VersioneSoftware = db.PDA_VersioneSoftware,
                    PDA_ProduttoreSoftware = db.PDA_ProduttoreSoftware,
                    PDA_DataCreazione = db.PDA_DataCreazione,
                    PDA_Stato = db.PDA_Stato,
                    PDA_utente = db.PDA_utente,
                    PDA_ResponsabileConservazione_Nome = db.PDA_ResponsabileConservazione_Nome,
                    PDA_PDA_ResponsabileConservazione_CodFiscale = db.PDA_PDA_ResponsabileConservazione_CodFiscale,
                    StatoFenberia = db.StatoFenberia,
                    ID_LavorazioneFenberia = db.ID_LavorazioneFenberia,
                    RdVFenberia = db.RdVFenberia
                    
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Reverse of GetDB: builds a DB row from this instance and writes each bool as "S" or "N".
        /// A new persisted property has to be added here and in GetDB, or it will not round-trip.
        /// </summary>
        private DB.AS_Lotti_Testata ValorizzaRecordByDB()
        {
            string NomeFunzione = "ValorizzaRecordByDB";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return new DB.AS_Lotti_Testata()
                {
                    Codice = this.Codice,
                    CodiceDitta = this.CodiceDitta,
                    CodDescrittivo = this.CodDescrittivo,
                    TipoDocumento = this.TipoDocumento,
                    ClasseRaggruppamento = this.ClasseRaggruppamento,
                    Stato = this.Stato,
                    DataCreazione = this.DataCreazione,
                    DataChiusura = this.DataChiusura,
                    DataFirma = this.DataFirma,
                    InizioProgressivo = this.InizioProgressivo,
                    FineProgressivo = this.FineProgressivo,
                    InizioProgressivoData = this.InizioProgressivoData,
                    FineProgressivoData = this.FineProgressivoData,
                    ValoreCampoRottura = this.ValoreCampoRottura,
                    CodSupportoArchiviazioneMassa = this.CodSupportoArchiviazioneMassa,
                    Note = this.Note,
                    ValoreCampoRottura2 = this.ValoreCampoRottura2,
                    SaltaControlliProgrConAltriLotti = this.SaltaControlliProgrConAltriLotti ? "S" : "N",
                    NomeXmlPerInvioASolrilin = this.NomeXmlPerInvioASolrilin,
                    RespintoDaSolrilin = this.RespintoDaSolrilin ? "S" : "N",
                    AnnoImpostaImprontaInf = this.AnnoImpostaImprontaInf,
                    CodiceAnagraficaDittaImprontaInf = this.CodiceAnagraficaDittaImprontaInf,
                    SaltaControlliProgrInLotto = this.SaltaControlliProgrInLotto ? "S" : "N",
                    SaltaControlliFirmaValida = this.SaltaControlliFirmaValida ? "S" : "N",
                    DataUltimaVerificaIntegrita = this.DataUltimaVerificaIntegrita,
                    DataUltimaModifica = this.DataUltimaModifica,
                    StatoDocEasy = this.StatoDocEasy,
                    ScartiDocEasy = this.ScartiDocEasy,
              
                    PDV_Codice = this.PDV_Codice,
                    PDV_VersioneSoftware = this.PDV_VersioneSoftware,
                    PDV_ProduttoreSoftware = this.PDV_ProduttoreSoftware,
                    PDV_DataCreazione = this.PDV_DataCreazione,
                    PDV_Stato = this.PDV_Stato,
                    PDV_utente = this.PDV_utente,
                    PDV_Produttore_Nome = this.PDV_Produttore_Nome,
                    PDV_Produttore_CodFiscale = this.PDV_Produttore_CodFiscale,
                    PDV_Destinatario_Nome = this.PDV_Destinatario_Nome,
                    PDV_Destinatario_CodFiscale = this.PDV_Destinatario_CodFiscale,
                    PDA_Codice = this.PDA_Codice,
                    PDA_VersioneSoftware = this.PDA_VersioneSoftware,
                    PDA_ProduttoreSoftware = this.PDA_ProduttoreSoftware,
                    PDA_DataCreazione = this.PDA_DataCreazione,
                    PDA_Stato = this.PDA_Stato,
                    PDA_utente = this.PDA_utente,
                    PDA_ResponsabileConservazione_Nome = this.PDA_ResponsabileConservazione_Nome,
                    PDA_PDA_ResponsabileConservazione_CodFiscale = this.PDA_PDA_ResponsabileConservazione_CodFiscale,
                    StatoFenberia = this.StatoFenberia,
                    ID_LavorazioneFenberia = this.ID_LavorazioneFenberia,
                    RdVFenberia = this.RdVFenberia
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Null means either that the key is missing or that the read failed; only the second case
        /// also raises a message.
        /// </summary>
        public static ClsASLottiTestata GetByPk(Object Codice)
        {
            
            string NomeFunzione = "GetByPK";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata dbColl = DB.AS_Lotti_Testata.GetByPk(Codice);
                if (dbColl != null)
                {
                    return GetDB(dbColl);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Valida runs before the key is assigned, so a new lot is validated with its current
        /// Codice, which is null for a fresh instance. The key is then the DB maximum plus one, for
        /// example 42 when the maximum is 41. The company falls back to the current one when empty.
        /// </summary>
        public int Insert()
        {
            string NomeFunzione = "Insert";
            string Risultato = GetChiamante(NomeClasse , NomeFunzione);
            try
            {
                if (!this.Valida())
                {
                    return -1;
                }
                else
                {
                    this.Codice = DB.AS_Lotti_Testata.GetMax() + 1;
                    if (string.IsNullOrEmpty(this.CodiceDitta))
                        this.CodiceDitta = ClsFramework.CodiceDitta;


                    return ValorizzaRecordByDB().Insert();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, ex.ToString());
                return -1;
            }
        }

        /// <summary>
        /// Returns the DB layer's result, or -1 when Valida fails or an exception is caught.
        /// </summary>
        public int Update()
        {
            string NomeFunzione = "Update";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (!this.Valida())
                {
                    return -1;
                }
                else
                {
                    return ValorizzaRecordByDB().Update();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, ex.ToString());
                return -1;
            }
        }
        
        /// <summary>
        /// The cascade delete runs only after ValidaCancellazione passes; -1 otherwise.
        /// </summary>
        public int Delete()
        {
            string NomeFunzione = "Delete";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if(this.ValidaCancellazione())
                    return ValorizzaRecordByDB().DeleteCascate();
                return -1;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, ex.ToString());
                return -1;
            }
        }

        /// <summary>
        /// Checks the rules for saving and reports each failure through ClsGestioneMessaggi instead
        /// of returning it. CodDescrittivo must be present, at most 100 characters and unique, the
        /// tax year must be set, and a type is required, plus a grouping class when the type checks
        /// progressives. An open lot must pass CheckLottoApertoValido, and Note may be at most 1000
        /// characters. It also raises dates before 1900 and fills an empty PDA_Stato, so calling it
        /// changes the instance.
        /// </summary>
        public bool Valida()
        {
            string NomeFunzione = "Valida";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                string Error = "";
                if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out Error))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.Err595, ClsStrutture.enumTipoErrore.Errore, Error);
                    return false;
                }

                if (string.IsNullOrEmpty(CodDescrittivo))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err75);
                    return false;

                }

                if (CodDescrittivo.Length > 100)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err76);
                    return false;

                }

                if (!DB.AS_Lotti_Testata.ChekcodDescrittivoUnivoco(this.CodDescrittivo, this.Codice))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err77);
                    return false;
                }

                if (AnnoImpostaImprontaInf == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err78);
                    return false;
                }

                if (DataUltimaVerificaIntegrita.HasValue)
                {
                    if (DataUltimaVerificaIntegrita < Convert.ToDateTime("01/01/1900"))
                    {
                        this.DataUltimaVerificaIntegrita = Convert.ToDateTime("01/01/1900");
                    }
                }

                if (DataUltimaModifica.HasValue)
                {
                    if (DataUltimaModifica < Convert.ToDateTime("01/01/1900"))
                    {
                        this.DataUltimaModifica = Convert.ToDateTime("01/01/1900");
                    }
                }

                if (string.IsNullOrEmpty(this.PDA_Stato))
                    PDA_Stato = " ";

                if (!this.TipoDocumento.HasValue)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err80);
                    return false;
                }
                else
                {
                    // A type that cannot be found makes the next line throw, and the catch block
                    // returns false.
                    TestaTipoDocumento _tipoDoc = TestaTipoDocumento.GetByPk(this.TipoDocumento.Value);

                    if(_tipoDoc.AmmetteControlloProgressivi && string.IsNullOrEmpty(this.ClasseRaggruppamento))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err81);
                        return false;
                    }
                }

                if (this.Stato == "A")
                {
                    if (!DB.AS_Lotti_Testata.CheckLottoApertoValido(this.Codice, this.TipoDocumento, this.ClasseRaggruppamento, this.CodiceDitta))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err82);
                        return false;

                    }
                }

                
                if(!string.IsNullOrEmpty(this.Note))
                    if (this.Note.Length > 1000)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err83);
                        return false;
                    }

                return true;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, ex.ToString());
                return false;
            }

        }

        /// <summary>
        /// The DB layer does the split and reports its own error text. Failure is shown as a
        /// blocking message; success shows an information message.
        /// </summary>
        public static Boolean SpezzaLotto(int codLottoOriginale, string DescLotto, int NumeroDocInLotto)
        {
            try
            {
                string errore = "";
                bool bRis = DB.AS_Lotti_Testata.SpezzaLotto(codLottoOriginale, DescLotto, NumeroDocInLotto, ref errore);

                if (!bRis)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, "", errore, ClsStrutture.enumTipoErrore.BloccaRiprova);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, "", "Elaborazione terminata.", ClsStrutture.enumTipoErrore.Info);
                }

                return bRis;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "", ex.ToString());
                return false;
            }

        }

        /// <summary>
        /// Deletion needs state "A" both on this instance and in the database. The second check
        /// covers an instance whose copy is out of date because another session closed the lot.
        /// Lot-management rights are also required.
        /// </summary>
        public bool ValidaCancellazione()
        {
            string NomeFunzione = "Valida";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (this.Stato != "A")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err79, ClsStrutture.enumTipoErrore.BloccaRiprova);
                    return false;
                }

                if (DB.AS_Lotti_Testata.GetStatoLotto(this.Codice) != "A")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, clsErrori.enumTipoErrore.Err79, ClsStrutture.enumTipoErrore.BloccaRiprova);
                    return false;
                }

                string Error = "";
                if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out Error))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.Err595, ClsStrutture.enumTipoErrore.Errore, Error);
                    return false;
                }

                return true;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Risultato, ex.ToString());
                return false;
            }

        }

        /// <summary>
        /// Filters only on the given tax-company code and does not add the current company, unlike
        /// GetbyCodDescrittivo and GetAllCollection.
        /// </summary>
        public static ClsASLottiTestata_Collection GetByCodiceDitta(object CodiceAnagraficaDittaImprontaInf)
        {
            string NomeFunzione = "GetByCodiceDitta";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata_Collection dbColl = DB.AS_Lotti_Testata.GetByCodiceDitta(CodiceAnagraficaDittaImprontaInf);
                ClsASLottiTestata_Collection ClsASLotti_Coll = new ClsASLottiTestata_Collection();

                if (dbColl != null)
                {
                    foreach (DB.AS_Lotti_Testata dbEl in dbColl)
                    {
                        ClsASLotti_Coll.Add(GetDB(dbEl));
                    }
                }
                return ClsASLotti_Coll;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Limited to the current company. A missing result gives an empty collection, while an
        /// exception gives null.
        /// </summary>
        public static ClsASLottiTestata_Collection GetbyCodDescrittivo(string CodDescrittivo)
        {
            string NomeFunzione = "GetbyCodDescrittivo";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata_Collection dbColl = DB.AS_Lotti_Testata.GetbyCodDescrittivo(ClsFramework.CodiceDitta, CodDescrittivo);
                ClsASLottiTestata_Collection ClsASLotti_Coll = new ClsASLottiTestata_Collection();

                if (dbColl != null)
                {
                    foreach (DB.AS_Lotti_Testata dbEl in dbColl)
                    {
                        ClsASLotti_Coll.Add(GetDB(dbEl));
                    }
                }
                return ClsASLotti_Coll;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Uses the code passed in rather than this instance's values, and returns the 1900
        /// sentinel when the DB call throws.
        /// </summary>
        public DateTime GetDataUltimaModifica(string CodiceDescrittivo)
        {
            string NomeFunzione = "GetDataUltimaModifica";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return DB.AS_Lotti_Testata.ControlloDataUltimaModifica(CodiceDescrittivo);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return Convert.ToDateTime("01/01/1900");
            }
        }
     
        /// <summary>
        /// True only when the DB returns at least one row for the company and state. Errors are
        /// reported and read as false.
        /// </summary>
        public static bool EsistenzaByCodiceDittaBusinessStato(object par_CodiceDitta, object Stato)
        {
            string NomeFunzione = "GetByCodiceDittaBusiness";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata_Collection dbColl = DB.AS_Lotti_Testata.GetByCodiceDittaBusiness(par_CodiceDitta, Stato);
                ClsASLottiTestata_Collection ClsASLotti_Coll = new ClsASLottiTestata_Collection();

                if (dbColl != null && dbColl.Count > 0)
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// collOut is replaced with an empty collection before the query, so on failure the caller
        /// gets an empty collection and the message in Error. Error is left untouched on success.
        /// </summary>
        public static Boolean GetAllLottiChiusi(ref ClsASLottiTestata_Collection collOut, ref string Error)
        {
            string NomeFunzione = "GetAllLottiChiusi";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);

            collOut = new ClsASLottiTestata_Collection();
            try
            {
                DB.AS_Lotti_Testata_Collection dataColl = DB.AS_Lotti_Testata.GetAllCollection(ClsFramework.CodiceDitta,"C");

                if (dataColl != null)
                {
                    foreach (DB.AS_Lotti_Testata lotti in dataColl)
                    {
                        collOut.Add(GetDB(lotti));
                    }
                }
                return true;

            }
            catch (Exception ex)
            {
                Error = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Same contract as GetAllLottiChiusi, using the DB query for signed or archived lots of
        /// the current company.
        /// </summary>
        public static Boolean GetAllLottiFirmati(ref ClsASLottiTestata_Collection collOut, ref string Error)
        {
            string NomeFunzione = "GetAllLottiFirmati";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);

            collOut = new ClsASLottiTestata_Collection();
            try
            {
                DB.AS_Lotti_Testata_Collection dataColl = DB.AS_Lotti_Testata.GetAllFirmatiOrArchiviati(ClsFramework.CodiceDitta);

                if (dataColl != null)
                {
                    foreach (DB.AS_Lotti_Testata lotti in dataColl)
                    {
                        collOut.Add(GetDB(lotti));
                    }
                }
                return true;
                
            }
            catch (Exception ex)
            {
                Error = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Passes the filter text with the current company to the DB layer; empty collection when
        /// nothing matches, null on exception.
        /// </summary>
        public static ClsASLottiTestata_Collection GetbyFiltroCodLotti(string FiltroIn)
        {
            string NomeFunzione = "GetbyFiltroCodLotti";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata_Collection dbColl = DB.AS_Lotti_Testata.GetbyFiltroCodLotti(ClsFramework.CodiceDitta , FiltroIn);
                ClsASLottiTestata_Collection ClsASLotti_Coll = new ClsASLottiTestata_Collection();

                if (dbColl != null)
                {
                    foreach (DB.AS_Lotti_Testata dbEl in dbColl)
                    {
                        ClsASLotti_Coll.Add(GetDB(dbEl));
                    }
                }
                return ClsASLotti_Coll;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Every lot of the current company; null only when an exception occurs.
        /// </summary>
        public static ClsASLottiTestata_Collection GetAllCollection()
        {
            string NomeFunzione = "GetAllCollection";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata_Collection dbColl = DB.AS_Lotti_Testata.GetAllCollection(ClsFramework.CodiceDitta);
                ClsASLottiTestata_Collection ClsASLotti_Coll = new ClsASLottiTestata_Collection();

                if (dbColl != null)
                {
                    foreach (DB.AS_Lotti_Testata dbEl in dbColl)
                    {
                        ClsASLotti_Coll.Add(GetDB(dbEl));
                    }
                }
                return ClsASLotti_Coll;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// ValidaAperturaLotto treats any non-null result as a lot that blocks reopening; null also
        /// comes back when the lookup throws.
        /// </summary>
        public static ClsASLottiTestata GetByTipoDocumentoClasseRagg(int TipoDocumento, string ClasseRaggruppamento)
        {
            string NomeFunzione = NomeClasse;
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata dbLotti_Testata = DB.AS_Lotti_Testata.GetByTipoDocumentoClasseRagg(ClsFramework.CodiceDitta, TipoDocumento, ClasseRaggruppamento);
                if (dbLotti_Testata != null)
                {
                    return GetDB(dbLotti_Testata);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Looks up the lot before this one with the same company, type and class. The two bools
        /// decide whether each break value is added to the lookup. ValidaChiusuraLotto passes true
        /// for each field flagged CampoControlloProgrLottoPrecedenti.
        /// </summary>
        public ClsASLottiTestata GetPrecedente(bool AddValoreRottura1, object parValoreCampoRottura, bool AddValoreRottura2, object parValoreCampoRottura2)
        {
            string NomeFunzione = NomeClasse;
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata dbLotti_Testata = DB.AS_Lotti_Testata.GetPrecedente(ClsFramework.CodiceDitta,this.TipoDocumento
                                                                                       ,this.ClasseRaggruppamento, this.Codice, AddValoreRottura1
                                                                                       ,parValoreCampoRottura, AddValoreRottura2, parValoreCampoRottura2);
                if (dbLotti_Testata != null)
                {
                    return GetDB(dbLotti_Testata);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Mirror of GetPrecedente for the following lot, with the same key values and break-value
        /// switches.
        /// </summary>
        public ClsASLottiTestata GetSuccessivo(bool AddValoreRottura1, object parValoreCampoRottura, bool AddValoreRottura2, object parValoreCampoRottura2)
        {
            string NomeFunzione = NomeClasse;
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata dbLotti_Testata = DB.AS_Lotti_Testata.GetSuccessivo(ClsFramework.CodiceDitta, this.TipoDocumento
                                                                 , this.ClasseRaggruppamento, this.Codice, AddValoreRottura1
                                                                ,parValoreCampoRottura, AddValoreRottura2, parValoreCampoRottura2);
                if (dbLotti_Testata != null)
                {
                    return GetDB(dbLotti_Testata);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }
        
        /// <summary>
        /// The bool result and the ref flag are both set by the DB layer; nothing is caught here,
        /// so exceptions reach the caller.
        /// </summary>
        public static Boolean ControlloLottiFirmatiPerGenerazImprontaInformatica(int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, ref Boolean bTuttiLottiFirmati)
        {
            return DB.AS_Lotti_Testata.ControlloLottiFirmatiPerGenerazImprontaInformatica(annoFiscale, codiceDitta, codAnagrafeDittaImprInf, ref bTuttiLottiFirmati);
        }

        /// <summary>
        /// Direct pass-through to the DB layer, exceptions included.
        /// </summary>
        public static Boolean VerificaEsistenzaLottiConCodiceAnagrafeDittaImprInfBlank(int annoFiscale, string codiceDitta, ref Boolean bLottiSenzaAnagraficaDittaEsistenti)
        {
            return DB.AS_Lotti_Testata.VerificaEsistenzaLottiConCodiceAnagrafeDittaImprInfBlank(annoFiscale, codiceDitta, ref bLottiSenzaAnagraficaDittaEsistenti);
        }

        /// <summary>
        /// Copies each DB row through GetDB. An empty collection means no lots, and null means the
        /// query threw.
        /// </summary>
        public static ClsASLottiTestata_Collection GetListaLottiPerGenerazImprontaInformatica(int annoFiscale, string CodiceDitta, string codAnagrafeDittaImprInf)
        {
            string NomeFunzione = "GetListaLottiPerGenerazImprontaInformatica";
            string Risultato = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_Lotti_Testata_Collection dbColl = DB.AS_Lotti_Testata.GetListaLottiPerGenerazImprontaInformatica(annoFiscale,CodiceDitta,codAnagrafeDittaImprInf);
                ClsASLottiTestata_Collection ClsASLotti_Coll = new ClsASLottiTestata_Collection();

                if (dbColl != null)
                {
                    foreach (DB.AS_Lotti_Testata dbEl in dbColl)
                    {
                        ClsASLotti_Coll.Add(GetDB(dbEl));
                    }
                }
                return ClsASLotti_Coll;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Risultato, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Direct pass-through returning the DB list of category codes; exceptions are not caught
        /// here.
        /// </summary>
        public static List<int> GetCategorieLottiDiUnaTipologiaImprontaInformatica(int annoImpostaImprontaInf, string codiceDitta, string codiceAnagraficaDittaImprontaInf, int tipoDocImprontaInf)
        {

            return DB.AS_Lotti_Testata.GetCategorieLottiDiUnaTipologiaImprontaInformatica(annoImpostaImprontaInf, codiceDitta, codiceAnagraficaDittaImprontaInf, tipoDocImprontaInf);
        }

        /// <summary>
        /// True when the lot has no body rows or every document is signed. False at the first
        /// unsigned document, with Errore left empty, or after an exception, with Errore set to its
        /// text, so an empty Errore tells the two false cases apart.
        /// </summary>
        public static Boolean chekFileNonFirmatiLotti(int codLotto, ref string Errore)
        {
            Errore = "";
            try
            {
                ClsASLottiCorpo_Collection collLotti =  ClsASLottiCorpo.GetByLotto(codLotto);

                if (collLotti == null)
                    return true;


                if (collLotti.Count == 0)
                    return true;

                foreach(ClsASLottiCorpo itemLoto in collLotti)
                {
                    ClsDocumento itemDoc = ClsDocumento.GetDocumentoById(itemLoto.CodCategoria.Value, itemLoto.CodCampo.Value, false);
                    if (!itemDoc.IsFirmato)
                    {
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }
    }
}
