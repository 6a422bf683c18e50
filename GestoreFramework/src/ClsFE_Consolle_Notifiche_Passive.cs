/*
 * Wraps the rows of a passive SDI notification console table, one instance per row.
 * ValorizzaRecord and ValorizzaClasseByDB copy each instance to and from the DB-layer record;
 * SyncroPec is a bool here and "S"/"N" in the record. Writes and deletes report problems by
 * appending text to a ref string and returning false, while the static queries report exceptions
 * through ClsGestioneMessaggi as fatal errors and return null. AggiornaNotifica is the intake
 * path: InsertFileNotificaPassiva first stores the notification's EML file as a document in the
 * configured notification category, then a row pointing at that document by category and key is
 * inserted. Delete follows the same link backwards, removing the linked document before the row,
 * and only when the current user is the document's creator.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using DB;
using AccessoDB;
using Utility;
using GestoreMessaggi;
using System.IO;
using System.Xml;
using GestoreFiles;
using ZalvoLia;

namespace GestoreFramework
{
    /// <summary>
    /// One instance per notification row; the properties pass straight through to their backing
    /// fields with no checks, so null values reach the DB record unchanged.
    /// </summary>
    public class ClsFE_Consolle_Notifiche_Passive : Cls_Base
    {
        #region Enumeratori e variabili

        //chiave primaria
        private int? _Id_Notifica;
        private string _CodiceDitta;
        private string _NomeFattura;
        private string _Id_Sdi;
        private int? _CodiceCategoria;
        private int? _ChiaveRecordCategoria;
        private string _Tipo;
        private DateTime? _DataArrivoMail;
        private string _FileXml;
        private short? _TipoPec;
        private string _Oggetto;
        private short? _TipoSDI;
        private string _Errori;
        private string _Descrizione;
        private string _U_IdNotifica;
        private string _MessaggeId;
        private string _Obsoleta;
        private bool _SyncroPec;

        private const string NomeClasse = "ClsFE_Consolle_Notifiche_Passive";

        #endregion
        #region Proprieta

        public int? Id_Notifica
        {
            get { return _Id_Notifica; }
            set { _Id_Notifica = value; }
        }

        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        public string NomeFattura
        {
            get { return _NomeFattura; }
            set { _NomeFattura = value; }
        }

        public string Id_Sdi
        {
            get { return _Id_Sdi; }
            set { _Id_Sdi = value; }
        }

        public int? CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }

        public int? ChiaveRecordCategoria
        {
            get { return _ChiaveRecordCategoria; }
            set { _ChiaveRecordCategoria = value; }
        }

        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }

        public DateTime? DataArrivoMail
        {
            get { return _DataArrivoMail; }
            set { _DataArrivoMail = value; }
        }
       
        public string FileXml
        {
            get { return _FileXml; }
            set { _FileXml = value; }
        }

        public short? TipoPec
        {
            get { return _TipoPec; }
            set { _TipoPec = value; }
        }

        public string Oggetto
        {
            get { return _Oggetto; }
            set { _Oggetto = value; }
        }

        public short? TipoSDI
        {
            get { return _TipoSDI; }
            set { _TipoSDI = value; }
        }

        public string Errori
        {
            get { return _Errori; }
            set { _Errori = value; }
        }

        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        public string U_IdNotifica
        {
            get { return _U_IdNotifica; }
            set { _U_IdNotifica = value; }
        }

        public string MessaggeId
        {
            get { return _MessaggeId; }
            set { _MessaggeId = value; }
        }

        public string Obsoleta
        {
            get { return _Obsoleta; }
            set { _Obsoleta = value; }
        }

        public bool SyncroPec
        {
            get { return _SyncroPec; }
            set { _SyncroPec = value; }
        }
        #endregion

        #region Costruttori e distruttori

        public ClsFE_Consolle_Notifiche_Passive()
        {
        }

        public ClsFE_Consolle_Notifiche_Passive(object senderPerGestore)
            : base(senderPerGestore)
        { }

        #endregion

        #region Procedure e Funzioni di utilità generale

        /// <summary>
        /// Builds a new DB record from the current property values; every write method goes through
        /// it, so a property added here must also be added to ValorizzaClasseByDB to survive a
        /// round trip.
        /// </summary>
        private DB.FE_Consolle_Notifiche_Passive ValorizzaRecord()
        {
            DB.FE_Consolle_Notifiche_Passive objDb = new FE_Consolle_Notifiche_Passive();
            objDb.Id_Notifica = Id_Notifica;
            objDb.CodiceDitta = CodiceDitta;
            objDb.NomeFattura = NomeFattura;
            objDb.Id_Sdi = Id_Sdi;
            objDb.CodiceCategoria = CodiceCategoria;
            objDb.ChiaveRecordCategoria = ChiaveRecordCategoria;
            objDb.Tipo = Tipo;
            objDb.DataArrivoMail = DataArrivoMail;
            objDb.FileXml = FileXml;
            objDb.TipoPec = TipoPec;
            objDb.Oggetto = Oggetto;
            objDb.TipoSDI = TipoSDI;
            objDb.Errori = Errori;
            objDb.Descrizione = Descrizione;
            objDb.U_IdNotifica = U_IdNotifica;
            objDb.MessaggeId = MessaggeId;
            objDb.Obsoleta = Obsoleta;
            // True is written as "S" and false as "N".
            objDb.SyncroPec = SyncroPec ? "S" : "N";
            return objDb;
        }

        /// <summary>
        /// Inverse of ValorizzaRecord, used by every query to turn each DB record into a new
        /// instance.
        /// </summary>
        private static ClsFE_Consolle_Notifiche_Passive ValorizzaClasseByDB(FE_Consolle_Notifiche_Passive objDb)
        {
            ClsFE_Consolle_Notifiche_Passive objClasse = new ClsFE_Consolle_Notifiche_Passive();
            objClasse.Id_Notifica = objDb.Id_Notifica;
            objClasse.CodiceDitta = objDb.CodiceDitta;
            objClasse.NomeFattura = objDb.NomeFattura;
            objClasse.Id_Sdi = objDb.Id_Sdi;
            objClasse.CodiceCategoria = objDb.CodiceCategoria;
            objClasse.ChiaveRecordCategoria = objDb.ChiaveRecordCategoria;
            objClasse.Tipo = objDb.Tipo;
            objClasse.DataArrivoMail = objDb.DataArrivoMail;
            objClasse.FileXml = objDb.FileXml;
            objClasse.TipoPec = objDb.TipoPec;
            objClasse.Oggetto = objDb.Oggetto;
            objClasse.TipoSDI = objDb.TipoSDI;
            objClasse.Errori = objDb.Errori;
            objClasse.Descrizione = objDb.Descrizione;
            objClasse.U_IdNotifica = objDb.U_IdNotifica;
            objClasse.MessaggeId = objDb.MessaggeId;
            objClasse.Obsoleta = objDb.Obsoleta;
            // Only the exact string "S" reads back as true; "N", null, lowercase "s" or any other
            // value give false.
            objClasse.SyncroPec = (objDb.SyncroPec == "S" ? true : false);
            return objClasse;
        }

        #endregion

        #region Metodi Generali Struttura

        /// <summary>
        /// Inserts the row under a newly computed key and, on success, copies that key back into
        /// Id_Notifica so the caller can use it.
        /// </summary>
        public bool Insert(ref string strError)
        {

            string enum_chiamata_classe = "Insert";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
                DB.FE_Consolle_Notifiche_Passive objDB = this.ValorizzaRecord();
                // The key is the current maximum plus one, e.g. a maximum of 41 gives 42; any
                // Id_Notifica already set on the instance is replaced.
                objDB.Id_Notifica = DB.FE_Consolle_Notifiche_Passive.GetMaxCodice() + 1;
                // The DB layer signals failure with -1; any other return value counts as success.
                if (objDB.Insert() != -1)
                {
                    this.Id_Notifica = objDB.Id_Notifica;
                    return true;
                }
                // Messages are appended to strError rather than assigned, so one string can
                // collect text from several calls.
                strError += "Errore nel salvataggio dei dati della consolle notifiche passive. ";
                return false;
            }

            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della consolle. Err: " + ex.Message;
                return false;

            }

        }

        /// <summary>
        /// Passes every current property to the DB record's Update, so properties left unset go as
        /// null; it returns true whenever Update does not throw.
        /// </summary>
        public bool Update(ref string strError)
        {
            string enum_chiamata_classe = "Update";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
                DB.FE_Consolle_Notifiche_Passive objDB = this.ValorizzaRecord();
                objDB.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }
        
        /// <summary>
        /// Loads the row by key and hands off to the instance Delete; an id with no row gives an
        /// empty instance, whose null category fields make Delete return false.
        /// </summary>
        public static bool Delete(int idNotifica, ref string strError)
        {
            ClsFE_Consolle_Notifiche_Passive nServ=ClsFE_Consolle_Notifiche_Passive.GetByPk(idNotifica);
            return nServ.Delete(ref strError);
        }

        public bool Delete(ref string strError)
        {
            string enum_chiamata_classe = "Delete";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {

                // Files are deleted unless the parameters say otherwise. CancellaRevisioni equal
                // to NonCancellareFili keeps them, and so does NonCancellareFinoABaseLine when
                // CancellaRevisioniBatch is NonCancellareFili; any other combination deletes them.
                bool bDeleteFile = true;
                if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.NonCancellareFili)
                    bDeleteFile = false;
                if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.NonCancellareFinoABaseLine &&
                    ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.NonCancellareFili)
                    bDeleteFile = false; 

                //bisogna prima vedere se il documento di referimento alla notifica esiste, perchè se non esiste la notifica causa errore
                //se non esiste non ho nessun referimento in documentale 
                if (this.CodiceCategoria.HasValue && this.ChiaveRecordCategoria.HasValue)
                {
                    // The row and its document are removed only when the current user has Creatore
                    // permission on the linked document; otherwise the method returns false
                    // without adding anything to strError.
                    if (ClsDocumento.GetPermessoDocumento(this.CodiceCategoria.Value, this.ChiaveRecordCategoria.Value) == Utility.ClsStrutture.enumPermessi.Creatore)
                    { 
                        // The message mode is switched to Nascosti around the lookup so that a
                        // missing document raises no visible messages, then restored to the saved
                        // value.
                        Utility.ClsStrutture.enumMessaggeType mType = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
                        GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                        GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Nascosti;
                        ClsDocumento objDoc = ClsDocumento.GetDocumentoById(this.CodiceCategoria.Value, this.ChiaveRecordCategoria.Value, ClsFramework.CodiceDitta, false, false);
                        GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = mType;
                        
                        //quando objDOc e null , vuol dire che è gia stato cancellato 
                        if(objDoc!=null)
                        {
                            string strErr="";
                            // A failed document deletion stops here, leaving the row in place, and
                            // passes the document layer's error text to the caller.
                            if (!objDoc.CancellaDocumento(bDeleteFile, true, true, true, out strErr))
                            {
                                strError += strErr;
                                return false;
                            }
                        }
                        // The row is deleted after the document, so on success both are gone; when
                        // the document was already missing, only the row is removed.
                        DB.FE_Consolle_Notifiche_Passive objDB = this.ValorizzaRecord();
                        objDB.Delete();
                        return true;
                    }
                }
                // Reached when the notification has no category or key, or when the user is not
                // the creator.
                return false;
            }
            catch (Exception ex)
            {
                strError += "Errore nella Cancellazione dei dati della consolle. Err: " + ex.Message;
                return false;
            }

        }

        /// <summary>
        /// Returns an empty instance with all properties null when no row has this key; it returns
        /// null only after an exception, which is reported as a fatal error.
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Passive GetByPk(int id)
        {
            string enum_chiamata_classe = "GetAllCollection";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {

                DB.FE_Consolle_Notifiche_Passive objDB=DB.FE_Consolle_Notifiche_Passive.GetByPk(id);
				ClsFE_Consolle_Notifiche_Passive objClasse=new ClsFE_Consolle_Notifiche_Passive();
                if (objDB != null)
                {
                    objClasse = ValorizzaClasseByDB(objDB);
                }
                return objClasse;
            }

            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, s_chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.erroreFatale);
                return null;

            }
        }
        
        /// <summary>
        /// Unlike GetByU_IdNotifica, this returns null rather than an empty collection when the DB
        /// layer returns null, so callers must handle both null and empty.
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Passive_Collection GetByPkNomeFatturaId_Sdi(object NomeFattura, object Id_Sdi)
        {
            string enum_chiamata_classe = "GetAllCollection";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
                DB.FE_Consolle_Notifiche_Passive_Collection objDB = DB.FE_Consolle_Notifiche_Passive.GetByPkNomeFatturaId_Sdi(NomeFattura, Id_Sdi);
                ClsFE_Consolle_Notifiche_Passive_Collection objClasse = new ClsFE_Consolle_Notifiche_Passive_Collection();
                if (objDB != null)
                {
                    foreach (DB.FE_Consolle_Notifiche_Passive objDB2 in objDB)
                    {
                        objClasse.Add(ValorizzaClasseByDB(objDB2));
                    }
                    return objClasse;
                }
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, s_chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.erroreFatale);
                return null;

            }
        }
        
        
        /// <summary>
        /// Filters by the category and key of the linked document, with the same null-versus-empty
        /// behaviour as GetByPkNomeFatturaId_Sdi.
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Passive_Collection GetByPkDocumento(object idCategoria, object idDocumento)
        {
            string enum_chiamata_classe = "GetAllCollection";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
                DB.FE_Consolle_Notifiche_Passive_Collection objDB = DB.FE_Consolle_Notifiche_Passive.GetByPkDocumento(idCategoria, idDocumento);
                ClsFE_Consolle_Notifiche_Passive_Collection objClasse = new ClsFE_Consolle_Notifiche_Passive_Collection();
                if (objDB != null)
                {
                    foreach (DB.FE_Consolle_Notifiche_Passive objDB2 in objDB)
                    {
                        objClasse.Add(ValorizzaClasseByDB(objDB2));
                    }
                    return objClasse;
                }
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, s_chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.erroreFatale);
                return null;

            }
        }

        /// <summary>
        /// Returns a collection, possibly empty, in every case except an exception, when it returns
        /// null.
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Passive_Collection GetByU_IdNotifica(string U_IdNotifica)
        {
            string enum_chiamata_classe = "GetAllCollection";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
                DB.FE_Consolle_Notifiche_Passive_Collection objDB = DB.FE_Consolle_Notifiche_Passive.GetByU_IdNotifica(U_IdNotifica);
                ClsFE_Consolle_Notifiche_Passive_Collection objClasse = new ClsFE_Consolle_Notifiche_Passive_Collection();
                if (objDB != null)
                {
                    foreach (DB.FE_Consolle_Notifiche_Passive objDB2 in objDB)
                    {
                        objClasse.Add(ValorizzaClasseByDB(objDB2));
                    }
                }
                return objClasse;
            }

            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, s_chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.erroreFatale);
                return null;
            }
        }

        /// <summary>
        /// Saves the file at pathFile as a new document in the notification category and returns
        /// its category and document key through the ref parameters. On failure strErrori explains
        /// why, and idDocumento keeps the value passed in, except when no category is configured,
        /// where it is set to 0.
        /// </summary>
        private static bool InsertFileNotificaPassiva(string pathFile, ref int idCategoria, ref int idDocumento, bool bMantieniFile, ref string strErrori)
        {
            try
            {
                idCategoria = ClsParametri.getIdCategoriaNotifichePassive();
                // A category code of 0 means none is configured, so nothing is saved.
                if (idCategoria == 0)
                {
                    idDocumento = 0;
                    strErrori = "Categorie notifiche passive non associata.";
                    return false;
                }

                ChilkatWrapper.EmailWrapper objMail = new ChilkatWrapper.EmailWrapper(UtilityBF.PathChilkat());            
                ClsDocumento objDoc = null;
                // When the file loads as an EML, the document is created with the mail's date,
                // body, subject, sender and message ID attached through ClsOutlook; otherwise a
                // plain document is created in the same category.
                if (objMail.LoadEml(pathFile))
                {
                    ClsOutlook objOutlook = new ClsOutlook();
                    objOutlook.Data = objMail.LocalDate;
                    objOutlook.Testo = objMail.Body;
                    objOutlook.Oggetto = objMail.Subject;
                    objOutlook.Mittente = objMail.FromAddress;
                    objOutlook.IdMsgOutlook = objMail.GetHeaderFieldMessageID;

                    for (int j = 0; j < objMail.NumTo; j++)
                    {
                        objOutlook.Destinatario += objMail.GetTo(j) + ";";
                    }
                    objOutlook.Destinatario = objMail.FromAddress;
                    objOutlook.Tipo = "INGRESSO";
                    objDoc = ClsDocumento.GetDocumentoById(idCategoria, 0, ClsFramework.CodiceDitta, true, objOutlook, false);
                }
                else
                {
                    objDoc = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                }

                // The file content is loaded into the document and its full path and file name are
                // set before saving; MantieniFileOriginale comes from bMantieniFile, which
                // AggiornaNotifica passes as true.
                objDoc.LoadStreamFromfile(pathFile);
                objDoc.PathCompletoFile = pathFile;

                string nomefile = ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                objDoc.SetNomeFile(nomefile);

                objDoc.MantieniFileOriginale = (bMantieniFile);

                Utility.ClsStrutture.enumMessaggeType messaggeType = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
                // Messages are hidden and the error list cleared before SalvaDocumento, so any
                // errors it raises can be read back from the list and copied into strErrori, one
                // per line, instead of being shown.
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.Nascosti;

                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                if ( !objDoc.SalvaDocumento())
                {
                    List<ClsErrore> lstErrori = GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (lstErrori != null) { foreach (ClsErrore objErr in lstErrori)
                            strErrori += objErr.Descrizione + Environment.NewLine; }
                    GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = messaggeType;
                    return false;
                }
                // On the success path too, the list is cleared and the previous message mode
                // restored.
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = messaggeType;

                // The key assigned by the save is returned to the caller as idDocumento.
                idDocumento = objDoc.IdDocumento.Value;
                return true;
            }
            catch (Exception ex)
            {
                strErrori += "errore nella funzione di inserimento file. Err:" + ex.Message;
                return false;
            }
        }


        /// <summary>
        /// Records one SDI notification by storing its EML as a document and then inserting a
        /// console row linked to it; on any failure it returns false with strerrore replaced, not
        /// appended to.
        /// </summary>
        public static bool AggiornaNotifica(DatiNotificheSdi nSDI, ref string strerrore)
        {
            // Header block with the notification type, invoice name, SDI id and file paths; it is
            // placed before every error text this method returns.
            string strLogSuccess = String.Format(@"
-----------------------------------------------
Notifica SDI
Tipo notifica: {0}
Fattura di riferimento: {1}
Id SDI: {2}
Path file EML: {3}
Path file XML: {4}", 
                nSDI.tipo.ToString(), Path.GetFileNameWithoutExtension(nSDI.nomeFileFattura), 
                nSDI.idSdi, nSDI.pathFileEml, nSDI.pathFileXml);

            try
            {
                string strTmp = "";

                // Invoice name without its extension, used as NomeFattura when nSDI carries no
                // fatturaPassiva.
                string strNomeFileTmp = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nSDI.nomeFileFattura);
                if (!string.IsNullOrEmpty(nSDI.nomeFileFattura))
                    if (nSDI.nomeFileFattura.Count(x => x == '.') == 1)
                        strTmp = nSDI.nomeFileFattura;

                // The notification type's numeric value, stored later as a short in TipoSDI.
                int iTipoSDI = Convert.ToInt32(nSDI.tipo);
                string xmlNotLav = "";
                // The XML is parsed and written out again with OuterXml, so malformed XML throws
                // and ends in the catch; when the file does not exist, FileXml stays an empty
                // string.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nSDI.pathFileXml))
                {
                    XmlDocument objXmlNotLav = new XmlDocument();
                    objXmlNotLav.Load(nSDI.pathFileXml); xmlNotLav = objXmlNotLav.OuterXml;
                }

                string strErrori = "";
                // Non-empty error strings are joined one per line, e.g. {"A", "", "B"} gives "A",
                // newline, "B", newline.
                if (nSDI.errori != null)
                    foreach (string strErroreTmp in nSDI.errori)
                        if (!string.IsNullOrEmpty(strErroreTmp))
                            strErrori += strErroreTmp + Environment.NewLine;

                int codiceCategoria = 0; int chiave = 0; string strErrori2 = "";
                // The document must exist before the row, because its category and key are stored
                // in CodiceCategoria and ChiaveRecordCategoria.
                if (!InsertFileNotificaPassiva(nSDI.pathFileEml, ref codiceCategoria, ref chiave, true, ref strErrori2))
                {
                    strerrore = strLogSuccess + Environment.NewLine + "Errore in salvataggio notifica nella categoria delle notifiche: " + strErrori2;
                    return false;
                }

                // New rows are always type "F", Obsoleta "N" and SyncroPec false, with CodiceDitta
                // taken from ClsFramework.CodiceDitta.
                ClsFE_Consolle_Notifiche_Passive notSDI = new ClsFE_Consolle_Notifiche_Passive()
                {
                    CodiceDitta = ClsFramework.CodiceDitta,
                    NomeFattura = nSDI.fatturaPassiva != null ? nSDI.fatturaPassiva.nomeFileNoExt : strNomeFileTmp,
                    Id_Sdi = nSDI.idSdi,
                    CodiceCategoria = codiceCategoria,
                    ChiaveRecordCategoria = chiave,
                    Tipo = "F",
                    DataArrivoMail = nSDI.dataArrivoMail,
                    FileXml = xmlNotLav,
                    TipoSDI = (short)iTipoSDI,
                    Errori = strErrori,
                    Descrizione = nSDI.descrizione,

                    U_IdNotifica = nSDI.uniqueMessageId_EmailNotifica,
                    Obsoleta = "N",
                    SyncroPec = false
                };

                // If this insert fails, the document saved above stays in its category; the
                // returned text names the table step, so the two kinds of failure can be told
                // apart.
                if (!notSDI.Insert(ref strErrori2))
                {
                    strerrore = strLogSuccess + Environment.NewLine + "Errore in salvataggio notifica nella tabella BF delle notifiche: " + strErrori2;
                    return false;
                }

                return true;

            }
            catch (Exception ex)
            {
                // An exception returns the header followed by the full exception text, stack trace
                // included.
                strerrore = strLogSuccess + ex.ToString();
                return false;
            }
        }

        #endregion
    }

    #region Classe strongly type relativa alla collection

    /// <summary>
    /// Typed list of notifications; TotaleRighePerPaginazione holds a total row count for paging,
    /// which the queries in this file leave at 0.
    /// </summary>
    [Serializable]
    public class ClsFE_Consolle_Notifiche_Passive_Collection : System.Collections.Generic.List<ClsFE_Consolle_Notifiche_Passive>
    {
        private int _totaleRighePerPaginazione;

        public ClsFE_Consolle_Notifiche_Passive_Collection () : base() 
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

       
    }

    #endregion


}
