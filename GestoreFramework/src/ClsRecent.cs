/*
 * Stores and reads per-user remembered values in Recent rows keyed by a user and a code, packing
 * several fields into one string separated by #. AggiornaRecent inserts or updates a row, GetByPK
 * and GetByPKLogin read one back through GetRecentGestitiByDB, and SpacchettaValoreRecent splits
 * the packed value. SetRecent and GetRecent use this to remember a form's size as width#height,
 * while GetRecentLogin reads a four-field value of user, company, width and height. Errors are
 * reported through GeneraErrore and turned into null, 0 or false.
 */
using System;
using System.Data.Common;

using DB;
using Utility;
using GestoreMessaggi;

using System.Data.SqlClient;
using ChilkatWrapper;



namespace GestoreFramework
{
    public class ClsRecent : Cls_Base
    {
        #region Constants
        private const string NomeClasse = "ClsRecent";
        /// <summary>
        /// Separator for packed values. It is public so callers can build strings that
        /// SpacchettaValoreRecent will split.
        /// </summary>
        public const string C_SEPARATORE = "#";
        #endregion Constants
        /// <summary>
        /// Static, so one value is shared across all instances.
        /// </summary>
        public static Object senderStatico;
        #region Classi
        #endregion Classi

        #region Membri

        #region private
        private string utente;
        private string codice;
        private string valore;
        #endregion

        #region Public
        #endregion

        #endregion Membri

        #region Constructors
        public ClsRecent()
        {
        }

        public ClsRecent(object sender)
            : base(sender)
        {
        }
        #endregion Constructors

        #region Properties
        #region Pubbliche
        public string Utente
        {
            get
            {
                return utente;
            }
            set
            {
                utente = value;
            }
        }
        
        public string Codice
        {
            get
            {
                return codice;
            }
            set
            {
                codice = value;
            }
        }

        public string Valore
        {
            get
            {
                return valore;
            }
            set
            {
                valore = value;
            }
        }

        #endregion
        #endregion Properties

        #region Methods
        #region Pubbliche


