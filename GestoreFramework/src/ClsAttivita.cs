/*
 * Maps one row of the cract table between the data-layer record DB.cract and a flat object of
 * nullable properties, in both directions, and offers a lookup of the lead tied to a row. GetByPk
 * loads a row by company code and key and hands it to the static GetDB. ValorizzaRecordByDB builds
 * a new DB.cract from the current values. Both mappers report any exception through
 * GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore and return null. Attivita_Lead reads the row
 * from the database named by ClsFramework.AziendaBusiness and returns its ca_codlead through an
 * out parameter.
 */
using System;
using System.Collections.Generic;
using Utility;

namespace GestoreFramework
{
   public class ClsAttivita : Cls_Base
    {
        /// <summary>
        /// Sender used by the static GetDB when reporting errors. Because the field is static, a
        /// value assigned by one caller is seen by every other caller.
        /// </summary>
        public static Object senderStatico;
        /// <summary>
        /// GetChiamante combines this with each method's name into the Chiamante string reported
        /// with errors.
        /// </summary>
        private const string NomeClasse = "ClsAttivita";

        #region Campi e Property
        private string _codditt;
        public string codditt { get { return _codditt; } set { _codditt = value; } }

        /// <summary>
        /// Numeric and date fields are nullable here, so GetDB copies them without unwrapping. An
        /// empty ca_codlead, for instance, simply stays null instead of making the mapping fail.
        /// </summary>
        private Int32? _ca_codcrac;
        public Int32? ca_codcrac { get { return _ca_codcrac; } set { _ca_codcrac = value; } }

        private Int32? _ca_codlead;
        public Int32? ca_codlead { get { return _ca_codlead; } set { _ca_codlead = value; } }

        private Int32? _ca_codoppo;
        public Int32? ca_codoppo { get { return _ca_codoppo; } set { _ca_codoppo = value; } }

        private string _ca_oggetto;
        public string ca_oggetto { get { return _ca_oggetto; } set { _ca_oggetto = value; } }

        private Int16? _ca_codtaco;
        public Int16? ca_codtaco { get { return _ca_codtaco; } set { _ca_codtaco = value; } }

        private Int16? _ca_codsatc;
        public Int16? ca_codsatc { get { return _ca_codsatc; } set { _ca_codsatc = value; } }

        private string _ca_status;
        public string ca_status { get { return _ca_status; } set { _ca_status = value; } }

        private Int32? _ca_opinc;
        public Int32? ca_opinc { get { return _ca_opinc; } set { _ca_opinc = value; } }

        private string _ca_note;
        public string ca_note { get { return _ca_note; } set { _ca_note = value; } }

        private string _ca_modoppo;
        public string ca_modoppo { get { return _ca_modoppo; } set { _ca_modoppo = value; } }

        private DateTime? _ca_ultagg;
        public DateTime? ca_ultagg { get { return _ca_ultagg; } set { _ca_ultagg = value; } }

        /// <summary>
        /// The getter formats the same backing field as ca_ultagg with TnetConvert.ToDataString,
        /// and the setter stores whatever TnetConvert.ToDatetimeOrNull returns, so the two
        /// properties always agree.
        /// </summary>
        public string ca_ultagg_Str { get { return TnetConvert.ToDataString(_ca_ultagg); } set { _ca_ultagg = TnetConvert.ToDatetimeOrNull(value); } }

        private string _ca_opnome;
        public string ca_opnome { get { return _ca_opnome; } set { _ca_opnome = value; } }

        private DateTime? _ca_dataes;
        public DateTime? ca_dataes { get { return _ca_dataes; } set { _ca_dataes = value; } }

        /// <summary>
        /// Same string view over ca_dataes; the _Str properties for ca_dataprev, ca_servdtua and
        /// ca_clirdtua follow the same pattern.
        /// </summary>
        public string ca_dataes_Str { get { return TnetConvert.ToDataString(_ca_dataes); } set { _ca_dataes = TnetConvert.ToDatetimeOrNull(value); } }

        private decimal? _ca_oraes;
        public decimal? ca_oraes { get { return _ca_oraes; } set { _ca_oraes = value; } }

        private decimal? _ca_tempes;
        public decimal? ca_tempes { get { return _ca_tempes; } set { _ca_tempes = value; } }

