/*
 * Maps stored connection records to and from an editable object that holds server, database,
 * credentials and folder settings for each company database. Each instance can be checked field by
 * field, optionally tested against its server, and then saved, updated or deleted through the DB
 * layer. Stored records go through GetBUS_ConnessioniGestitiByDB, which decodes the password, and
 * saves go through ValorizzaRecordBUS_ConnessioniByDB, which encrypts it again. Static helpers
 * scan the whole connection list to compare update indexes, toggle or check integration, and run
 * update and link scripts from folders under the application path. Most failures go to the message
 * manager or into a ref error string and come back as false, 0, -1 or null rather than as
 * exceptions.
 */
#region using


using System;
using System.Data;
using GestoreMessaggi;
using System.Collections.Generic;
using DB;
using System.Windows.Forms;
using Utility;



#endregion

namespace GestoreFramework
{
    #region ClsBusConnessioni
    /// <summary>
    /// Holds one connection record in memory; instances reached through the converter carry a
    /// decrypted password, and the other fields mirror the stored columns.
    /// </summary>
    public class ClsBusConnessioni : Cls_Base
    {
        private const string NomeClasse = "ClsBusConnessioni";
        /// <summary>
        /// Static methods, which have no instance sender, pass this field to the message manager
        /// when they report an error.
        /// </summary>
        private static object senderStatico;

        public ClsBusConnessioni()
        {
        }

        /// <summary>
        /// Keeps the caller as sender in the base class, so instance methods can report errors
        /// against it.
        /// </summary>
        public ClsBusConnessioni(object sender) : base(sender)
        {
            
        }


        #region Properties
        private string aziendaBusiness;
        private string descrizione;
        private string server;
        private string login;
        private string password;
        private string dB;
        private bool isArcProc;
        private bool isBusiness;
        private string tipoDatabase;
        /// <summary>
        /// Tells the converter how the stored password is encoded: 2 and 1 select different
        /// decryption routines, any other value leaves the password as read.
        /// </summary>
        private int _converita;
        private string _PathAgg;
        private string _PathRpt;
        private string _PosMenuFeBus;
        private bool _IsSBC;


        public string AziendaBusiness
        {
            get { return aziendaBusiness; }
            set { aziendaBusiness = value; }
        }
        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }
        public string Server
        {
            get { return server; }
            set { server = value; }
        }
        public string Login
        {
            get { return login; }
            set { login = value; }
        }
        public string Password
        {
            get { return password; }
            set { password = value; }
        }
        public string DataBase
        {
            get { return dB; }
            set { dB = value; }
        }
        public bool IsArcProc
        {
            get { return isArcProc; }
            set { isArcProc = value; }
        }
        public bool IsBusiness
        {
            get { return isBusiness; }
            set { isBusiness = value; }
        }
        public string TipoDatabase
        {
            get { return tipoDatabase; }
            set { tipoDatabase = value; }
        }
        public int Converita
        {
            get { return _converita; }
            set { _converita = value; }
        }
        public string PathAgg
        {
            get { return _PathAgg; }
            set { _PathAgg = value; }
        }
        public string PathRpt
        {
            get { return _PathRpt; }
            set { _PathRpt = value; }
        }
        public string PosMenuFeBus
        {
            get { return _PosMenuFeBus; }
            set { _PosMenuFeBus = value; }
        }

        /// <summary>
        /// Derived from isArcProc alone: "ARC" when the flag is set, "AZI" otherwise, so it changes
        /// whenever IsArcProc is set.
        /// </summary>
        public string Tipo
        {
            get { if (isArcProc) return "ARC"; else return "AZI"; }
        }


        public bool IsSBC
        {
            get { return _IsSBC; }
            set { _IsSBC = value; }
        }

        #endregion

        #region Collection

        /// <summary>
        /// List of converted connections with an extra total row count for paging; GetAllCollection
        /// creates it but does not fill that count.
        /// </summary>
        [Serializable()]
        public class BUS_Connessioni_Collection : List<ClsBusConnessioni>
        {
            int _totaleRighePerPaginazione;

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }

        #endregion
                

