/*
 * Manages stored parameter values, each keyed by company (Ditta), user (Utente) and parameter id,
 * where company or user may be '*' to act as a wildcard default. Objects convert to and from
 * DB.ElencoParametriValori records through GetDB and ValorizzaRecordByDB. An IsNew flag is true
 * for objects built in code and false for objects loaded by GetDB. Valida gathers every validation
 * message and, for new objects, rejects a company/user/parameter triple that already exists;
 * Insert and Update both run it first. GetValore finds the value in force for a company and user
 * by trying four key combinations, from most to least specific.
 */
using System;
using System.Collections.Generic;
using static Utility.ClsStrutture;


namespace GestoreFramework
{
    public class ClsElencoParametriValori : Cls_Base
    {
        /// <summary>
        /// Shared by all instances and used as the error sender by the static readers and by
        /// GetValore.
        /// </summary>
        public static object senderStatico;
        const string NomeClasse = "ClsElencoParametriValori";

        #region membri privati
        private int _IdParametriValori;
        private string _Utente;
        private string _Ditta;
        private int _IdParametro;
        private string _ValoreParametro;
        /// <summary>
        /// Starts true, so any object created in code counts as new. GetDB clears it, which turns
        /// off the duplicate check in Valida.
        /// </summary>
        private bool _IsNew = true;
        #endregion

        #region Costruttore
        public ClsElencoParametriValori()
        {
        }
        public ClsElencoParametriValori(object senderPerGestore)
            : base(senderPerGestore)
        {
            
        }
        #endregion

