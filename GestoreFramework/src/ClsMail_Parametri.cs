/*
 * Holds one mailbox configuration and moves it to and from DB.Mail_Parametri records. The
 * configuration covers the IMAP address, port, mailbox, sender, credentials, company code and
 * category code. Writes go through ValorizzaRecord, which copies the properties into a new DB
 * record and replaces the password with the output of ClsEncryptionSecurity.EncryptDataDouble.
 * Reads go through ValorizzaClasseByDB, which fills defaults for null columns and decodes the
 * password according to Converita. Insert, Update and Delete report failure through their result
 * plus an err string, while the static loaders report exceptions to
 * ClsGestioneMessaggi.GeneraErrore and return null.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsMail_Parametri : Cls_Base
    {
        private int _IdMailParametri;
        private string _userName;
        private string _password;
        private string _indirizzoMittente;
        private string _imapAddress;
        /// <summary>
        /// Kept as text, and Valida only checks that it is non-empty, so no numeric range is
        /// enforced here.
        /// </summary>
        private string _imapPort;
        private string _mailbox;
        private int _NumeroGiorniRecuperoEmail;
        private int _CodCategoria;
        private string _CodiceDitta;
        private DateTime _DataUltimoAggiornamento;
        private DateTime _DataFineAggiornamento;
        private int _ProtocolloSmtp;
        /// <summary>
        /// Chooses how ValorizzaClasseByDB decodes the stored password: 2 runs
        /// ClsEncryptionSecurity.DecryptData, 1 runs ClsCrypt.GetPasswordDecrypt, and any other
        /// value, null included, leaves the password as read.
        /// </summary>
        private int? _Converita;
        private bool _Selezionato;

        private const string NomeClasse = "ClsMail_Parametri";

        #region Proprietà

        public int IdMailParametri
        {
            get { return _IdMailParametri; }
            set { _IdMailParametri = value; }
        }
        public string userName
        {
            get { return _userName; }
            set { _userName = value; }
        }
        public string password
        {
            get { return _password; }
            set { _password = value; }
        }
        public string indirizzoMittente
        {
            get { return _indirizzoMittente; }
            set { _indirizzoMittente = value; }
        }

        public string imapAddress
        {
            get { return _imapAddress; }
            set { _imapAddress = value; }
        }

        public string imapPort
        {
            get { return _imapPort; }
            set { _imapPort = value; }
        }
        public string mailbox
        {
            get { return _mailbox; }
            set { _mailbox = value; }
        }
        public int NumeroGiorniRecuperoEmail
        {
            get { return _NumeroGiorniRecuperoEmail; }
            set { _NumeroGiorniRecuperoEmail = value; }
        }
        public int CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }
        public DateTime DataUltimoAggiornamento
        {
            get { return _DataUltimoAggiornamento; }
            set { _DataUltimoAggiornamento = value; }
        }
        public bool Selezionato
        {
            get { return _Selezionato; }
            set { _Selezionato = value; }
        }

        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        public DateTime DataFineAggiornamento
        {
            get
            {
                // Fills an unset date with the current time on first read, so later reads return
                // that same instant rather than a new one; assigning DateTime.MinValue makes the
                // next read take the current time again.
                if (_DataFineAggiornamento == DateTime.MinValue)
                    _DataFineAggiornamento = DateTime.Now;
                return _DataFineAggiornamento;
            }
            set { _DataFineAggiornamento = value; }
        }

        public int ProtocolloSmtp
        {
            get { return _ProtocolloSmtp; }
            set { _ProtocolloSmtp = value; }
        }

        public int? Converita
        {
            get { return _Converita; }
            set { _Converita = value; }
        }

        #endregion
        #region Costruttori e distruttori

        public ClsMail_Parametri()
        {
        }

        public ClsMail_Parametri(object senderPerGestore) : base(senderPerGestore)
        {}

        #endregion

        #region Private methods

        /// <summary>
        /// Builds a fresh DB record from the current properties for Insert, Update and Delete;
        /// Selezionato and DataFineAggiornamento are not carried over.
        /// </summary>
        private DB.Mail_Parametri ValorizzaRecord()
        {
            DB.Mail_Parametri objDB = new DB.Mail_Parametri();

            objDB.IdMailParametri = IdMailParametri;
            objDB.userName = userName;
            objDB.password = password;
            string strC="";
            string strp = "";
            // When EncryptDataDouble returns true, the text it puts in strp replaces the password
            // and Converita becomes 2; when it returns false, the plain password stays in the
            // record.
            if (ClsEncryptionSecurity.EncryptDataDouble(objDB.password, ref strp, ref strC))
            {
                objDB.password = strp;
                objDB.Converita = 2;
            }
            objDB.indirizzoMittente = indirizzoMittente;
            objDB.imapAddress = imapAddress;
            objDB.imapPort = imapPort;
            objDB.mailbox = mailbox;
            objDB.NumeroGiorniRecuperoEmail = NumeroGiorniRecuperoEmail;
            objDB.CodCategoria = CodCategoria;
            objDB.DataUltimoAggiornamento = DataUltimoAggiornamento;
            // se la data è minore di 01/01/1900, la metto in tale data perchè
            // sennò il sqlDateTime non la accetta.
            DateTime primoGenn1900 = new DateTime(1900, 01, 01);
            // For example, an unset DateTime.MinValue (year 1) is stored as 1900-01-01.
            if (objDB.DataUltimoAggiornamento < primoGenn1900)
            {
                objDB.DataUltimoAggiornamento = primoGenn1900;
            }
            objDB.CodiceDitta = CodiceDitta;
            objDB.ProtocolloSmtp = ProtocolloSmtp;
            // Keeps the 2 set by a successful encryption; otherwise the in-memory Converita is
            // copied, so the record carries the property's own value.
            if (objDB.Converita != 2)
                objDB.Converita = Converita;
            return objDB;
        }

        /// <summary>
        /// Turns a DB row into a business object, filling defaults for nullable columns. A null
        /// password becomes an empty string, a null ProtocolloSmtp becomes 0, and a null
        /// DataUltimoAggiornamento becomes 1900-01-01, the same floor ValorizzaRecord applies when
        /// writing.
        /// </summary>
        private static ClsMail_Parametri ValorizzaClasseByDB(DB.Mail_Parametri objDb)
        {
            ClsMail_Parametri objClassReturn = new ClsMail_Parametri();

            objClassReturn.IdMailParametri = (int)objDb.IdMailParametri;
            objClassReturn.userName = objDb.userName;
            if (objDb.password != null)
                objClassReturn.password = objDb.password;
            else
                objClassReturn.password = "";
            objClassReturn.indirizzoMittente = objDb.indirizzoMittente;
            objClassReturn.imapAddress = objDb.imapAddress;
            objClassReturn.imapPort = objDb.imapPort;
            objClassReturn.mailbox = objDb.mailbox;
            objClassReturn.NumeroGiorniRecuperoEmail = (int)objDb.NumeroGiorniRecuperoEmail;
            if (objDb.ProtocolloSmtp.HasValue)
                objClassReturn.ProtocolloSmtp = (int)objDb.ProtocolloSmtp;
            else
                objClassReturn.ProtocolloSmtp =0;

            objClassReturn.CodCategoria = (int)objDb.CodCategoria;
            if (objDb.DataUltimoAggiornamento.HasValue)
                objClassReturn.DataUltimoAggiornamento = (DateTime)objDb.DataUltimoAggiornamento;
            else
                objClassReturn.DataUltimoAggiornamento = new DateTime(1900, 01, 01); ;
            
            objClassReturn.CodiceDitta = objDb.CodiceDitta;
            objClassReturn.Converita = objDb.Converita;

            // Decoding is chosen by Converita only after all fields are copied; the values 1 and 2
            // exclude each other, so at most one of the two branches runs.
            if (objClassReturn.Converita == 2)
            {
                string strDecriptC = "";
                string strDecriptp = "";

                // Only strDecriptC, the first output, becomes the password.
                ClsEncryptionSecurity.DecryptData(objClassReturn.password, ref  strDecriptC, ref strDecriptp);
                objClassReturn.password = strDecriptC;
            }

            if (objClassReturn.Converita == 1)
            {
                objClassReturn.password = Utility.ClsCrypt.GetPasswordDecrypt(objClassReturn.password);
            }

            return objClassReturn;
        }
        #endregion

        #region Public methods

        /// <summary>
        /// Checks every required field instead of stopping at the first gap, appending one message
        /// per failure, each followed by a newline. For example, an empty imapAddress and a null
        /// mailbox give two lines and false. Password, NumeroGiorniRecuperoEmail and ProtocolloSmtp
        /// are not checked, and CodCategoria fails only when it is exactly 0.
        /// </summary>
        public bool Valida(out string err)
        {
            bool bOk = true;
            err = "";
            if (CodCategoria == 0)
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.errCodiceCategoria) + Environment.NewLine;
                bOk = false;
            }
            if (string.IsNullOrEmpty(this.CodiceDitta))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.errCodiceDitta) + Environment.NewLine;
                bOk = false;
            }
            if (string.IsNullOrEmpty(this.imapAddress))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.errImapAddress) + Environment.NewLine;
                bOk = false;
            }
            if (string.IsNullOrEmpty(this.imapPort))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.errImapPort) + Environment.NewLine;
                bOk = false;
            }
            if (string.IsNullOrEmpty(this.indirizzoMittente))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.errIndirizzoMittente) + Environment.NewLine;
                bOk = false;
            }
            if (string.IsNullOrEmpty(this.mailbox))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.errMailbox) + Environment.NewLine;
                bOk = false;
            }
            if (string.IsNullOrEmpty(this.userName))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.errUserName) + Environment.NewLine;
                bOk = false;
            }
            return bOk;
        }
        /// <summary>
        /// Valida is not called here; on any exception the method returns false with the full
        /// exception text in err.
        /// </summary>
        public bool Insert(out string err)
        {
            string NomeMetodo = "Insert";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                err = "";
                DB.Mail_Parametri objDB = ValorizzaRecord();
                // The key comes from DB.Mail_Parametri.GetMaxCodice, replacing any IdMailParametri
                // the caller set.
                objDB.IdMailParametri = DB.Mail_Parametri.GetMaxCodice();
                System.Data.SqlTypes.SqlDateTime objDefault = System.Data.SqlTypes.SqlDateTime.MinValue;
                // A new record always starts with DataUltimoAggiornamento at SqlDateTime.MinValue,
                // overriding the value ValorizzaRecord copied.
                objDB.DataUltimoAggiornamento = objDefault.Value;

                objDB.Insert();
                return true;
            }
            catch (Exception ex)
            {
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns the value of DB.Mail_Parametri.Update, or -1 with the exception text in err when
        /// anything throws, including the encryption inside ValorizzaRecord.
        /// </summary>
        public int Update(out string err)
        {
            string NomeMetodo = "Update";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            err = "";
            try
            {
                DB.Mail_Parametri objDB = ValorizzaRecord();
                DateTime primoGenn1900 = System.Data.SqlTypes.SqlDateTime.MinValue.Value;
                // Floors the date at SqlDateTime.MinValue, the lowest value the SQL Server
                // datetime type accepts.
                if (objDB.DataUltimoAggiornamento <= primoGenn1900)
                {
                    objDB.DataUltimoAggiornamento = System.Data.SqlTypes.SqlDateTime.MinValue.Value;
                }
                // Forces Converita to 2 on every update, so the next load decodes this row with
                // DecryptData.
                objDB.Converita = 2;
                return objDB.Update();

            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return -1;
            }
        }

        /// <summary>
        /// Builds the full record from the current properties, password encryption included, before
        /// deleting; returns false with the exception text on failure.
        /// </summary>
        public bool Delete(out string err)
        {
            string NomeMetodo = "Delete";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                err = "";
                DB.Mail_Parametri objDB = ValorizzaRecord();
                objDB.Delete();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns null both when no row matches id and when the lookup throws; in the second case
        /// the error is first reported through GeneraErrore under the name built by GetChiamante.
        /// </summary>
        public static ClsMail_Parametri GetByPk(int id)
        {
            string NomeMetodo = "GetByPk";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Mail_Parametri objDb = DB.Mail_Parametri.GetByPk(id);
                if (objDb != null)
                    return ValorizzaClasseByDB(objDb);
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nmeMetodoDaPassare, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }

        /// <summary>
        /// A null DB result yields an empty collection, while an exception yields null after being
        /// reported, so callers can tell an empty result from a failure.
        /// </summary>
        public static ClsMail_Parametri_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Mail_Parametri_Collection objDbColl = DB.Mail_Parametri.GetAllCollection();
                ClsMail_Parametri_Collection objCSsClassReturn = new ClsMail_Parametri_Collection();
                if (objDbColl != null)
                {
                    foreach (DB.Mail_Parametri objDb in objDbColl)
                    {
                        objCSsClassReturn.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return objCSsClassReturn;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nmeMetodoDaPassare, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }
        /// <summary>
        /// Filters on the static ClsFramework.CodiceDitta rather than on a parameter, so the result
        /// depends on that shared value at call time; null and error handling match
        /// GetAllCollection.
        /// </summary>
        public static ClsMail_Parametri_Collection GetAllCollectionByDitta()
        {
            string NomeMetodo = "GetAllCollectionByDitta";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Mail_Parametri_Collection objDbColl = DB.Mail_Parametri.GetAllCollectionByDitta(ClsFramework.CodiceDitta);
                ClsMail_Parametri_Collection objCSsClassReturn = new ClsMail_Parametri_Collection();
                if (objDbColl != null)
                {
                    foreach (DB.Mail_Parametri objDb in objDbColl)
                    {
                        objCSsClassReturn.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return objCSsClassReturn;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nmeMetodoDaPassare, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }



        #endregion
    }

    [Serializable]
    public class ClsMail_Parametri_Collection : List<ClsMail_Parametri>
    {
        private int _totaleRighePerPaginazione;

        public ClsMail_Parametri_Collection()
        { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