        private string _ca_libstr1;
        public string ca_libstr1 { get { return _ca_libstr1; } set { _ca_libstr1 = value; } }

        private Int16? _ca_libint1;
        public Int16? ca_libint1 { get { return _ca_libint1; } set { _ca_libint1 = value; } }

        private DateTime? _ca_dataprev;
        public DateTime? ca_dataprev { get { return _ca_dataprev; } set { _ca_dataprev = value; } }

        public string ca_dataprev_Str { get { return TnetConvert.ToDataString(_ca_dataprev); } set { _ca_dataprev = TnetConvert.ToDatetimeOrNull(value); } }

        private decimal? _ca_oraprev;
        public decimal? ca_oraprev { get { return _ca_oraprev; } set { _ca_oraprev = value; } }

        private Int32? _ca_opincpr;
        public Int32? ca_opincpr { get { return _ca_opincpr; } set { _ca_opincpr = value; } }

        private string _ca_luogo;
        public string ca_luogo { get { return _ca_luogo; } set { _ca_luogo = value; } }

        private string _ca_altrep;
        public string ca_altrep { get { return _ca_altrep; } set { _ca_altrep = value; } }

        private Int32? _ca_opincpr2;
        public Int32? ca_opincpr2 { get { return _ca_opincpr2; } set { _ca_opincpr2 = value; } }

        private Int32? _ca_opincpr3;
        public Int32? ca_opincpr3 { get { return _ca_opincpr3; } set { _ca_opincpr3 = value; } }

        private Int32? _ca_opincpr4;
        public Int32? ca_opincpr4 { get { return _ca_opincpr4; } set { _ca_opincpr4 = value; } }

        private string _ca_persona;
        public string ca_persona { get { return _ca_persona; } set { _ca_persona = value; } }

        private DateTime? _ca_servdtua;
        public DateTime? ca_servdtua { get { return _ca_servdtua; } set { _ca_servdtua = value; } }

        public string ca_servdtua_Str { get { return TnetConvert.ToDataString(_ca_servdtua); } set { _ca_servdtua = TnetConvert.ToDatetimeOrNull(value); } }

        private string _ca_servdeleted;
        public string ca_servdeleted { get { return _ca_servdeleted; } set { _ca_servdeleted = value; } }

        private Int32? _ca_clircodcprov;
        public Int32? ca_clircodcprov { get { return _ca_clircodcprov; } set { _ca_clircodcprov = value; } }

        private string _ca_clirdeleted;
        public string ca_clirdeleted { get { return _ca_clirdeleted; } set { _ca_clirdeleted = value; } }

        private string _ca_clirupdated;
        public string ca_clirupdated { get { return _ca_clirupdated; } set { _ca_clirupdated = value; } }

        private DateTime? _ca_clirdtua;
        public DateTime? ca_clirdtua { get { return _ca_clirdtua; } set { _ca_clirdtua = value; } }

        public string ca_clirdtua_Str { get { return TnetConvert.ToDataString(_ca_clirdtua); } set { _ca_clirdtua = TnetConvert.ToDatetimeOrNull(value); } }

        private Int32? _ca_opinc2;
        public Int32? ca_opinc2 { get { return _ca_opinc2; } set { _ca_opinc2 = value; } }

        private Int32? _ca_opinc3;
        public Int32? ca_opinc3 { get { return _ca_opinc3; } set { _ca_opinc3 = value; } }

        private Int32? _ca_opinc4;
        public Int32? ca_opinc4 { get { return _ca_opinc4; } set { _ca_opinc4 = value; } }

        private decimal? _ca_temppr;
        public decimal? ca_temppr { get { return _ca_temppr; } set { _ca_temppr = value; } }

        private string _ca_opnomeinc;
        public string ca_opnomeinc { get { return _ca_opnomeinc; } set { _ca_opnomeinc = value; } }

        private string _ca_tdtipork;
        public string ca_tdtipork { get { return _ca_tdtipork; } set { _ca_tdtipork = value; } }

        private Int16? _ca_tdanno;
        public Int16? ca_tdanno { get { return _ca_tdanno; } set { _ca_tdanno = value; } }

        private string _ca_tdserie;
        public string ca_tdserie { get { return _ca_tdserie; } set { _ca_tdserie = value; } }

        private Int32? _ca_tdnumord;
        public Int32? ca_tdnumord { get { return _ca_tdnumord; } set { _ca_tdnumord = value; } }

