/*
 * Manages which program modules are activated on which machines by wrapping the
 * DB.KEY_ModuliAttivati data layer. Reads either map rows into ClsKEYModuliAttivati objects or
 * return DataTables, and some of those tables gain a Descrizione column filled from ClsSecurity.
 * SpostaModuloAltroPc moves one module between machines: it checks the destination, deletes the
 * activation from the source and inserts it on the destination. AbilitaComputerModulo activates a
 * list of modules on the current machine after licence and user-count checks. The public methods
 * catch exceptions, report them through ClsGestioneMessaggi and return null, -1 or false instead
 * of throwing.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Text;
using Utility;
using GestoreMessaggi;
using System.Xml.Serialization;
namespace GestoreFramework
{
    /// <summary>
    /// Gestione dei moduli attivati sulle macchine.
    /// </summary>
    public class ClsKEYModuliAttivati : Cls_Base
    {
        #region Attributi e Propievta

        /// <summary>
        /// Class name passed to GetChiamante so that error reports identify both the class and the
        /// method.
        /// </summary>
        private const string NomeClasse = "ClsKEYModuliAttivati";

        private int? _Id;
        public int? Id
        {
            get { return _Id; }
            set { _Id = value; }
        }

        private string _NomeModulo;
        public string NomeModulo
        {
            get { return _NomeModulo; }
            set { _NomeModulo = value; }
        }

        private string _IdMacchina;
        public string IdMacchina
        {
            get { return _IdMacchina; }
            set { _IdMacchina = value; }
        }

        private string _NomeMacchina;
        public string NomeMacchina
        {
            get { return _NomeMacchina; }
            set { _NomeMacchina = value; }
        }

        private DateTime? _DataAttivazione;
        public DateTime? DataAttivazione
        {
            get { return _DataAttivazione; }
            set { _DataAttivazione = value; }
        }

        #endregion

        #region Costruttori
        /// <summary> 
        /// Costruttore senza parametri. 
        /// </summary> 
        public ClsKEYModuliAttivati()
        {
        }

        /// <summary> 
        /// Costruttore con sender. 
        /// </summary> 
        public ClsKEYModuliAttivati(object sender)
            : base(sender)
        {
        }

        #endregion

        #region Metodi
        /// <summary>
        /// Loads the activation rows matching machine and module name and converts each one through
        /// GetKEYModuliAttivatiByDB. On any error the failure is reported and the caller gets null,
        /// not an empty collection.
        /// </summary>
        public ClsKEYModuliAttivati_Collection GetModuliAttivati(string nomeMacchina, string nomeModulo)
        {
            string nomeMetodo = "GetModuliAttivati";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.KEY_ModuliAttivati_Collection mods = DB.KEY_ModuliAttivati.GetModuliAttivati(nomeMacchina, nomeModulo);
                ClsKEYModuliAttivati_Collection clsmods = new ClsKEYModuliAttivati_Collection();
                foreach (DB.KEY_ModuliAttivati mod in mods)
                {
                    clsmods.Add(GetKEYModuliAttivatiByDB(mod));
                }
                return clsmods;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }
        }

        /// <summary>
        /// Copies the five persisted fields of a data-layer row into a new instance. The instance
        /// is built with the parameterless constructor, so it carries no sender.
        /// </summary>
        private ClsKEYModuliAttivati GetKEYModuliAttivatiByDB(DB.KEY_ModuliAttivati mod)
        {
            string nomeMetodo = "GetKEYModuliAttivatiByDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                ClsKEYModuliAttivati cls = new ClsKEYModuliAttivati();
                cls.Id = mod.Id;
                cls.IdMacchina = mod.IdMacchina;
                cls.NomeModulo = mod.NomeModulo;
                cls.NomeMacchina = mod.NomeMacchina;
                cls.DataAttivazione = mod.DataAttivazione;

                return cls;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }
        }

        /// <summary>
        /// Returns the row count reported by the data layer, or -1 after a reported exception, so
        /// callers can tell a failure from zero deleted rows.
        /// </summary>
        public int DeleteModuliAttivati(int id, string nomeMacchina, string idMacchina, string nomeModulo)
        {
            string nomeMetodo = "DeleteModuliAttivati";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return DB.KEY_ModuliAttivati.DeleteModuliAttivati(id, nomeMacchina, idMacchina, nomeModulo);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return -1;
            }
        }

        /// <summary>
        /// Passes the data layer's machine table through unchanged, or returns null after a
        /// reported error.
        /// </summary>
        public DataTable GetElencoMacchine()
        {
            string nomeMetodo = "GetElencoMacchine";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DataTable dt = new DataTable();
                return DB.KEY_ModuliAttivati.GetElencoMacchine();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }
        }

        public DataTable GetElencoMacchineDaemonAgg()
        {
            string nomeMetodo = "GetElencoMacchineDaemonAgg";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DataTable dt = new DataTable();
                return DB.KEY_ModuliAttivati.GetElencoMacchineDaemonAgg();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }
        }

        /// <summary>
        /// Adds a Descrizione string column and fills it row by row using the module name in column
        /// 0, as looked up by ClsSecurity. When the lookup is blank or whitespace, the module name
        /// itself is used, so a module with no registered description shows its raw code.
        /// </summary>
        public DataTable GetElencoModuli()
        {
            string nomeMetodo = "GetElencoModuli";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DataTable dt = new DataTable();
                dt = DB.KEY_ModuliAttivati.GetElencoModuli();
                dt.Columns.Add("Descrizione", Type.GetType("System.String"));
                ClsSecurity sec = new ClsSecurity(null);
                if (dt != null)
                    for (int i = 0; i < dt.Rows.Count; i++)
                    {
                        dt.Rows[i]["Descrizione"] = sec.GetDescrizioneFromNomeModulo(dt.Rows[i][0].ToString());
                        if (dt.Rows[i]["Descrizione"].ToString().Trim() == string.Empty)
                        {
                            dt.Rows[i]["Descrizione"] = dt.Rows[i][0].ToString();
                        }
                    }
                return dt;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }

        }


        /// <summary>
        /// Passes the data layer's grid table through unchanged, or returns null after a reported
        /// error.
        /// </summary>
        public DataTable GetElencoMacchineGrid()
        {
            string nomeMetodo = "GetElencoMacchineGrid";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DataTable dt = new DataTable();
                return DB.KEY_ModuliAttivati.GetElencoMacchineGrid();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }

        }

        /// <summary>
        /// Same Descrizione enrichment as GetElencoModuli, applied to the table the data layer
        /// returns for the given machine name.
        /// </summary>
        public DataTable GetElencoMacchineGridAltre(string nomeMacchina)
        {
            string nomeMetodo = "GetElencoMacchineGridAltre";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DataTable dt = new DataTable();
                dt = DB.KEY_ModuliAttivati.GetElencoMacchineGridAltre(nomeMacchina);
                dt.Columns.Add("Descrizione", Type.GetType("System.String"));
                ClsSecurity sec = new ClsSecurity(null);
                if (dt != null)
                    for (int i = 0; i < dt.Rows.Count; i++)
                    {
                        dt.Rows[i]["Descrizione"] = sec.GetDescrizioneFromNomeModulo(dt.Rows[i][0].ToString());
                        if (dt.Rows[i]["Descrizione"].ToString().Trim() == string.Empty)
                        {
                            dt.Rows[i]["Descrizione"] = dt.Rows[i][0].ToString();
                        }
                    }
                return dt;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }

        }

        /// <summary>
        /// Returns the modules of one machine, identified by name and hardware id, with the same
        /// Descrizione fallback. SpostaModuloAltroPc relies on the NomeModulo column of this table.
        /// </summary>
        public DataTable GetElencoModuliGrid(string nomeMacchina, string idMacchina)
        {
            string nomeMetodo = "GetElencoModuliGrid";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DataTable dt = new DataTable();
                dt = DB.KEY_ModuliAttivati.GetElencoModuliGrid(nomeMacchina, idMacchina);
                dt.Columns.Add("Descrizione", Type.GetType("System.String"));
                ClsSecurity sec = new ClsSecurity(null);
                if (dt != null)
                    for (int i = 0; i < dt.Rows.Count; i++)
                    {
                        dt.Rows[i]["Descrizione"] = sec.GetDescrizioneFromNomeModulo(dt.Rows[i][0].ToString());
                        if (dt.Rows[i]["Descrizione"].ToString().Trim() == string.Empty)
                        {
                            dt.Rows[i]["Descrizione"] = dt.Rows[i][0].ToString();
                        }
                    }
                return dt;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }

        }

        /// <summary>
        /// Moves a module in three steps whose order matters. It refuses if the destination already
        /// has the module, then deletes the source activation, then inserts on the destination only
        /// when the delete removed at least one row.
        /// </summary>
        public bool SpostaModuloAltroPc(string nomeMacchinaSorgente, string idMacchinaSorgente, string nomeMacchinaDestinazione, string idMacchinaDestinazione,
            string nomeModulo)
        {
            string nomeMetodo = "SpostaModuloAltroPc";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // If this returns null after an error, reading Rows throws, and the outer catch
                // reports it and returns false.
                DataTable dt = GetElencoModuliGrid(nomeMacchinaDestinazione, idMacchinaDestinazione);
                foreach (DataRow dr in dt.Rows)
                {
                    if (dr["NomeModulo"].ToString() == nomeModulo)
                    {
                        // Raised as a functional error, not a technical one, with the module name
                        // and destination machine as message arguments.
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ERRORE_MODULO_GIA_ASSEGNATO,
                            ClsStrutture.enumTipoErrore.FUNZIONALE, new string[] { nomeModulo, nomeMacchinaDestinazione });
                        return false;
                    }
                }

                // Inserting only after a positive delete keeps the module from ending up active on
                // both machines. A delete returning 0 or -1 skips the insert, yet the method still
                // returns true.
                int RowsAffected = DeleteModuliAttivati(1, nomeMacchinaSorgente, idMacchinaSorgente, nomeModulo);
                if (RowsAffected > 0)
                {
                    List<string> lista = new List<string>();
                    lista.Add(nomeModulo);
                    // The destination activation is stamped with the local current time.
                    DB.KEY_ModuliAttivati.InsertModuliAttivati(1, nomeMacchinaDestinazione, idMacchinaDestinazione, lista, DateTime.Now);
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante,
                    ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
            }
            return false;
        }

        /// <summary>
        /// Activates the given modules on the machine this code runs on, identified by
        /// ClsSecurity's machine name and hardware id. Every module is checked before anything is
        /// written, and the insert happens only if no module failed, so a subset is never inserted.
        /// </summary>
        public bool AbilitaComputerModulo(List<ClsAnagModulo> moduliDaAttivare)
        {

            ClsSecurity cSecurity = new ClsSecurity(this);
            string nomeMetodo = "AbilitaComputerModulo";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);

            string result = string.Empty;
            string error = string.Empty;
            try
            {
                result = String.Empty;
                // The expiry test runs only when the licence has an expiry date. An empty date
                // skips it, and an expired licence returns false without a message from this
                // method.
                if (!ClsSecurity.infoLicenza.DataScadenza.Equals(String.Empty))
                    {
                    if (cSecurity.IsLicenzaScaduta())
                    {
                        return false;
                    }
                }
                string nomeMacchina = cSecurity.GetNomeMacchina();
                string hardwareId = cSecurity.GetHardwareId();
                int numUtentiAcquistati, numUtentiAttivi;

                StringBuilder sbNoCode = new StringBuilder();
                StringBuilder sbNoUtenti = new StringBuilder();
                List<string> codMods = new List<string>();
                foreach (ClsAnagModulo clsModule in moduliDaAttivare)
                {
                    // An empty code is recorded but the loop continues, so all problems are
                    // gathered into one message.
                    if (clsModule.CodModulo.Equals(String.Empty))
                    {
                        sbNoCode.Append(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_CODICE_MODULO_NON_VALIDO,
                            new string[] { clsModule.CodModulo }) + Environment.NewLine);
                    }
                    numUtentiAcquistati = cSecurity.GetNumUtentiAcquistatiModulo(clsModule.CodModulo);
                    numUtentiAttivi = cSecurity.GetNumUtentiAttiviModulo(clsModule.CodModulo);
                    // A module is full when its purchased users are positive and not above the
                    // active ones. For example, 5 purchased with 5 active fails and 5 with 4
                    // passes; 0 purchased is treated as no limit and passes.
                    if (numUtentiAcquistati <= numUtentiAttivi && numUtentiAcquistati > 0)
                    {
                        sbNoUtenti.Append(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_UTENTI_SUPERATI,
                            new string[] { clsModule.CodModulo }) + Environment.NewLine);
                    }
                    codMods.Add(clsModule.CodModulo);

                }
                // Empty-code errors take precedence; user-limit errors are reported only when
                // every code was valid.
                if (!string.IsNullOrEmpty(sbNoCode.ToString()))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, sbNoCode.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                    return false;
                }
                else if (!string.IsNullOrEmpty(sbNoUtenti.ToString()))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, sbNoUtenti.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                    return false;
                }

                // All codes go in one insert call, with the same machine, hardware id and
                // timestamp.
                DB.KEY_ModuliAttivati.InsertModuliAttivati(1, nomeMacchina, hardwareId, codMods, DateTime.Now);
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.TECNICO);
                return false;
            }
        }
        #endregion

    }


    /// <summary>
    /// List of module activations that also carries a total row count for paging. Whoever fills the
    /// list sets the count; GetModuliAttivati leaves it at zero.
    /// </summary>
    [Serializable] public class ClsKEYModuliAttivati_Collection : List<ClsKEYModuliAttivati>
    {
        private int _totaleRighePerPaginazione;

        public ClsKEYModuliAttivati_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get{ return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