        /// <summary>
        /// Calls GetByPK on a new object and returns the stored entry for the user and code, or
        /// null when none exists or an error was reported.
        /// </summary>
        public ClsRecent RecuperaRecent(string strUtente, string strCodice)
        {
            string NomeMetodo = "RecuperaRecent";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsRecent recent = new ClsRecent();
                recent = recent.GetByPK(strUtente, strCodice);

                if (recent != null)
                {
                    return recent;
                }
                return null;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Same as RecuperaRecent, but looks the entry up by code alone through GetByPKLogin.
        /// </summary>
        public ClsRecent RecuperaRecentLogin(string strCodice)
        {
            string NomeMetodo = "RecuperaRecentLogin";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsRecent recent = new ClsRecent();
                recent = recent.GetByPKLogin(strCodice);

                if (recent != null)
                {
                    return recent;
                }
                return null;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Insert-or-update. An unknown user is refused with a reported error and false. Otherwise
        /// the value of the existing user/code row is updated, or a new row is inserted. Returns
        /// true when no error occurred.
        /// </summary>
        public bool AggiornaRecent(string strUtente, string strCodice, string strValore)
        {
            string NomeMetodo = "AggiornaRecent";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool aggiorna = true;
            try
            {
                if (Utenti.GetByPk(strUtente) == null)
                {
                    aggiorna = false;
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, "Utente non trovato", enumTipoErrore.BloccoGenerale);
                }
                else //recupero col pk [utente,codice]...
                {
                    Recent recent = Recent.GetByPk(strUtente, strCodice);
                    if (recent != null)
                    {
                        recent.Valore = strValore;
                        recent.Update();
                    }
                    else
                    {
                        recent = new Recent();
                        recent.Utente = strUtente;
                        recent.Codice = strCodice;
                        recent.Valore = strValore;
                        recent.Insert();
                    }
                }
            }
            catch (Exception e)
            {
                aggiorna = false;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
            }
            return aggiorna;
        }

        /// <summary>
        /// Splits the value of the object passed in, not of this instance, on #: "800#600" gives
        /// ["800", "600"], and a value without # gives a single element.
        /// </summary>
        public string[] SpacchettaValoreRecent(ClsRecent recent)
        {
            return recent.Valore.Split(C_SEPARATORE.ToCharArray());
        }

        /// <summary>
        /// Reads the row keyed by user and code and wraps it, or returns null when the row is
        /// absent or after a reported exception.
        /// </summary>
        public ClsRecent GetByPK(object utente, object codice)
        {
            string NomeMetodo = "GetByPK";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Recent recentDB = Recent.GetByPk(utente, codice);
                if (recentDB != null)
                {
                    return GetRecentGestitiByDB(recentDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Reads a row by code alone through Recent.GetByPkLogin and wraps it, or returns null.
        /// </summary>
        public ClsRecent GetByPKLogin(object codice)
        {
            string NomeMetodo = "GetByPKLogin";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Recent recentDB = Recent.GetByPkLogin(codice);
                if (recentDB != null)
                {
                    return GetRecentGestitiByDB(recentDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Inserts a Recent built from this instance's user, code and value; returns 0 after a
        /// reported exception.
        /// </summary>
        public int Insert()
        {
            string NomeMetodo = "Insert";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return ValorizzaRecordRecentByDB().Insert();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return 0;
            }
        }

        /// <summary>
        /// Updates using a Recent built from this instance's three fields; returns 0 after a
        /// reported exception.
        /// </summary>
        public int Update()
        {
            string NomeMetodo = "Update";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return ValorizzaRecordRecentByDB().Update();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return 0;
            }
        }

        /// <summary>
        /// Deletes using a Recent built from this instance's three fields; returns 0 after a
        /// reported exception.
        /// </summary>
        public int Delete()
        {
            string NomeMetodo = "Delete";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return ValorizzaRecordRecentByDB().Delete();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return 0;
            }
        }

        #endregion
        #region Privati

        /// <summary>
        /// Copies Codice and Valore into a new ClsRecent; its Utente stays null.
        /// </summary>
        private ClsRecent GetRecentGestitiByDB(Recent recentDB)
        {
            string NomeMetodo = "GetRecentGestitiByDB";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsRecent recentGestito = new ClsRecent();
                recentGestito.Codice = recentDB.Codice;
                recentGestito.Valore = recentDB.Valore;
                return recentGestito;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }


        /// <summary>
        /// Reverse mapping used by Insert, Update and Delete: a new Recent holding this instance's
        /// user, code and value.
        /// </summary>
        private Recent ValorizzaRecordRecentByDB()
        {
            string NomeMetodo = "ValorizzaRecordRecentByDB";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Recent recentDB = new Recent();
                recentDB.Utente = this.Utente;
                recentDB.Codice = this.Codice;
                recentDB.Valore = this.Valore;
                return recentDB;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Saves a form size as width#height; for example, 800 and 600 become "800#600". The size
        /// is stored when both sides are at least 150, and also for
        /// FORM_VISUALIZZATORE_MASSIMIZZATA at any size. When both conditions hold, the same row is
        /// written twice with the same value. Returns true unless an exception occurred.
        /// </summary>
        public bool SetRecent(string login, string FormRecent, int width, int height)
        {
            string NomeMetodo = "SetRecent";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = false;
            try
            {
                ClsRecent recent = new ClsRecent();
                if (width >= 150 && height >= 150)
                {
                    recent.AggiornaRecent(login, FormRecent, width + C_SEPARATORE + height);
                }

                if (FormRecent == "FORM_VISUALIZZATORE_MASSIMIZZATA")
                {
                    recent.AggiornaRecent(login, FormRecent, width + C_SEPARATORE + height);
                }
                res = true;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
            }
            return res;
        }


        /// <summary>
        /// Reads a stored form size. A stored value without # is deleted and treated as missing.
        /// Otherwise the first two parts are parsed with Convert.ToInt16, so a non-numeric part, or
        /// one outside -32768..32767, throws and yields false. Returns true only if both values are
        /// non-negative; width and height keep the parsed values even when false is returned.
        /// </summary>
        public bool GetRecent(string login, string FormRecent, out int width, out int height)
        {
            string NomeMetodo = "GetRecent";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = false;
            width = 0;
            height = 0;
            try
            {
                ClsRecent recent = new ClsRecent();
                recent = recent.GetByPK(login, FormRecent);
                if (recent != null && !recent.valore.Contains(C_SEPARATORE))
                {
                    recent.Delete();
                    recent = null;
                }
                if (recent != null)
                {
                    string[] valForm = recent.SpacchettaValoreRecent(recent);
                    width = Convert.ToInt16(valForm[0]);
                    height = Convert.ToInt16(valForm[1]);

                    if (width >= 0 && height >= 0)
                    {
                        res = true;
                    }
                }
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                res = false;
            }
            return res;
        }

        /// <summary>
        /// Reads a row by FormRecent alone and expects four #-separated parts: user, company, width
        /// and height, as in "u#D1#800#600". A value without # is deleted first. Fewer than four
        /// parts cause an index error, which is reported and yields false. Unlike GetRecent,
        /// negative sizes still return true.
        /// </summary>
        public bool GetRecentLogin(string login, string FormRecent, out string utente, out string ditta, out int width, out int height)
        {
            string NomeMetodo = "GetRecentLogin";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = false;
            width = 0;
            height = 0;
            utente = String.Empty;
            ditta = String.Empty;
            try
            {
                ClsRecent recent = new ClsRecent();
                recent = recent.GetByPKLogin(FormRecent);
                if (recent != null && !recent.valore.Contains(C_SEPARATORE))
                {
                    recent.Delete();
                    recent = null;
                }
                if (recent != null)
                {
                    string[] valForm = recent.SpacchettaValoreRecent(recent);
                    utente = valForm[0];
                    ditta = valForm[1];
                    width = Convert.ToInt16(valForm[2]);
                    height = Convert.ToInt16(valForm[3]);
                    res = true;
                }
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                res = false;
            }
            return res;
        }
        #endregion Privati
        #endregion Methods
    }
}
