/*
 * Represents one lead record as mutable properties, one per column, and offers lookups through
 * DB.leads. These link leads to customers, suppliers, email addresses and accounting entries.
 * Numeric and date columns are nullable so a database NULL can be held as null, and each date
 * column also has a string property over the same backing field through TnetConvert. The lookups
 * read ClsFramework.AziendaBusiness on every call and pass it to the DB layer, stopping before the
 * query when it is empty. The three instance methods report through a bool result plus ref
 * parameters, turning exceptions into msgErrore text. ClsLeads_Collection is a list of leads with
 * a separately stored paging total.
 */
namespace GestoreFramework
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.Common;
    using System.Data.SqlClient;
    using Utility;

    /// <summary>
    /// Instances are plain data holders; the query methods below neither read nor fill these
    /// properties.
    /// </summary>
    public class ClsLeads : Cls_Base
    {
        private const string NomeClasse = "ClsLeads";

        //Colonne tabella
        private string _codditt;
        /// <summary>
        /// Nullable key: null means no value has been set, which is distinct from 0.
        /// </summary>
        private int? _le_codlead;
        private string _le_descr1;
        private string _le_descr2;
        private string _le_indir;
        private string _le_cap;
        private string _le_citta;
        private string _le_prov;
        private string _le_codfis;
        private string _le_pariva;
        private string _le_telef;
        private string _le_faxtlx;
        private string _le_contatt;
        /// <summary>
        /// Date columns are held as DateTime?; the matching _Str properties read and write these
        /// same fields, so there is no second copy to keep in step.
        /// </summary>
        private DateTime? _le_ultagg;
        /// <summary>
        /// Small integer columns use short?, so a caller assigning an int must cast it, and values
        /// outside -32768..32767 do not fit.
        /// </summary>
        private short? _le_zona;
        private short? _le_categ;
        private short? _le_agente;
        private string _le_banc1;
        private string _le_banc2;
        /// <summary>
        /// _le_abi and _le_cab are int? rather than strings, so any leading zeros in the source
        /// values are not kept.
        /// </summary>
        private int? _le_abi;
        private int? _le_cab;
        private string _le_note;
        private string _le_stato;
        private short? _le_agente2;
        private string _le_note2;
        private string _le_email;
        private string _le_website;
        private string _le_usaem;
        private short? _le_codling;
        private string _le_status;
        private short? _le_codcana;
        private string _le_opnome;
        private string _le_webuid;
        private string _le_webpwd;
        private int? _le_conto;
        private string _le_siglaric;
        private string _le_cell;
        private string _le_titolo;
        private string _le_libstr1;
        private short? _le_libint1;
        private short? _le_codcptr;
        private int? _le_codpartn;
        private int? _le_opinc;
        private short? _le_codperv;
        private int? _le_coddest;
        private short? _le_clascon;
        private short? _le_listino;
        private DateTime? _le_servdtua;
        /// <summary>
        /// Flag-like columns such as this one are held as strings, not bools, so they carry
        /// whatever text the column holds.
        /// </summary>
        private string _le_servdeleted;
        private int? _le_clircodlprov;
        private string _le_clirdeleted;
        private string _le_clirupdated;
        private DateTime? _le_clirdtua;
        private int? _le_idoutlo;
        private string _le_privacy;
        private string _le_contattato;
        private string _le_nonint;

        /// <summary>
        /// Every property from here on is a direct get and set over its backing field with no
        /// validation; only the three _Str properties convert.
        /// </summary>
        public string codditt
        {
            get { return _codditt; }
            set { _codditt = value; }
        }

        public int? le_codlead
        {
            get { return _le_codlead; }
            set { _le_codlead = value; }
        }

        public string le_descr1
        {
            get { return _le_descr1; }
            set { _le_descr1 = value; }
        }

        public string le_descr2
        {
            get { return _le_descr2; }
            set { _le_descr2 = value; }
        }

        public string le_indir
        {
            get { return _le_indir; }
            set { _le_indir = value; }
        }

        public string le_cap
        {
            get { return _le_cap; }
            set { _le_cap = value; }
        }

        public string le_citta
        {
            get { return _le_citta; }
            set { _le_citta = value; }
        }

        public string le_prov
        {
            get { return _le_prov; }
            set { _le_prov = value; }
        }

        public string le_codfis
        {
            get { return _le_codfis; }
            set { _le_codfis = value; }
        }

        public string le_pariva
        {
            get { return _le_pariva; }
            set { _le_pariva = value; }
        }

        public string le_telef
        {
            get { return _le_telef; }
            set { _le_telef = value; }
        }

        public string le_faxtlx
        {
            get { return _le_faxtlx; }
            set { _le_faxtlx = value; }
        }

        public string le_contatt
        {
            get { return _le_contatt; }
            set { _le_contatt = value; }
        }

        public DateTime? le_ultagg
        {
            get { return _le_ultagg; }
            set { _le_ultagg = value; }
        }

        /// <summary>
        /// Text view of le_ultagg: the getter formats the nullable date with
        /// TnetConvert.ToDataString and the setter parses with ToDatetimeOrNull. Writing either
        /// property therefore changes what the other returns.
        /// </summary>
        public string le_ultagg_Str
        {
            get { return TnetConvert.ToDataString(_le_ultagg); }
            set { _le_ultagg = TnetConvert.ToDatetimeOrNull(value); }
        }

        public short? le_zona
        {
            get { return _le_zona; }
            set { _le_zona = value; }
        }

        public short? le_categ
        {
            get { return _le_categ; }
            set { _le_categ = value; }
        }

        public short? le_agente
        {
            get { return _le_agente; }
            set { _le_agente = value; }
        }

        public string le_banc1
        {
            get { return _le_banc1; }
            set { _le_banc1 = value; }
        }

        public string le_banc2
        {
            get { return _le_banc2; }
            set { _le_banc2 = value; }
        }

        public int? le_abi
        {
            get { return _le_abi; }
            set { _le_abi = value; }
        }

        public int? le_cab
        {
            get { return _le_cab; }
            set { _le_cab = value; }
        }

        public string le_note
        {
            get { return _le_note; }
            set { _le_note = value; }
        }

        public string le_stato
        {
            get { return _le_stato; }
            set { _le_stato = value; }
        }

        public short? le_agente2
        {
            get { return _le_agente2; }
            set { _le_agente2 = value; }
        }

        public string le_note2
        {
            get { return _le_note2; }
            set { _le_note2 = value; }
        }

        public string le_email
        {
            get { return _le_email; }
            set { _le_email = value; }
        }

        public string le_website
        {
            get { return _le_website; }
            set { _le_website = value; }
        }

        public string le_usaem
        {
            get { return _le_usaem; }
            set { _le_usaem = value; }
        }

        public short? le_codling
        {
            get { return _le_codling; }
            set { _le_codling = value; }
        }

        public string le_status
        {
            get { return _le_status; }
            set { _le_status = value; }
        }

        public short? le_codcana
        {
            get { return _le_codcana; }
            set { _le_codcana = value; }
        }

        public string le_opnome
        {
            get { return _le_opnome; }
            set { _le_opnome = value; }
        }

        public string le_webuid
        {
            get { return _le_webuid; }
            set { _le_webuid = value; }
        }

        public string le_webpwd
        {
            get { return _le_webpwd; }
            set { _le_webpwd = value; }
        }

        public int? le_conto
        {
            get { return _le_conto; }
            set { _le_conto = value; }
        }

        public string le_siglaric
        {
            get { return _le_siglaric; }
            set { _le_siglaric = value; }
        }

        public string le_cell
        {
            get { return _le_cell; }
            set { _le_cell = value; }
        }

        public string le_titolo
        {
            get { return _le_titolo; }
            set { _le_titolo = value; }
        }

        public string le_libstr1
        {
            get { return _le_libstr1; }
            set { _le_libstr1 = value; }
        }

        public short? le_libint1
        {
            get { return _le_libint1; }
            set { _le_libint1 = value; }
        }

        public short? le_codcptr
        {
            get { return _le_codcptr; }
            set { _le_codcptr = value; }
        }

        public int? le_codpartn
        {
            get { return _le_codpartn; }
            set { _le_codpartn = value; }
        }

        public int? le_opinc
        {
            get { return _le_opinc; }
            set { _le_opinc = value; }
        }

        public short? le_codperv
        {
            get { return _le_codperv; }
            set { _le_codperv = value; }
        }

        public int? le_coddest
        {
            get { return _le_coddest; }
            set { _le_coddest = value; }
        }

        public short? le_clascon
        {
            get { return _le_clascon; }
            set { _le_clascon = value; }
        }

        public short? le_listino
        {
            get { return _le_listino; }
            set { _le_listino = value; }
        }

        public DateTime? le_servdtua
        {
            get { return _le_servdtua; }
            set { _le_servdtua = value; }
        }

        /// <summary>
        /// Same pairing as le_ultagg_Str, over _le_servdtua.
        /// </summary>
        public string le_servdtua_Str
        {
            get { return TnetConvert.ToDataString(_le_servdtua); }
            set { _le_servdtua = TnetConvert.ToDatetimeOrNull(value); }
        }

        public string le_servdeleted
        {
            get { return _le_servdeleted; }
            set { _le_servdeleted = value; }
        }

        public int? le_clircodlprov
        {
            get { return _le_clircodlprov; }
            set { _le_clircodlprov = value; }
        }

        public string le_clirdeleted
        {
            get { return _le_clirdeleted; }
            set { _le_clirdeleted = value; }
        }

        public string le_clirupdated
        {
            get { return _le_clirupdated; }
            set { _le_clirupdated = value; }
        }

        public DateTime? le_clirdtua
        {
            get { return _le_clirdtua; }
            set { _le_clirdtua = value; }
        }

        /// <summary>
        /// Same pairing as le_ultagg_Str, over _le_clirdtua.
        /// </summary>
        public string le_clirdtua_Str
        {
            get { return TnetConvert.ToDataString(_le_clirdtua); }
            set { _le_clirdtua = TnetConvert.ToDatetimeOrNull(value); }
        }

        public int? le_idoutlo
        {
            get { return _le_idoutlo; }
            set { _le_idoutlo = value; }
        }

        public string le_privacy
        {
            get { return _le_privacy; }
            set { _le_privacy = value; }
        }

        public string le_contattato
        {
            get { return _le_contattato; }
            set { _le_contattato = value; }
        }

        public string le_nonint
        {
            get { return _le_nonint; }
            set { _le_nonint = value; }
        }

        /// <summary>
        /// Creates an empty record; every backing field starts null.
        /// </summary>
        public ClsLeads()
        {
        }

        /// <summary>
        /// Passes the sender on to Cls_Base.
        /// </summary>
        public ClsLeads(object sender) : base(sender)
        {
        }

        /// <summary>
        /// Controlla se un Email è gia associato a un Lead
        /// </summary>
        /// <param name="lstEmail">Inidirizzi Email da cercare</param>
        /// <returns></returns>
        public static List<string> GetLeadsByIndirizzoEmail(List<string> lstEmail)
        {
            string AziendaBusiness = ClsFramework.AziendaBusiness;
            List<String> lstErrori = new List<String>();
            if (AziendaBusiness != string.Empty)
            {
                lstErrori = DB.leads.GetLeadsByIndirizzoEmail(lstEmail, AziendaBusiness);
            }
            return lstErrori;
        }

        /// <summary>
        /// Seleziona l’elenco dei lead associati al cliente/fornitore
        /// </summary>
        /// <param name="par_codditt">ID Azienda</param>
        /// <param name="par_le_conto">Codice conto</param>
        /// <param name="par_le_coddest">Codice del destinatario (0 se la sede è legale)</param>
        /// <returns>Se La funzione termina SENZA errori restituisce TRUE (anche in caso di nessun accordo trovato).
        /// Se c'è stato un errore durante la richiesta è false</returns>
        public bool GetLeadsFromClieForn(string par_codditt, int par_le_conto, int par_le_coddest,ref int codLead,ref string msgErrore)
        {
            codLead = 0;
            msgErrore = string.Empty;

            try
            {
                // Placeholder table; it is replaced by the DB result two lines below.
                DataTable dtLeads = new DataTable();
                string AziendaBusiness = ClsFramework.AziendaBusiness;
                // Stops before the query when the business company is empty; the message names
                // ClsFramework.CodiceDitta rather than par_codditt.
                if (AziendaBusiness == string.Empty) { msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta; return false; }

                dtLeads = DB.leads.GetLeadsFromClieForn(par_codditt, par_le_conto, par_le_coddest, AziendaBusiness);

                if (dtLeads != null)
                {
                    if(dtLeads.Rows.Count>0)
                    {
                        // A DBNull in this cell makes Convert.ToInt32 throw, which lands in the
                        // catch and returns false with the exception text.
                        codLead = Convert.ToInt32(dtLeads.Rows[0][0]);
                    }
                    
                }

                return true;
            }
            catch (Exception ex)
            {
                // The full exception text, including the stack trace, becomes the message returned
                // to the caller.
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Esegue la ricerca del cliente o fornitore di un lead in base al lead
        /// </summary>
        /// <param name="par_codditt">ID Azienda</param>
        /// <param name="codiceLead">Codice del lead</param>
        /// <param name="codCliForn">Codice del cliente o fornitore trovato</param>
        public bool GetClienteAssociatoALead (string par_codditt, int codiceLead, ref int codCliForn, ref string msgErrore)
        {
            codCliForn = 0;
            msgErrore = string.Empty;

            try
            {
                DataTable dtLeads = new DataTable();
                string AziendaBusiness = ClsFramework.AziendaBusiness;
                if (AziendaBusiness == string.Empty) { msgErrore = "Nessun azienda business associata alla ditta: "+ClsFramework.CodiceDitta; return false; }

                if (!DB.leads.GetClienteAssociatoALead(par_codditt, codiceLead, AziendaBusiness, ref codCliForn)) { return false; }

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// dtLeads is replaced by a new empty table before any check, so an empty business company
        /// gives the caller an empty table and false. Otherwise dtLeads is overwritten with
        /// whatever the DB layer returns for the given pn_datreg and pn_numreg. If the call throws,
        /// the caller keeps the empty table and gets the exception text.
        /// </summary>
        public bool GetLeadsFromPriNot(string par_codditt, DateTime pn_datreg, int pn_numreg, ref DataTable dtLeads, ref string msgErrore)
        {
            msgErrore = string.Empty;

            try
            {
                dtLeads = new DataTable();
                string AziendaBusiness = ClsFramework.AziendaBusiness;
                if (AziendaBusiness == string.Empty) { msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta; return false; }

                dtLeads = DB.leads.GetLeadsFromPriNot(par_codditt, pn_datreg, pn_numreg, AziendaBusiness);

                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }
    }

    /// <summary>
    /// Serializable list of leads. TotaleRighePerPaginazione stores a total row count for paging as
    /// given, independent of Count, so a page of 20 items can report a larger total.
    /// </summary>
    [Serializable]
    public class ClsLeads_Collection : List<ClsLeads>
    {
        private int _totaleRighePerPaginazione;

        public ClsLeads_Collection()
        {
        }

        /// <summary>
        /// Valorizza il numero totale di righe  - Per paginazione
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }
}