        #region Proprietà Pubbliche
        public int IdParametriValori
        {
            get { return _IdParametriValori; }
            set { _IdParametriValori = value; }
        }
        public string Utente
        {
            get { return _Utente; }
            set { _Utente = value; }
        }
        public string Ditta
        {
            get { return _Ditta; }
            set { _Ditta = value; }
        }
        public int IdParametro
        {
            get { return _IdParametro; }
            set { _IdParametro = value; }
        }
        public string ValoreParametro
        {
            get { return _ValoreParametro; }
            set { _ValoreParametro = value; }
        }
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region metodi privati
        /// <summary>
        /// Copies every column into a new object and marks it as not new. A null id or parameter id
        /// on the record throws on .Value, which is reported and gives null.
        /// </summary>
        public static ClsElencoParametriValori GetDB(DB.ElencoParametriValori db)
        {
            const string NomeFunzione = "GetDB";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsElencoParametriValori cls = new ClsElencoParametriValori();
                cls.IdParametriValori = db.IdParametriValori.Value;
                cls.Utente = db.Utente;
                cls.Ditta = db.Ditta;
                cls.IdParametro = db.IdParametro.Value;
                cls.ValoreParametro = db.ValoreParametro;
                cls.IsNew = false;
                return cls;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Copies all five data columns, including IdParametriValori, into a new record; IsNew is
        /// not part of the record.
        /// </summary>
        public DB.ElencoParametriValori ValorizzaRecordByDB()
        {
            const string NomeFunzione = "ValorizzaRecordByDB";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {

                DB.ElencoParametriValori rec = new DB.ElencoParametriValori();
                rec.IdParametriValori = IdParametriValori;
                rec.Utente = Utente;
                rec.Ditta = Ditta;
                rec.IdParametro = IdParametro;
                rec.ValoreParametro = ValoreParametro;

                return rec;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Runs every rule instead of stopping at the first, so error collects one line per
        /// problem. For example, an empty Ditta together with IdParametro 0 gives two lines and
        /// false. The duplicate lookup runs only when the object is new and all field checks have
        /// passed, so it never queries with incomplete keys.
        /// </summary>
        public bool Valida(out string error)
        {
            const string NomeFunzione = "Valida";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            // Assigned before the try, so the out parameter holds a string even if a check throws.
            error = "";
            try
            {
                bool Esito = true;
                if (string.IsNullOrEmpty(Ditta))
                {
                    error = "Impostare la ditta o '*'" + Environment.NewLine;
                    Esito = false;
                }
                // Zero means no parameter was chosen, since it is the default of an unset int.
                if (IdParametro == 0)
                {
                    error += "Impostare il parametro" + Environment.NewLine;
                    Esito = false;
                }
                if (string.IsNullOrEmpty(Utente))
                {
                    error += "Impostare l'utente o '*'" + Environment.NewLine;
                    Esito = false;
                }
                if (string.IsNullOrEmpty(ValoreParametro))
                {
                    error += "Impostare il valore parametro" + Environment.NewLine;
                    Esito = false;
                }
                if (IsNew && Esito)
                {
                    //  controllo che non esiste già la valorizzazione
                    if (GetByUtenteDittaParametro(Ditta, Utente, IdParametro) != null)
                    {
                        error += "Attenzione esiste già una valorizzazione per la ditta: '" + Ditta + "' utente: '" + Utente + "'" ;
                        Esito = false;
                    }
                }

                return Esito;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return false;
            }
        }

        private bool ValidaCancellazione()
        {
            return true;
        }

        #endregion

        #region metodi pubblici

        /// <summary>
        /// Insert
        /// </summary>
        public bool Insert()
        {
            const string NomeFunzione = "Insert";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            
            try
            {
                string error;
                // The message text from Valida is dropped and callers only see false; to show the
                // reasons, call Valida directly before Insert.
                if (!Valida(out error))
                {
                    return false;
                }

                // The new key is the current maximum plus one, so a maximum of 41 gives 42. It is
                // assigned only after validation passes, so a rejected object keeps its previous
                // id.
                IdParametriValori = DB.ElencoParametriValori.GetMax() + 1;
                // A record Insert result of -1 maps to false; any other result counts as success.
                return (ValorizzaRecordByDB().Insert() != -1);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Update
        /// </summary>
        public bool Update()
        {
            const string NomeFunzione = "Update";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                string error;
                // Objects loaded through GetDB have IsNew false and skip the duplicate check. An
                // object built with new still runs that check and is refused if its triple already
                // exists.
                if (!Valida(out error))
                {
                    return false;
                }
  
                return (ValorizzaRecordByDB().Update() != -1);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Delete
        /// </summary>
        public int Delete()
        {
            const string NomeFunzione = "Delete";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (!ValidaCancellazione())
                    return -1;

                // Returns the record's Delete result, or -1 on a caught exception; the record
                // carries all current fields.
                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return -1;
            }
        }

        /// <summary>
        /// Returns the first matching object, or null both when nothing matches and when the lookup
        /// fails. Valida treats any non-null result as proof that the triple exists.
        /// </summary>
        public static ClsElencoParametriValori GetByUtenteDittaParametro(string par_ditta, string utente, int par_idparametro)
        {
            const string NomeFunzione = "GetByUtenteDittaParametro";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.ElencoParametriValori rec = DB.ElencoParametriValori.GetByUtenteDittaParametro(par_ditta, utente, par_idparametro);

                if (rec != null)
                {
                    return GetDB(rec);
                }

                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static ClsElencoParametriValori GetByPk(object Codice)
        {
            const string NomeFunzione = "GetByPK";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                DB.ElencoParametriValori rec = DB.ElencoParametriValori.GetByPk(Codice);
                if (rec != null)
                {
                    return GetDB(rec);
                }
                else
                    return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static ClsElencoParametriValori_Collection GetAllByFiltri(string ditta, string login, int idparametro)
        {
            const string NomeFunzione = "GetAll";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            // Created before the try so a failure returns the rows converted so far instead of
            // null.
            ClsElencoParametriValori_Collection Lista = new ClsElencoParametriValori_Collection();
            try
            {
                DB.ElencoParametriValori_Collection ListaDb = DB.ElencoParametriValori.GetAllByFiltri(ditta, login, idparametro);
                if (ListaDb != null)
                {
                    foreach (DB.ElencoParametriValori db in ListaDb)
                    {
                        Lista.Add(ClsElencoParametriValori.GetDB(db));
                    }
                }

                return Lista;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return Lista;
            }
        }

        /// <summary>
        /// Loads every stored value with no filter and no explicit ordering.
        /// </summary>
        public static ClsElencoParametriValori_Collection GetAll()
        {
            const string NomeFunzione = "GetAll";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            
            ClsElencoParametriValori_Collection Lista = new ClsElencoParametriValori_Collection();
            try
            {
                DB.ElencoParametriValori_Collection ListaDb = DB.ElencoParametriValori.GetAllCollection();
                if (ListaDb != null)
                {
                    foreach (DB.ElencoParametriValori db in ListaDb)
                    {
                        Lista.Add(ClsElencoParametriValori.GetDB(db));
                    }
                }
            
                return Lista;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return Lista;
            }
        }

        /// <summary>
        /// Tries four lookups in turn and stops at the first that returns rows, taking the first
        /// row's value. For company A and user bob the order is (A, bob), (A, '*'), ('*', bob),
        /// ('*', '*'). A company-wide value therefore beats a user-wide one, and the global default
        /// is used only when nothing more specific exists.
        /// </summary>
        static public bool GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri p , string Ditta, string Utente, out string valore)
        {
            // Emptied first so callers reading valore after a false result get an empty string.
            valore = "";
            const string NomeFunzione = "GetValore";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                // The enum member's underlying integer is used as the IdParametro to look for.
                int idparam = (int)p;
                ClsElencoParametriValori_Collection col = ClsElencoParametriValori.GetAllByFiltri(Ditta, Utente, idparam);
                if (col != null && col.Count > 0)
                {
                    valore = col[0].ValoreParametro;
                    return true;
                }

                // Second try: the company's value for all users.
                col = ClsElencoParametriValori.GetAllByFiltri(Ditta, "*", idparam);
                if (col != null && col.Count > 0)
                {
                    valore = col[0].ValoreParametro;
                    return true;
                }

                // Third try: the user's value for all companies.
                col = ClsElencoParametriValori.GetAllByFiltri("*", Utente, idparam);
                if (col != null && col.Count > 0)
                {
                    valore = col[0].ValoreParametro;
                    return true;
                }

                // Last try: the global default for the parameter.
                col = ClsElencoParametriValori.GetAllByFiltri("*", "*", idparam);
                if (col != null && col.Count > 0)
                {
                    valore = col[0].ValoreParametro;
                    return true;
                }

                // No level matched, so valore stays empty.
                return false;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return false;
            }
        }
        #endregion
    }

    [Serializable()]
    public class ClsElencoParametriValori_Collection : System.Collections.Generic.List<ClsElencoParametriValori>
    {
        #region variabili membro

        /// <summary>
        /// Not set by any loader in this file, so it stays 0 unless a caller assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #endregion

        #region costruttore

        public ClsElencoParametriValori_Collection() { }

        #endregion

        #region accessori di tipo Set/Get

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
}
