/*
 * Mirrors one DB.opportun record as nullable properties, converts between the two shapes, and
 * offers static readers plus two single-field lookups. ValorizzaClasseByDB copies a DB.opportun
 * into a new ClsOpportun, and GetByPk and GetAllCollection use it to wrap what DB.opportun
 * returns. ValorizzaRecord copies the other way and includes codditt. The static readers log any
 * exception through ClsGestioneMessaggi.GeneraErrore and return null. Opportunita_Lead and
 * Opportunita_Articolo first require a business company code from ClsFramework and pass it to
 * DB.opportun.GetByPk. Each DateTime? property has a string twin that formats and parses through
 * TnetConvert.
 */
using System;
using Utility;

namespace GestoreFramework
{
    public class ClsOpportun : Cls_Base
    {
        #region Costanti
        public static object senderStatico = null;
        private const string NomeClasse = "ClsOpportun";
        #endregion

        #region Costruttori
        public ClsOpportun() { }
        public ClsOpportun(object senderPerGestore)
            : base(senderPerGestore) { }
        #endregion

        #region Proprieta' Azienda
        /// <summary>
        /// Copied into DB.opportun by ValorizzaRecord but not filled by ValorizzaClasseByDB, so
        /// objects from GetByPk and GetAllCollection leave it null.
        /// </summary>
        public string codditt { get; set; }
        #endregion
        #region Proprieta'
        /// <summary>
        /// The value properties map one to one onto DB.opportun fields and are copied field by
        /// field in both service functions. Adding a column therefore means touching the property,
        /// ValorizzaRecord and ValorizzaClasseByDB together.
        /// </summary>
        public int? op_codoppo { get; set; }
        public int? op_codlead { get; set; }
        public string op_oggetto { get; set; }
        public string op_codart { get; set; }
        public string op_status { get; set; }
        public int? op_opinc { get; set; }
        public string op_note { get; set; }
        public short? op_codperv { get; set; }
        public short? op_codtopp { get; set; }
        public short? op_codmsos { get; set; }
        public DateTime? op_ultagg { get; set; }
        /// <summary>
        /// String view of op_ultagg. The getter formats through TnetConvert.ToDataString, and the
        /// setter parses with TnetConvert.ToDatetimeOrNull and stores the result back into
        /// op_ultagg. The other _Str properties below follow the same pattern for their own dates.
        /// </summary>
        public string op_ultagg_Str
        {
            get { return TnetConvert.ToDataString(op_ultagg); }
            set { op_ultagg = TnetConvert.ToDatetimeOrNull(value); }
        }
        public string op_opnome { get; set; }
        public int? op_conseg { get; set; }
        public short? op_agente { get; set; }
        public short? op_agente2 { get; set; }
        public string op_libstr1 { get; set; }
        public short? op_libint1 { get; set; }
        public short? op_codcptr { get; set; }
        public int? op_codpartn { get; set; }
        public DateTime? op_datopp { get; set; }
        public string op_datopp_Str
        {
            get { return TnetConvert.ToDataString(op_datopp); }
            set { op_datopp = TnetConvert.ToDatetimeOrNull(value); }
        }
        public DateTime? op_servdtua { get; set; }
        public string op_servdtua_Str
        {
            get { return TnetConvert.ToDataString(op_servdtua); }
            set { op_servdtua = TnetConvert.ToDatetimeOrNull(value); }
        }
        public string op_servdeleted { get; set; }
        public int? op_clircodoprov { get; set; }
        public string op_clirdeleted { get; set; }
        public string op_clirupdated { get; set; }
        public DateTime? op_clirdtua { get; set; }
        public string op_clirdtua_Str
        {
            get { return TnetConvert.ToDataString(op_clirdtua); }
            set { op_clirdtua = TnetConvert.ToDatetimeOrNull(value); }
        }
        public DateTime? op_datchiu { get; set; }
        public string op_datchiu_Str
        {
            get { return TnetConvert.ToDataString(op_datchiu); }
            set { op_datchiu = TnetConvert.ToDatetimeOrNull(value); }
        }
        public short? op_codcamp { get; set; }
        public string op_opnomeinc { get; set; }
        #endregion