        /// <summary>
        /// Tests the connection with the current fields and returns the data layer's result; the
        /// validity flag it receives as output is not passed on to the caller.
        /// </summary>
        public bool ValidaConnessione()
        {
            string strErrore = string.Empty;
            bool bConnessioneValida = false;
            return DB.BUS_Connessioni.TestConnessione(isArcProc, isBusiness, server, dB, login, password, tipoDatabase, out bConnessioneValida);
         
        }

        /// <summary>
        /// Unlike the other tests, it passes neither the ArcProc nor the business flag, only
        /// server, database, credentials and database type; the error text comes back in err.
        /// </summary>
        public bool TestIstanzaConnessione(out string err)
        {
            return DB.BUS_Connessioni.TestIstanzaConnessione(server, dB, login, password, tipoDatabase, out err);
        }

        /// <summary>
        /// Same call as ValidaConnessione, but the caller also gets the validity flag produced by
        /// the data layer.
        /// </summary>
        public bool TestConnessione(out  bool bConnessioneValida)
        {
            string strErrore = string.Empty;
            return DB.BUS_Connessioni.TestConnessione(isArcProc, isBusiness, server, dB, login, password, tipoDatabase, out bConnessioneValida);
        }

        /// <summary>
        /// Reads the list of update paths from the connected database into the caller's DataTable;
        /// the flag is reset to false before the call, so a caller never sees a leftover value.
        /// </summary>
        public bool GetElencoPathAgg(out bool bConnessioneValida, ref DataTable dtPathAgg, ref string Err)
        {
            string strErrore = string.Empty;
            bConnessioneValida = false;
            return DB.BUS_Connessioni.GetElencoPathAgg(isArcProc, isBusiness, server, dB, login, password, tipoDatabase, out bConnessioneValida, ref dtPathAgg, ref Err);
        }

        /// <summary>
        /// Same pattern as GetElencoPathAgg, but for report paths; the table parameter keeps the
        /// dtPathAgg name even though it receives report paths.
        /// </summary>
        public bool GetElencoPathRpt(out bool bConnessioneValida, ref DataTable dtPathAgg, ref string Err)
        {
            string strErrore = string.Empty;
            bConnessioneValida = false;
            return DB.BUS_Connessioni.GetElencoPathRpt(isArcProc, isBusiness, server, dB, login, password, tipoDatabase, out bConnessioneValida, ref dtPathAgg, ref Err);
        }