        private Int32? _ca_tdvers;
        public Int32? ca_tdvers { get { return _ca_tdvers; } set { _ca_tdvers = value; } }

        private string _ca_maimeetinv;
        public string ca_maimeetinv { get { return _ca_maimeetinv; } set { _ca_maimeetinv = value; } }

        #endregion

        #region Constructors

        public ClsAttivita()
        {
        }
        public ClsAttivita(Object sender)
            : base(sender)
        {

        }
        #endregion

        #region GetDB
        /// <summary>
        /// Copies every column of the record straight into a new instance. Because no value is
        /// unwrapped, the catch is reached only by a null db or by an exception thrown while the
        /// record's fields are read; it reports the error and returns null.
        /// </summary>
        public static ClsAttivita GetDB(DB.cract db)
        {
            String NomeMetodo = "GetDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return new ClsAttivita
                {
                    codditt = db.codditt,
                    ca_codcrac = db.ca_codcrac,
                    ca_codlead = db.ca_codlead,
                    ca_codoppo = db.ca_codoppo,
                    ca_oggetto = db.ca_oggetto,
                    ca_codtaco = db.ca_codtaco,
                    ca_codsatc = db.ca_codsatc,
                    ca_status = db.ca_status,
                    ca_opinc = db.ca_opinc,
                    ca_note = db.ca_note,
                    ca_modoppo = db.ca_modoppo,
                    ca_ultagg = db.ca_ultagg,
                    ca_opnome = db.ca_opnome,
                    ca_dataes = db.ca_dataes,
                    ca_oraes = db.ca_oraes,
                    ca_tempes = db.ca_tempes,
                    ca_libstr1 = db.ca_libstr1,
                    ca_libint1 = db.ca_libint1,
                    ca_dataprev = db.ca_dataprev,
                    ca_oraprev = db.ca_oraprev,
                    ca_opincpr = db.ca_opincpr,
                    ca_luogo = db.ca_luogo,
                    ca_altrep = db.ca_altrep,
                    ca_opincpr2 = db.ca_opincpr2,
                    ca_opincpr3 = db.ca_opincpr3,
                    ca_opincpr4 = db.ca_opincpr4,
                    ca_persona = db.ca_persona,
                    ca_servdtua = db.ca_servdtua,
                    ca_servdeleted = db.ca_servdeleted,
                    ca_clircodcprov = db.ca_clircodcprov,
                    ca_clirdeleted = db.ca_clirdeleted,
                    ca_clirupdated = db.ca_clirupdated,
                    ca_clirdtua = db.ca_clirdtua,
                    ca_opinc2 = db.ca_opinc2,
                    ca_opinc3 = db.ca_opinc3,
                    ca_opinc4 = db.ca_opinc4,
                    ca_temppr = db.ca_temppr,
                    ca_opnomeinc = db.ca_opnomeinc,
                    ca_tdtipork = db.ca_tdtipork,
                    ca_tdanno = db.ca_tdanno,
                    ca_tdserie = db.ca_tdserie,
                    ca_tdnumord = db.ca_tdnumord,
                    ca_tdvers = db.ca_tdvers,
                    ca_maimeetinv = db.ca_maimeetinv
                };
            }
            catch (Exception e)
            {
                // This is a static context, so the error goes out with senderStatico. e.ToString()
                // carries the full exception text and stack trace.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Standard);
                return null;
            }
        }
        #endregion