        #region Funzioni Di servizio

        /// <summary>
        /// Builds a new DB.opportun from this object, including codditt. The _Str twins are not
        /// copied, since they only wrap the DateTime? fields that are copied.
        /// </summary>
        private DB.opportun ValorizzaRecord()
        {
            DB.opportun dbOggetto = new DB.opportun();
            dbOggetto.codditt = codditt;
            dbOggetto.op_codoppo = op_codoppo;
            dbOggetto.op_codlead = op_codlead;
            dbOggetto.op_oggetto = op_oggetto;
            dbOggetto.op_codart = op_codart;
            dbOggetto.op_status = op_status;
            dbOggetto.op_opinc = op_opinc;
            dbOggetto.op_note = op_note;
            dbOggetto.op_codperv = op_codperv;
            dbOggetto.op_codtopp = op_codtopp;
            dbOggetto.op_codmsos = op_codmsos;
            dbOggetto.op_ultagg = op_ultagg;
            dbOggetto.op_opnome = op_opnome;
            dbOggetto.op_conseg = op_conseg;
            dbOggetto.op_agente = op_agente;
            dbOggetto.op_agente2 = op_agente2;
            dbOggetto.op_libstr1 = op_libstr1;
            dbOggetto.op_libint1 = op_libint1;
            dbOggetto.op_codcptr = op_codcptr;
            dbOggetto.op_codpartn = op_codpartn;
            dbOggetto.op_datopp = op_datopp;
            dbOggetto.op_servdtua = op_servdtua;
            dbOggetto.op_servdeleted = op_servdeleted;
            dbOggetto.op_clircodoprov = op_clircodoprov;
            dbOggetto.op_clirdeleted = op_clirdeleted;
            dbOggetto.op_clirupdated = op_clirupdated;
            dbOggetto.op_clirdtua = op_clirdtua;
            dbOggetto.op_datchiu = op_datchiu;
            dbOggetto.op_codcamp = op_codcamp;
            dbOggetto.op_opnomeinc = op_opnomeinc;
            return dbOggetto;
        }

        /// <summary>
        /// Static so the static readers can use it. It builds through the parameterless
        /// constructor, so the result has no sender passed to Cls_Base. codditt is not copied.
        /// </summary>
        private static ClsOpportun ValorizzaClasseByDB(DB.opportun objDb)
        {
            ClsOpportun objCls = new ClsOpportun();
            objCls.op_codoppo = objDb.op_codoppo;
            objCls.op_codlead = objDb.op_codlead;
            objCls.op_oggetto = objDb.op_oggetto;
            objCls.op_codart = objDb.op_codart;
            objCls.op_status = objDb.op_status;
            objCls.op_opinc = objDb.op_opinc;
            objCls.op_note = objDb.op_note;
            objCls.op_codperv = objDb.op_codperv;
            objCls.op_codtopp = objDb.op_codtopp;
            objCls.op_codmsos = objDb.op_codmsos;
            objCls.op_ultagg = objDb.op_ultagg;
            objCls.op_opnome = objDb.op_opnome;
            objCls.op_conseg = objDb.op_conseg;
            objCls.op_agente = objDb.op_agente;
            objCls.op_agente2 = objDb.op_agente2;
            objCls.op_libstr1 = objDb.op_libstr1;
            objCls.op_libint1 = objDb.op_libint1;
            objCls.op_codcptr = objDb.op_codcptr;
            objCls.op_codpartn = objDb.op_codpartn;
            objCls.op_datopp = objDb.op_datopp;
            objCls.op_servdtua = objDb.op_servdtua;
            objCls.op_servdeleted = objDb.op_servdeleted;
            objCls.op_clircodoprov = objDb.op_clircodoprov;
            objCls.op_clirdeleted = objDb.op_clirdeleted;
            objCls.op_clirupdated = objDb.op_clirupdated;
            objCls.op_clirdtua = objDb.op_clirdtua;
            objCls.op_datchiu = objDb.op_datchiu;
            objCls.op_codcamp = objDb.op_codcamp;
            objCls.op_opnomeinc = objDb.op_opnomeinc;
            return objCls;
        }