        /// <summary>
        /// The default validation also tests the connection against its server.
        /// </summary>
        public bool ValidaDati()
        {
            return ValidaDati(true);
        }
        #region Validazione
        /// <summary>
        /// Checks run in a fixed order and stop at the first failure, which is reported with
        /// BloccoOperazione and returns false; an exception in any check is reported too and also
        /// gives false.
        /// </summary>
        public bool ValidaDati(bool IsTestConnessione)
        {
            string NomeFunzione = "ValidaDati";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try 
            {
                // The non-short-circuit | still holds here, because comparing a null string with
                // == does not throw.
                if (aziendaBusiness == null | aziendaBusiness == string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, "Il nome azienda non può essere nullo.", ClsStrutture.enumTipoErrore.BloccoOperazione);
                    return false;
                }
                // A login is required only when the database type, trimmed and upper-cased, equals
                // "SQLSERVER"; other types can have an empty login.
                if ((login == null | login == string.Empty) && tipoDatabase.Trim().ToUpper() == "SQLSERVER")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, "Il login non può essere nullo.", ClsStrutture.enumTipoErrore.BloccoOperazione);
                    return false;
                }
                if (server == null | server == string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, "Il nome server non può essere nullo.", ClsStrutture.enumTipoErrore.BloccoOperazione);
                    return false;
                }
                if (dB == null | dB == string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, "In nome database  non può essere nullo.", ClsStrutture.enumTipoErrore.BloccoOperazione);
                    return false;
                }
                if (string.IsNullOrEmpty(Descrizione))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, "La descrizione non può essere vuota.", ClsStrutture.enumTipoErrore.BloccoOperazione);
                    return false;
                }
                // The limit is inclusive: a description of 100 characters passes and one of 101 is
                // rejected.
                if (Descrizione.Length > 100)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, "La descrizione del database non può superare i 100 caratteri.", ClsStrutture.enumTipoErrore.BloccoOperazione);
                    return false;
                }
                // The server round trip comes after the cheap field checks, so a record with a
                // blank field is rejected without a connection attempt.
                if (IsTestConnessione)
                {
                    if (!ValidaConnessione())
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, string.Format("Attenzione i dati per la connessione non sono validi."), ClsStrutture.enumTipoErrore.BloccoOperazione);
                        return false;
                    }
                } 
                #region path
                // Folder checks apply only to ArcProc connections: the report folder first, then
                // the update folder; these errors use this as sender and an empty location.
                if (isArcProc)
                {
                    string ErrMessage = "";
                    if (!ControlloPath(this.PathRpt, "report", out ErrMessage))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", ErrMessage, Utility.ClsStrutture.enumTipoErrore.BloccoOperazione);
                        return false;
                    }
                    if (!ControlloPath(this.PathAgg, "aggiornamenti", out ErrMessage))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", ErrMessage, Utility.ClsStrutture.enumTipoErrore.BloccoOperazione);
                        return false;
                    }
                }

                #endregion path  

                // For business databases the company name must match the database name after
                // trimming and lower-casing, so " Ditta1" and "DITTA1" are treated as equal.
                if ( isBusiness && aziendaBusiness.Trim().ToLower() != DataBase.Trim().ToLower())
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, "Attenzione nome database business e nome azienda  devono coincidere.", ClsStrutture.enumTipoErrore.BloccoOperazione);
                    return false;
                }


                return true;
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return false;
            }
        }
        /// <summary>
        /// Returns false with a message in msg when the path is empty, when the folder does not
        /// exist, or when a test file cannot be written; the first two messages name the field or
        /// the path.
        /// </summary>
        private bool ControlloPath(string path, string nomeCampo, out string msg)
        {
            msg = "";

            if (string.IsNullOrEmpty(path))
            {
                msg = string.Format("Il path {0} è obbligatorio!", nomeCampo);
                return false;
            }
            if (!System.IO.Directory.Exists(path))
            {
                msg = string.Format("Il path {0} non è raggiungibile!", path);
                return false;
            }
            if (!IsDirectoryWritable(path))
            {
                msg = string.Format("Non si possiedono i permessi di scrittura per la cartella: {0}!", path);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Decides writability by trying to create a file rather than by reading access rules, so
        /// any failure, whether from rights, a full disk or a bad path, gives false.
        /// </summary>
        public bool IsDirectoryWritable(string dirPath)
        {
            try
            {
                // The random name avoids clashing with existing files, and DeleteOnClose removes
                // the probe file once the using block closes the stream; the 1 is the buffer size.
                using (System.IO.FileStream fs = System.IO.File.Create(
                System.IO.Path.Combine(
                    dirPath,
                    System.IO.Path.GetRandomFileName()
                ),
                1,
                System.IO.FileOptions.DeleteOnClose)
            )
                { }
                return true;
            }
            catch
            {
                return false;
            }
        }


        #endregion
        #region GetAll


        /// <summary>
        /// Returns only the connections whose stored ArcProc flag matches the argument, converted
        /// one by one; on error it reports and returns null.
        /// </summary>
        public ClsBusConnessioni.BUS_Connessioni_Collection GetAllCollection(bool isArcProc)
        {
            string NomeFunzione = "GetAllCollection";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // The DB layer filters on the stored "S"/"N" code, so the bool is turned into that
                // code first.
                string TipoArcProc = "N";
                if (isArcProc)
                    TipoArcProc = "S";
                DB.BUS_Connessioni_Collection elenco = BUS_Connessioni.GetByTipo(TipoArcProc);
                BUS_Connessioni_Collection ritorno = new BUS_Connessioni_Collection();
                // A null list from the data layer gives an empty collection, not null.
                if (elenco != null)
                {
                    foreach (DB.BUS_Connessioni item in elenco)
                    {
                        ritorno.Add(GetBUS_ConnessioniGestitiByDB(item));
                    }
                }
                return ritorno;
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return null;
            }
        }
        /// <summary>
        /// Returns every stored connection regardless of type; if anything throws, including a null
        /// list from the data layer, the catch reports it and returns null.
        /// </summary>
        public ClsBusConnessioni.BUS_Connessioni_Collection GetAllCollection()
        {
            string NomeFunzione = "GetAllCollection";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_Connessioni_Collection elenco = BUS_Connessioni.GetAllCollection();
                BUS_Connessioni_Collection ritorno = new BUS_Connessioni_Collection();
                // Each entry goes through the converter, so passwords in the result are decrypted
                // according to Converita.
                foreach (DB.BUS_Connessioni item in elenco)
                {
                    ritorno.Add(GetBUS_ConnessioniGestitiByDB(item));
                }

                return ritorno;
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return null;
            }
        }
        #endregion



        #region Get

        /// <summary>
        /// Static lookup by key; returns null both when no record exists and when an error was
        /// reported.
        /// </summary>
        public static ClsBusConnessioni GetByPK(object AziendaBusiness)
        {
            string NomeFunzione = "GetByPK";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_Connessioni BUS_ConnessioniDB = BUS_Connessioni.GetByPk(AziendaBusiness);
                if (BUS_ConnessioniDB != null)
                {
                    return GetBUS_ConnessioniGestitiByDB(BUS_ConnessioniDB);
                }
                return null;
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return null;
            }
        }


        #endregion
        
        #region DbOperator

        /// <summary>
        /// Inserts without calling ValidaDati, unlike Update; the return value is the data layer's
        /// count, or 0 after a reported error.
        /// </summary>
        public int Insert()
        {
            string NomeFunzione = "Insert";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return ValorizzaRecordBUS_ConnessioniByDB().Insert();
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return 0;
            }
        }
        /// <summary>
        /// The overload chain defaults to validating with a connection test; Update(false)
        /// validates without the test and Update(x, false) skips validation entirely.
        /// </summary>
        public int Update()
        {
            return Update(true);
        }
        public int Update(bool IsTestConnessione)
        {
            return Update(IsTestConnessione, true);
        }
        public int Update(bool IsTestConnessione, bool bValida)
        {
            string NomeFunzione = "Update";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try 
            {
                // The record is built, and the password encrypted, before validation, so this step
                // runs even when validation then rejects the data.
                BUS_Connessioni record = ValorizzaRecordBUS_ConnessioniByDB();
                // A validation failure returns 0 like a failed update; the reason has already gone
                // to the message manager.
                if (bValida && !ValidaDati(IsTestConnessione))
                    return 0;
                return record.Update();
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return 0;
            }
        }
        /// <summary>
        /// Deletes dependent rows in five related tables for the same company before deleting the
        /// connection itself, so no links keep pointing to a removed company.
        /// </summary>
        public int Delete()
        {
            string NomeFunzione = "Delete";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                BUS_Connessioni elemento = ValorizzaRecordBUS_ConnessioniByDB();

                // The record built from the current fields is used only for its company key and
                // for its own final Delete.
                DB.BUS_Ditte_Collection BUS_DitteDb = DB.BUS_Ditte.GetByPkAziendaBusiness(elemento.AziendaBusiness);
                if (BUS_DitteDb != null)
                {
                    foreach (DB.BUS_Ditte record in BUS_DitteDb)
                    {
                        record.Delete();
                    }
                }

                DB.BUS_LinkCampiTabBaseCampiGestionale_Collection BUS_LinkCampiTabBaseCampiGestionaleDb = DB.BUS_LinkCampiTabBaseCampiGestionale.GetAllCollection(elemento.AziendaBusiness);
                if (BUS_LinkCampiTabBaseCampiGestionaleDb != null)
                {
                    foreach (DB.BUS_LinkCampiTabBaseCampiGestionale record in BUS_LinkCampiTabBaseCampiGestionaleDb)
                    {
                        record.Delete();
                    }
                }

                DB.BUS_LinkTabBaseTabGestionale_Collection BUS_LinkTabBaseTabGestionaleDb = DB.BUS_LinkTabBaseTabGestionale.GetAllCollection(elemento.AziendaBusiness);
                if (BUS_LinkTabBaseTabGestionaleDb != null)
                {
                    foreach (DB.BUS_LinkTabBaseTabGestionale record in BUS_LinkTabBaseTabGestionaleDb)
                    {
                        record.Delete();
                    }
                }

                DB.BUS_Link_CampiOggetto_CampiCategoria_Collection BUS_Link_CampiOggetto_CampiCategoriaDb = DB.BUS_Link_CampiOggetto_CampiCategoria.GetAllCollection(elemento.AziendaBusiness);
                if (BUS_Link_CampiOggetto_CampiCategoriaDb != null)
                {
                    foreach (DB.BUS_Link_CampiOggetto_CampiCategoria record in BUS_Link_CampiOggetto_CampiCategoriaDb)
                    {
                        record.Delete();
                    }
                }

                DB.BUS_LinkOggettiCategorie_Collection BUS_LinkOggettiCategorieDb = DB.BUS_LinkOggettiCategorie.GetAllCollection(elemento.AziendaBusiness);
                if (BUS_LinkOggettiCategorieDb != null)
                {
                    foreach (DB.BUS_LinkOggettiCategorie record in BUS_LinkOggettiCategorieDb)
                    {
                        record.Delete();
                    }
                }

                // The connection row goes last, after its dependents; the value returned is that
                // final delete's result.
                return elemento.Delete();
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return 0;
            }
        }

        #endregion
        #region Converter
        /// <summary>
        /// Builds an instance from a stored row without a sender; any error is reported with the
        /// static sender and gives null.
        /// </summary>
        private static ClsBusConnessioni GetBUS_ConnessioniGestitiByDB(DB.BUS_Connessioni tipiBUS_ConnessioniDB)
        {
            string NomeFunzione = "GetBUS_ConnessioniGestitiByDB";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsBusConnessioni tipiBUS_Connessioni = new ClsBusConnessioni();

                tipiBUS_Connessioni.AziendaBusiness = tipiBUS_ConnessioniDB.AziendaBusiness;
                tipiBUS_Connessioni.Descrizione = tipiBUS_ConnessioniDB.Descrizione;
                tipiBUS_Connessioni.DataBase = tipiBUS_ConnessioniDB.Db;
                tipiBUS_Connessioni.Login = tipiBUS_ConnessioniDB.Login;
                tipiBUS_Connessioni.Server = tipiBUS_ConnessioniDB.Server;

                // Stored flags use "S" for true; any other value, including null, gives false.
                tipiBUS_Connessioni.isArcProc = tipiBUS_ConnessioniDB.TipoArcProc == "S" ? true : false;
                tipiBUS_Connessioni.isBusiness = tipiBUS_ConnessioniDB.DbBusiness == "S" ? true : false;
                tipiBUS_Connessioni.tipoDatabase = tipiBUS_ConnessioniDB.TipoDatabase;
                // When the column is null, Converita stays 0, so no decryption step below applies
                // and the stored password is kept as read.
                if (tipiBUS_ConnessioniDB.Converita != null)
                    tipiBUS_Connessioni.Converita = tipiBUS_ConnessioniDB.Converita.Value;
                tipiBUS_Connessioni.Password = tipiBUS_ConnessioniDB.Password;

                
                #region converita 2
                // For scheme 2, the decrypted text replaces the password; TempPassword starts
                // empty, so a call that fills nothing leaves an empty password, and strError is
                // not read afterwards.
                if (tipiBUS_Connessioni.Converita == 2)
                {
                    string TempPassword = "";

                    string strError = "";
                    ClsEncryptionSecurity.DecryptData(tipiBUS_Connessioni.Password, ref TempPassword, ref strError);
                    tipiBUS_Connessioni.Password = TempPassword;
                }
                #endregion

                #region converita 1

                // Scheme 1 decrypts from the stored column directly; the two branches cannot both
                // run, since Converita has one value.
                if (tipiBUS_Connessioni.Converita == 1)
                {
                    tipiBUS_Connessioni.Password = Utility.ClsCrypt.GetPasswordDecrypt(tipiBUS_ConnessioniDB.Password);
                }

                #endregion


                tipiBUS_Connessioni.PathAgg = tipiBUS_ConnessioniDB.PathAgg;
                tipiBUS_Connessioni.PathRpt = tipiBUS_ConnessioniDB.PathRpt;
                tipiBUS_Connessioni.PosMenuFeBus = tipiBUS_ConnessioniDB.PosMenuFeBus;

                // IsSBC uses the same "S" convention as the other flags.
                tipiBUS_Connessioni.IsSBC = tipiBUS_ConnessioniDB.IsSBC == "S" ? true : false;
                                
                return tipiBUS_Connessioni;
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return null;
            }
        }
        /// <summary>
        /// Builds a fresh data-layer record from the current fields for Insert, Update and Delete;
        /// it does not read the stored row.
        /// </summary>
        private DB.BUS_Connessioni ValorizzaRecordBUS_ConnessioniByDB()
        {
            string NomeFunzione = "ValorizzaRecordBUS_ConnessioniByDB";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_Connessioni BUS_ConnessioniDB = new BUS_Connessioni();
                BUS_ConnessioniDB.Descrizione = Descrizione;
                BUS_ConnessioniDB.AziendaBusiness = AziendaBusiness;
                BUS_ConnessioniDB.Server = Server;
                BUS_ConnessioniDB.Db = DataBase;
                // A null login is turned into "" on the instance field; in that case the record's
                // Login is not assigned here.
                if (login == null)
                    login = "";
                else
                    BUS_ConnessioniDB.Login = login;
                BUS_ConnessioniDB.Converita = Converita;

                string TempPassword = "";
                string TempPasswordrigth = "";
                // On success the first output is stored as the password and Converita is forced to
                // 2, so later reads decrypt with DecryptData whatever scheme the row used before;
                // on failure Converita keeps the instance's value.
                if (ClsEncryptionSecurity.EncryptDataDouble(Password, ref TempPasswordrigth, ref TempPassword))
                {
                    BUS_ConnessioniDB.Password = TempPasswordrigth;
                    BUS_ConnessioniDB.Converita = 2;
                }


                // Flags go back to the "S"/"N" codes that the converter reads.
                BUS_ConnessioniDB.TipoArcProc = this.IsArcProc ? "S" : "N";
                BUS_ConnessioniDB.DbBusiness = this.isBusiness ? "S" : "N";
                BUS_ConnessioniDB.TipoDatabase = this.TipoDatabase;
                BUS_ConnessioniDB.PathAgg = this.PathAgg;
                BUS_ConnessioniDB.PathRpt = this.PathRpt;
                BUS_ConnessioniDB.PosMenuFeBus = this.PosMenuFeBus;
                BUS_ConnessioniDB.IsSBC = this.IsSBC ? "S" : "N";

                return BUS_ConnessioniDB;
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return null;
            }
        }
        #endregion
        #region Static methods
        
        /// <summary>
        /// Passes the data layer's table through; an exception puts its text in strErrore and
        /// returns null, without going to the message manager.
        /// </summary>
        public static DataTable GetBUS_AllConnessioniDettagliate(ref string strErrore)
        {
            string NomeFunzione = "GetBUS_AllConnessioniDettagliate";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return BUS_Connessioni.GetBUS_AllConnessioniDettagliate();
            }
            catch (Exception exp)
            {
                strErrore = exp.ToString();
                return null;
            }
        }

        /// <summary>
        /// Any exception gives false with no message, so a caller cannot tell an error from
        /// "nothing configured".
        /// </summary>
        public static bool chekDB_Configurati()
        {
            string NomeFunzione = "chekDB_Configurati";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return BUS_Connessioni.chekDB_Configurati();
            }
            catch (Exception)
            {
                
                return false;
            }
        }


        /// <summary>
        /// Reads the update index from the AggBusiness folder under the application path; the plain
        /// string join needs PATH_APPLICAZIONE to end with a separator, and an exception gives -1.
        /// </summary>
        public static int GetIndexFileAggiornamentoBusiness(ref string strErrore)
        {
            string NomeFunzione = "GetIndexFileAggiornamentoBusiness";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return DB.BUS_Connessioni.GetIndexFileAggiornamentoBusiness(ClsFramework.PATH_APPLICAZIONE + "AggBusiness", out strErrore);

            }
            catch (Exception exp)
            {
                strErrore = exp.ToString();
                return -1;
            }
        }

        /// <summary>
        /// Returns false only when the index cannot be read or an error is thrown; otherwise it
        /// returns true and reports through bAggiornamentiDisponibili whether this company is
        /// behind.
        /// </summary>
        public static bool CheckAggiornamentiBusinessFile(string codazienda, ref bool bAggiornamentiDisponibili, ref string strErrore)
        {
            string NomeFunzione = "CheckAggiornamentiBusinessFile";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                bAggiornamentiDisponibili = false;
                int indexfile = GetIndexFileAggiornamentoBusiness(ref strErrore);
                if (indexfile < 0)
                    return false;


                ClsBusConnessioni tipibusconnessioni = new ClsBusConnessioni();

                // A company is behind when its highest applied order is below the folder index:
                // with max 41 and index 42 the flag becomes true, and with 42 and 42 it stays
                // false.
                if (DB.BUS_Connessioni.GetMaxOrdineBusness(codazienda) < indexfile)
                    bAggiornamentiDisponibili = true;

                return true;
            }
            catch (Exception exp)
            {
                strErrore = exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Same check across every non-ArcProc connection; true with the flag set means at least
        /// one company is behind.
        /// </summary>
        public static bool CheckAggiornamentiBusinessFile(ref bool bAggiornamentiDisponibili, ref string strErrore)
        {
            string NomeFunzione = "CheckAggiornamentiBusinessFile";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                bAggiornamentiDisponibili = false;
                int indexfile = GetIndexFileAggiornamentoBusiness(ref strErrore);
                if (indexfile < 0)
                    return false;


                ClsBusConnessioni tipibusconnessioni = new ClsBusConnessioni();
                BUS_Connessioni_Collection elenconnessioni = null;

                // false selects the non-ArcProc connections; a null result skips the loop and
                // returns true with no updates flagged.
                elenconnessioni = tipibusconnessioni.GetAllCollection(false);

                if (elenconnessioni != null)
                    foreach (ClsBusConnessioni item in elenconnessioni)
                    {
                        // The loop stops at the first company below the index, so companies after
                        // it are not queried.
                        if (DB.BUS_Connessioni.GetMaxOrdineBusness(item.AziendaBusiness) < indexfile)
                        {
                            bAggiornamentiDisponibili = true;
                            return true;
                        }
                    }
                return true;
            }
            catch (Exception exp)
            {
                strErrore = exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Enables or disables integration on every ArcProc connection; error texts pile up in
        /// strErrore, one per line.
        /// </summary>
        public static bool BusIntegrazione(bool bAttiva, ref string strErrore)
        {
            string NomeFunzione = "BusIntegrazione";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {

                ClsBusConnessioni tipibusconnessioni = new ClsBusConnessioni();
                BUS_Connessioni_Collection elenconnessioni = tipibusconnessioni.GetAllCollection(true);
                // An empty or missing list is an error here, with the description for no
                // configured companies.
                if (elenconnessioni == null || elenconnessioni.Count == 0)
                {
                    strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NON_CI_SONO_DITTE_CONFIGURATE, new string[0]);
                    return false;
                }
                bool bok = true;
                if (elenconnessioni != null)
                    foreach (ClsBusConnessioni item in elenconnessioni)
                    {
                        // A connection that fails its test is recorded in strErrore and skipped,
                        // but it does not change bok, so the method can still return true.
                        if (!item.ValidaConnessione())
                        {
                            strErrore = strErrore + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONNESSIONE_NON_VALIDA_ARC_PROC, new string[] { item.AziendaBusiness }) + Environment.NewLine;
                            continue;
                        }
                        string sqlErrore = "";
                        // A failed query sets bok to false but the loop goes on, so every valid
                        // connection is tried.
                        if (!DB.QueryCustom.BusIntegrazione(bAttiva, item.aziendaBusiness, ref sqlErrore))
                        {
                            bok = false;
                            strErrore = strErrore + sqlErrore + Environment.NewLine;
                        }
                    }

                return bok;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Passes the database id through to the custom query; the value comes back in
        /// valoreRegistro and an exception's text in err.
        /// </summary>
        public static bool BusGetValoreGGMaxGiorniFAEP(string idDb,ref string valoreRegistro, ref string  err)
        {
            try
            {
               return DB.QueryCustom.BusGetValoreGGMaxGiorniFAEP(idDb, ref valoreRegistro, ref err);
            }
            catch (Exception exp)
            {
                err = exp.ToString();
                return false;
            }
        }

        /// <summary>
        /// Checks integration on every ArcProc connection with the same list and skip rules as
        /// BusIntegrazione.
        /// </summary>
        public static bool BusIsIntegrato( ref string strErrore)
        {
            string NomeFunzione = "BusIsIntegrato";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {

                ClsBusConnessioni tipibusconnessioni = new ClsBusConnessioni();
                BUS_Connessioni_Collection elenconnessioni = tipibusconnessioni.GetAllCollection(true);
                if (elenconnessioni == null || elenconnessioni.Count == 0)
                {
                    strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NON_CI_SONO_DITTE_CONFIGURATE, new string[0]);
                    return false;
                }
                if (elenconnessioni != null)
                    foreach (ClsBusConnessioni item in elenconnessioni)
                    {
                        if (!item.ValidaConnessione())
                        {
                            strErrore = strErrore + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONNESSIONE_NON_VALIDA_ARC_PROC, new string[] { item.AziendaBusiness }) + Environment.NewLine;
                            continue;
                        }
                        string sqlErrore = "";
                        // Unlike BusIntegrazione, the first failing check ends the scan and
                        // returns false; connections after it are not checked.
                        if (!DB.QueryCustom.BusIsIntegrato(item.aziendaBusiness, ref sqlErrore))
                        {
                            strErrore = strErrore + sqlErrore + Environment.NewLine;
                            return false;
                        }
                    }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }


        /// <summary>
        /// Runs the barcode update script, then the matching BF script only if the first succeeded;
        /// bArcProc is not read.
        /// </summary>
        public bool AggiornamentoBusinessBarcode(string idDbBusiness, bool bSimulazione, bool bArcProc, ref string strErrore)
        {
            string NomeFunzione = "CreaCollegamentiDatabaseBusiness";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Path.Combine adds the separator here, unlike the string joins used for the other
                // update folders.
                string PathAggiornamenti = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "AggBarcode");
                if (DB.BUS_Connessioni.AggiornamentoBusiness(idDbBusiness, bSimulazione, PathAggiornamenti, "Business_Barcode_Personal.xml", out strErrore))
                {
                    // Only a failure in this second step goes to the message manager; a failure in
                    // the first step returns false with just the text left in strErrore.
                    if (DB.BUS_Connessioni.AggiornaBusinessFilePerBusiness(idDbBusiness, PathAggiornamenti, "BF_Barcode_Personal.xml", out strErrore))
                    {

                        return true;
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, strErrore, ClsStrutture.enumTipoErrore.BloccoOperazione);
                        return false;
                    }

                }
                else
                {
                    
                    return false;
                }
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return false;
            }

        }

        /// <summary>
        /// Runs the business update scripts for one database, in simulation mode when bSimulazione
        /// is set; the error text comes back in strErrore.
        /// </summary>
        public bool AggiornamentoBusiness(string idDbBusiness, bool bSimulazione, bool bArcProc, ref string strErrore)
        {
            string NomeFunzione = "CreaCollegamentiDatabaseBusiness";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // ArcProc databases read from AggBusinessArcProc and the others from AggBusiness;
                // both are joined to the application path by plain concatenation.
                string PathAggiornamenti = ClsFramework.PATH_APPLICAZIONE;
                if (bArcProc)
                    PathAggiornamenti += "AggBusinessArcProc";
                else
                    PathAggiornamenti += "AggBusiness";

                if (DB.BUS_Connessioni.AggiornamentoBusiness(idDbBusiness, bSimulazione, PathAggiornamenti, out  strErrore))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return false;
            }
        }
        /// <summary>
        /// Creates the links for a business database from the XML files under Agg\XML; a failure
        /// reported by the data layer goes to the message manager and gives false.
        /// </summary>
        public bool CreaCollegamentiDatabaseBusiness(string idDbBusiness)
        {
            string NomeFunzione = "CreaCollegamentiDatabaseBusiness";
            string eventLoc = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                string errore = "";
                // The backslash is written into the literal, so this path follows the Windows
                // separator.
                string path = ClsFramework.PATH_APPLICAZIONE + "Agg\\XML";
                if (DB.BUS_Connessioni.CreaCollegamentiBusiness(idDbBusiness, path, out errore))
                    return true;
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, errore, ClsStrutture.enumTipoErrore.BloccoOperazione);
                    return false;
                }
            }
            catch (Exception exp)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, eventLoc, exp.ToString(), ClsStrutture.enumTipoErrore.BloccoOperazione);
                return false;
            }
        }
        #endregion
    }
    #endregion
}