        /// <summary>
        /// Reverse of GetDB: it fills a new DB.cract from the current properties, nulls included.
        /// Feeding a GetDB result straight back here gives a record with the same field values.
        /// </summary>
        public DB.cract ValorizzaRecordByDB()
        {
            String NomeMetodo = "ValorizzaRecordByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return new DB.cract
                {
                    codditt = codditt,
                    ca_codcrac = ca_codcrac,
                    ca_codlead = ca_codlead,
                    ca_codoppo = ca_codoppo,
                    ca_oggetto = ca_oggetto,
                    ca_codtaco = ca_codtaco,
                    ca_codsatc = ca_codsatc,
                    ca_status = ca_status,
                    ca_opinc = ca_opinc,
                    ca_note = ca_note,
                    ca_modoppo = ca_modoppo,
                    ca_ultagg = ca_ultagg,
                    ca_opnome = ca_opnome,
                    ca_dataes = ca_dataes,
                    ca_oraes = ca_oraes,
                    ca_tempes = ca_tempes,
                    ca_libstr1 = ca_libstr1,
                    ca_libint1 = ca_libint1,
                    ca_dataprev = ca_dataprev,
                    ca_oraprev = ca_oraprev,
                    ca_opincpr = ca_opincpr,
                    ca_luogo = ca_luogo,
                    ca_altrep = ca_altrep,
                    ca_opincpr2 = ca_opincpr2,
                    ca_opincpr3 = ca_opincpr3,
                    ca_opincpr4 = ca_opincpr4,
                    ca_persona = ca_persona,
                    ca_servdtua = ca_servdtua,
                    ca_servdeleted = ca_servdeleted,
                    ca_clircodcprov = ca_clircodcprov,
                    ca_clirdeleted = ca_clirdeleted,
                    ca_clirupdated = ca_clirupdated,
                    ca_clirdtua = ca_clirdtua,
                    ca_opinc2 = ca_opinc2,
                    ca_opinc3 = ca_opinc3,
                    ca_opinc4 = ca_opinc4,
                    ca_temppr = ca_temppr,
                    ca_opnomeinc = ca_opnomeinc,
                    ca_tdtipork = ca_tdtipork,
                    ca_tdanno = ca_tdanno,
                    ca_tdserie = ca_tdserie,
                    ca_tdnumord = ca_tdnumord,
                    ca_tdvers = ca_tdvers,
                    ca_maimeetinv = ca_maimeetinv


                };
            }
            catch (Exception e)
            {
                // This is an instance context, so the report uses senderPerGestore instead of the
                // static sender.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Standard);
                return null;
            }
        }

        /// <summary>
        /// Loads a row from the database named by idDb and maps it with GetDB. tb_codcena goes in
        /// as the row key to DB.cract.GetByPk, the same position Attivita_Lead fills with its
        /// attivita number. Instance state is not used, and the returned object is a new one.
        /// </summary>
        public ClsAttivita GetByPk(string _codditt, short tb_codcena, string idDb)
        {
            try
            {
                //Effettuo la GetByPk del DB
                DB.cract db = DB.cract.GetByPk(_codditt, tb_codcena, idDb);

                //Mappo il db sulla mia struttura
                return GetDB(db);

            }
            catch (Exception)
            {
                // Only lookup exceptions arrive here, since GetDB handles its own, and they are
                // rethrown unchanged.
                throw;
            }
        }
        /// <summary>
        /// Returns false with a message when no business company is configured or no row matches;
        /// otherwise it returns true, with lead holding ca_codlead, or -1 when the row has no lead.
        /// For example, a row with ca_codlead 42 gives true and 42, while a row whose ca_codlead is
        /// null gives true and -1, so callers must test both the result and lead.
        /// </summary>
        public bool Attivita_Lead(string codditt, int attivita, out int lead, ref string msgErrore)
        {
            // Both outputs are reset first. msgErrore is cleared so that a success leaves it
            // empty, and lead is set because an out parameter must be assigned on every return
            // path; -1 is what callers see whenever no lead is read.
            msgErrore = string.Empty;
            lead = -1;
            String AziendaBusiness = ClsFramework.AziendaBusiness;

           
            // Only the exact empty string stops here. The company code in the message comes from
            // ClsFramework.CodiceDitta, not from the codditt argument.
            if (AziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            
            // The row is read from the database identified by AziendaBusiness, not from a database
            // the caller names as in GetByPk.
            DB.cract recAttivita = DB.cract.GetByPk(codditt, attivita, AziendaBusiness);

            // The null check comes before any field is read, so a missing row produces a message
            // rather than an exception.
            if (recAttivita == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }
            if (recAttivita.ca_codlead != null)
            {
                lead = recAttivita.ca_codlead.Value;
            }
            return true;
            
        }
    }

    /// <summary>
    /// Classe di tipo collection, eredita tutto dalla classe List
    /// </summary>
    [Serializable()]
    public class ClsAttivita_Collection : System.Collections.Generic.List<ClsAttivita>
    {
        private int _totaleRighePerPaginazione;
        public ClsAttivita_Collection()
        {

        }

        /// <summary>
        /// Not derived from Count: it holds only what a caller assigns, independent of how many
        /// activities the list contains.
        /// </summary>
        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
    }
}