        /// <summary>
        /// Effettua select al database e ritorna un oggetto ClsOpportun
        /// valorizzato con i dati selezionati
        /// AZIENDA BASE O AZIENDA BUSINESS
        /// </summary>
        public static ClsOpportun GetByPk(object par_codditt, object par_op_codoppo)
        {
            // The method name goes to GetChiamante, and the resulting identifier tags any error
            // raised in the catch block.
            string NomeMetodo = "GetByPk";
            string sIdOperazione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Called with the two keys only and no business company code, unlike the lookups
                // further down that pass codAzi as a third argument.
                DB.opportun objDb = DB.opportun.GetByPk(
                par_codditt
                , par_op_codoppo
                );
                // A null from the DB layer means no match. The caller also gets null when an
                // exception is logged below, so null alone doesn't tell the two cases apart.
                if (objDb != null) return ValorizzaClasseByDB(objDb);
                return null;
            }
            catch (Exception ex)
            {
                // Reported with IMPOSSIBILECONTINUARE and a null first argument. The exception is
                // not rethrown, so execution continues with the null return.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, sIdOperazione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.IMPOSSIBILECONTINUARE);
                return null;
            }
        }

        /// <summary>
        /// Effettua select al database e ritorna una collezione di oggetti ClsOpportun
        /// valorizzati con i dati selezionati
        /// </summary>
        public static ClsOpportun_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string sIdOperazione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A null DB collection yields an empty ClsOpportun_Collection rather than null.
                // Null is returned only from the catch block, and TotaleRighePerPaginazione stays
                // 0.
                DB.opportun_Collection objTmp = DB.opportun.GetAllCollection();
                ClsOpportun_Collection myLstCls = new ClsOpportun_Collection();
                if (objTmp != null)
                {
                    foreach (DB.opportun objDb in objTmp)
                    {
                        myLstCls.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return myLstCls;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, sIdOperazione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.IMPOSSIBILECONTINUARE);
                return null;
            }
        }

        /// <summary>
        /// Reads op_codlead of one opportunity. For example, op_codlead 57 gives lead 57 and true,
        /// a null op_codlead gives -1 and true, and no record or no business company gives -1 and
        /// false.
        /// </summary>
        public bool Opportunita_Lead(string codditt, int opportunita, out int lead, ref string msgErrore)
        {
            msgErrore = string.Empty;
            lead = -1;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            DB.opportun objOpp = DB.opportun.GetByPk(codditt, opportunita, codAzi);
            if (objOpp == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }
            // The cast from int? is guarded by the null test, since casting a null int? to int
            // throws InvalidOperationException.
            if (objOpp.op_codlead != null)
                  lead = (int)objOpp.op_codlead;

            return true;
        }

        /// <summary>
        /// Same lookup as Opportunita_Lead but returns op_codart. codArt can come back null when
        /// that column is null, while failure paths leave it as string.Empty.
        /// </summary>
        public bool Opportunita_Articolo(string codditt, int opportunita, out string codArt, ref string msgErrore)
        {
            msgErrore = string.Empty;
            codArt = string.Empty;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            DB.opportun objOpp = DB.opportun.GetByPk(codditt, opportunita, codAzi);
            if (objOpp == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }
            codArt = objOpp.op_codart;
            return true;
        }
        #endregion
    }
    #region Classi Collection ClsOpportun
    /// <summary>
    /// Top-level list type returned by GetAllCollection. TotaleRighePerPaginazione is a caller-set
    /// page total with default 0.
    /// </summary>
    [Serializable]
    public class ClsOpportun_Collection : System.Collections.Generic.List<ClsOpportun>
    {
        private int _totaleRighePerPaginazione;

        public ClsOpportun_Collection() { }
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion
}
