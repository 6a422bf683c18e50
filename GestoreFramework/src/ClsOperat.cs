/*
 * Wraps the rows of the OPERAT table, which here carry only an OpNome value, and imports operator
 * users from another database. Reads go through the DB layer, and GetOperatGestitiByDB maps each
 * DB.OPERAT row to a new ClsOperat. Writes go the other way through ValorizzaRecordOperatByDB, so
 * Insert, Update and Delete all act on a record identified only by the current OpNome.
 * ImportUtenti reads the source users and creates the missing framework users by copying settings
 * from a template user. It can also link new users to a group, and it calls
 * AggiornaRifUtentiBus_Bf for every row to keep the business/framework user link table aligned.
 * Failures are reported through ClsGestioneMessaggi and become null, 0 or false instead of
 * exceptions.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreMessaggi;
using Utility;


namespace GestoreFramework
{
    /// <summary>
    /// Classe che rimanda alla tabella Tipi Operat
    /// </summary>
    public class ClsOperat : Cls_Base
    {

        #region costanti private
        /// <summary>
        /// Class name that GetChiamante combines with each method name to label the error reports.
        /// </summary>
        private const string NomeClasse = "ClsOperat";
        #endregion
        #region dichiarazioni
        /// <summary>
        /// Sender used when the static methods GetByPK and GetOperatGestitiByDB report errors,
        /// since they have no instance senderPerGestore to pass.
        /// </summary>
        static object senderStatico;
        /// <summary>
        /// The only data the object holds: it is what a DB row is mapped into and what Insert,
        /// Update and Delete write back.
        /// </summary>
        private string opNome;
        #endregion
        #region costruttori
        public ClsOperat()
            : base()
        {

        }
        public ClsOperat(object sender)
            : base(sender)
        {

        }
        #endregion
        #region proprietà 
        public string OpNome
        {
            set
            {
                this.opNome = value;

            }
            get
            {
                return opNome;
            }
        }


        #endregion
        #region Metods

        #region CollectionCustom
        /// <summary>
        /// overload in due versioni 
        /// 1.
        /// Ritorna una collection di oggetti ClsOperat utilizzando il file dataset per reperire le informazioni.
        /// Come argomento viene passato l'id database 
        /// </summary>
        /// <param name="idDb">Id Database</param>
        /// <returns></returns>
        public OPERAT_Collection GetAllCollection(string idDb)
        {
            // Every method builds a caller label from class and method name so that an error
            // report shows where the failure happened.
            const string NomeFunzione = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Reads every OPERAT row from the database identified by idDb and maps each one to
                // a ClsOperat carrying just OpNome. On any exception the error is reported as a
                // database error and null is returned, so callers must check for null rather than
                // expect an empty list.
                DB.OPERAT_Collection TipiOperatGestitiDB = DB.OPERAT.GetAllCollection(idDb);
                OPERAT_Collection collection = new OPERAT_Collection();

                foreach (DB.OPERAT oTipolOperatoGestitoDB in TipiOperatGestitiDB)
                {


                    collection.Add((ClsOperat)GetOperatGestitiByDB(oTipolOperatoGestitoDB));
                }
                return collection;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BD);
                return null;
            }

        }

        /// <summary>
        /// overload in due versioni 
        /// 2.
        /// Ritorna una collection di oggetti ClsOperat utilizzando il file dataset per reperire le informazioni.
        /// Non ci sono argomenti
        /// </summary>
        /// <returns></returns>
        public OPERAT_Collection GetAllCollection()
        {
            const string NomeFunzione = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);


            try
            {

                // Same mapping as the idDb overload, but the DB layer is called without naming a
                // database; null again means an exception was reported.
                DB.OPERAT_Collection TipiOperatGestitiDB = DB.OPERAT.GetAllCollection();
                OPERAT_Collection collection = new OPERAT_Collection();

                foreach (DB.OPERAT oTipolOperatoGestitoDB in TipiOperatGestitiDB)
                {


                    collection.Add((ClsOperat)GetOperatGestitiByDB(oTipolOperatoGestitoDB));

                }

                return collection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BD);
                return null;
            }
        }

        #endregion
        #region Custom
        /// <summary>
        /// Ritorna un record di tipo opN_Nome cercato tramite il parametro ID che rappresenta il primary key della tabella.
        /// </summary>
        /// <param name="OpNome">Primary key della tabella opN_Nome</param>
        /// <returns> Funzione statica</returns>
        public static ClsOperat GetByPK(object OpNome)
        {
            const string NomeFunzione = "GetByPK";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                // A missing row gives null without any message, while an exception is reported and
                // also gives null, so null alone does not tell the two cases apart.
                DB.OPERAT TipiOperatGestitiDB = DB.OPERAT.GetByPk(OpNome);
                if (TipiOperatGestitiDB != null)
                {
                    return GetOperatGestitiByDB(TipiOperatGestitiDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BD);
                return null;
            }
        }
        /// <summary>
        /// Inserisce sul database corrente  un nuovo record nella tabella OpN_Nome  
        /// </summary>
        /// <returns>La funzione ritorna il numero delle righe interessate</returns>
        public int Insert()
        {
            const string NomeFunzione = "Insert";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Builds a fresh DB record holding only OpNome and inserts it. The value returned
                // is the affected-row count from the DB layer, and 0 is also what an exception
                // produces.
                DB.OPERAT TipiOperatGestitiDB = ValorizzaRecordOperatByDB();
                return TipiOperatGestitiDB.Insert();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BD);
                return 0;
            }
        }
        /// <summary>
        /// Aggiorna sul database corrente il record della tabella OpN_Nome relativo all'indice restituito dalla funzione.
        /// Gli aggiornamenti saranno effettuati su tutti i campi.
        /// </summary>
        /// <returns>La funzione ritorna il numero delle righe interessate</returns>
        public int Update()
        {
            const string NomeFunzione = "Update";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Update works on a new DB.OPERAT filled only from OpNome, so no value loaded
                // earlier from the database takes part in the write.
                DB.OPERAT TipiOperatGestitiDB = ValorizzaRecordOperatByDB();
                return TipiOperatGestitiDB.Update();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BD);
                return 0;
            }
        }
        /// <summary>
        /// Cancella sul database corrente il  record della tabella OpN_Nome relativo all'indice restituito dalla funzione.
        /// </summary>
        /// <returns>La funzione ritorna il numero delle righe interessate</returns>
        public int Delete()
        {
            const string NomeFunzione = "Delete";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Delete uses the same freshly built record, so setting OpNome is the only way to
                // choose what is removed; 0 means nothing deleted or an error.
                DB.OPERAT TipiOperatGestitiDB = ValorizzaRecordOperatByDB();
                return TipiOperatGestitiDB.Delete();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BD);
                return 0;
            }
        }
        #endregion
        #region Metodi privati
        /// <summary>
        /// Converts one DB row into a ClsOperat and is shared by GetByPK and both GetAllCollection
        /// overloads. A null row throws inside the try and comes back as null after an error
        /// report.
        /// </summary>
        private static ClsOperat GetOperatGestitiByDB(DB.OPERAT tipiOperatDB)
        {
            const string NomeFunzione = "GetOperatGestitiByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsOperat Operat = new ClsOperat();
                Operat.opNome = tipiOperatDB.OpNome;
                return Operat;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BD);
                return null;
            }
        }

        /// <summary>
        /// Works in the opposite direction of GetOperatGestitiByDB: copies the instance's opNome
        /// into a new DB.OPERAT for the write methods.
        /// </summary>
        private DB.OPERAT ValorizzaRecordOperatByDB()
        {
            const string NomeFunzione = "ValorizzaRecordOperatByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.OPERAT oTipolOperatoGestitoDB = new DB.OPERAT();
                oTipolOperatoGestitoDB.OpNome = opNome;
                return oTipolOperatoGestitoDB;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BD);
                return null;
            }
        }

        #endregion


        /// <summary>
        /// Viene letta la tabella Utenti di arcProc Database e vengono gestiti i record nella nuova tabella Operat e parallemente aggiornato le inf nella tab rif BUSINESS/BED
        /// </summary>
        /// <param name="idDbArcProc"></param>
        /// <param name="idUtenteMaster"></param>
       public bool ImportUtenti(string idDbArcProc, string idUtenteMaster)
        {
            // Delegates with an empty group, which makes the three-argument version skip the group
            // association step.
            return ImportUtenti(idDbArcProc, idUtenteMaster, "");
        }


        /// <summary>
        /// Viene letta la tabella Utenti di arcProc Database e vengono gestiti i record nella nuova tabella Operat e parallemente aggiornato le inf nella tab rif BUSINESS/BED
        /// </summary>
        /// <param name="idDbArcProc"></param>
        /// <param name="idUtenteMaster"></param>
       public bool ImportUtenti(string idDbArcProc, string idUtenteMaster, string gruppo)
       {
            const string NomeFunzione = "ImportUtenti";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
           try
           {
               // Source users come from the arcProc database. Each row must have an OpNome column,
               // which is used as login, as input for the password and as the business user name.
               System.Data.DataTable tabImport = DB.BUS_Connessioni.GetUtentiArcProc(idDbArcProc);
               // If the source table or the master id is null, or the master user is not found,
               // nothing is imported and the method still returns true.
               if (tabImport != null && idUtenteMaster != null)
               {
                   DB.Utenti oUtenteUsatoModello = DB.Utenti.GetByPk(idUtenteMaster);
                   if (oUtenteUsatoModello != null)
                   {
                       // The template's AttivoWeb is set to N in memory before the loop, so every
                       // new user copies N. The template itself is not saved here.
                       oUtenteUsatoModello.AttivoWeb = "N";
                       foreach (System.Data.DataRow row in tabImport.Rows)
                       {
                           // Users already present are left as they are and only their business
                           // link is refreshed further down; only absent logins are created.
                           DB.Utenti oFramework = DB.Utenti.GetByPk(row["OpNome"]);
                           if (oFramework == null)
                           {
                               oFramework = new DB.Utenti();
                               oFramework.Login = row["OpNome"].ToString();
                               oFramework.Password = row["OpNome"].ToString();
                               // Converita starts at 0 and becomes 2 only after EncryptDataOne
                               // succeeds. In that case the encrypted login replaces the plain
                               // value in Password.
                               oFramework.Converita = 0;

                               string pwdcryp = "";
                               string erroreEnc = "";
                               if (ClsEncryptionSecurity.EncryptDataOne(row["OpNome"].ToString(), ref pwdcryp, ref erroreEnc))
                               {
                                   oFramework.Password = pwdcryp;
                                   oFramework.Converita = 2;
                               }
                               else
                               {
                                   // A failed encryption stops the whole import at this row with
                                   // false. Users inserted for earlier rows stay in the database.
                                   ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, erroreEnc.ToString(), ClsStrutture.enumTipoErrore.BD);
                                   return false;
                               }
                               oFramework.AttivoWeb = oUtenteUsatoModello.AttivoWeb;
                               oFramework.Barcode_CartellaBase = oUtenteUsatoModello.Barcode_CartellaBase;
                               oFramework.Barcode_CartellaInputArchDiretta = oUtenteUsatoModello.Barcode_CartellaInputArchDiretta;
                               oFramework.Barcode_CartellaInputSpezzamento = oUtenteUsatoModello.Barcode_CartellaInputSpezzamento;
                               oFramework.CartellaModificati = oUtenteUsatoModello.CartellaModificati;
                               oFramework.CartellaReindicizzati = oUtenteUsatoModello.CartellaReindicizzati;
                               oFramework.CartellaScollegati = oUtenteUsatoModello.CartellaScollegati;
                               oFramework.CartellaSorgente = oUtenteUsatoModello.CartellaSorgente;
                               oFramework.CartellaEstratti = oUtenteUsatoModello.CartellaEstratti;
                               oFramework.modoriga = oUtenteUsatoModello.modoriga;
                               oFramework.TitoloForm = oUtenteUsatoModello.TitoloForm;
                               oFramework.ObbligoCambioPwd = "S";
                               // The group link and the business link below run after this call
                               // whatever row count it returns.
                               oFramework.Insert();

                               //gestione gruppo
                               if (!String.IsNullOrEmpty(gruppo))
                               {
                                   // Group membership is recorded by login, and only for users
                                   // created in this run.
                                   DB.Gruppi_AssociazioneUtenti oGruppoAssociato = new DB.Gruppi_AssociazioneUtenti();
                                   oGruppoAssociato.CodGruppo = gruppo;
                                   oGruppoAssociato.Utente = oFramework.Login;
                                   oGruppoAssociato.Insert();
                               }
                           }

                           string userNameBusiness = "";
                           userNameBusiness = row["OpNome"].ToString();
                           // Runs for new and existing users alike, keeping the business/framework
                           // link table aligned with the source login.
                           AggiornaRifUtentiBus_Bf(oFramework, userNameBusiness);
                       }
                   }
               }
               

               return true;
           }
           catch (Exception ex)
           {
               ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BD);
               return false;
           }
       }
        #endregion
        /// <summary>
        /// Looks for a link row by framework user first; if one is found, both names are
        /// overwritten and saved. Otherwise it tries the business side with the framework login,
        /// and a row found there is left unchanged. Only when neither lookup finds a row is a new
        /// link inserted. Any exception is swallowed without a report, so one failing link does not
        /// stop ImportUtenti's loop.
        /// </summary>
        public void AggiornaRifUtentiBus_Bf(DB.Utenti oUtenteBf, string userNameBusiness)
        {
            try
            {
                ClsBusUtenti oRef = ClsBusUtenti.GetByUtenteBed(oUtenteBf.Login);
                if (oRef == null)
                {
                    oRef = ClsBusUtenti.GetByUtenteBusiness(oUtenteBf.Login);
                    if (oRef == null)
                    {
                        oRef = new ClsBusUtenti();
                        oRef.UtenteBed = oUtenteBf.Login;
                        oRef.UtenteBusiness = userNameBusiness;
                        oRef.Insert();
                    }
                }
                else
                {
                    oRef.UtenteBed = oUtenteBf.Login;
                    oRef.UtenteBusiness = userNameBusiness;
                    oRef.Update();
                }
            }
            catch
            {

            }
        }

        #region subclasses
        /// <summary>
        /// Classe che gestisciogli elementi del datatable OPERAT_Collection
        /// </summary>
        [Serializable]
        public class OPERAT_Collection : System.Collections.Generic.List<ClsOperat>
        {


            #region dichiarazioni
            /// <summary>
            /// Total row count for paging. It stays 0 unless a caller sets it, since neither
            /// GetAllCollection overload fills it.
            /// </summary>
            private int _totaleRighePerPaginazione = 0;

            #endregion
            #region proprietà
            public int TotaleRighePerPaginazione
            {
                set
                {
                    this._totaleRighePerPaginazione = value;
                }
                get
                {
                    return _totaleRighePerPaginazione;
                }
            }
            #endregion
        }
        #endregion










    }
}
