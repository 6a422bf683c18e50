/*
 * Maps one row of the anacesp table between the data-layer record DB.anacesp and a flat object of
 * plain properties, in both directions. GetByPk loads the row through DB.anacesp.GetByPk and hands
 * it to the static GetDB, which builds a new instance from it. ValorizzaRecordByDB goes the other
 * way and builds a fresh DB.anacesp from the current property values. Both mappers catch any
 * exception, report it through GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore and return null,
 * so callers must test the result. ClsAnacesp_Collection is a list of these objects that also
 * carries a row total set by the caller.
 */
using System;
using Utility;

namespace GestoreFramework
{
    public class ClsAnacesp : Cls_Base
    {
        /// <summary>
        /// Sender handed to the error handler by the static GetDB, which has no instance and so
        /// cannot use the instance's senderPerGestore. Because the field is static, a value
        /// assigned by one caller is seen by every other caller.
        /// </summary>
        public static Object senderStatico;
        /// <summary>
        /// GetChiamante combines this with each method's NomeMetodo into the Chiamante string that
        /// goes along with every reported error.
        /// </summary>
        private const string NomeClasse = "ClsAnacesp";


        #region Campi e Property
        /// <summary>
        /// Together with ae_codcesp, this is the pair that GetByPk passes as the key to
        /// DB.anacesp.GetByPk.
        /// </summary>
        private string _codditt;
        public string codditt { get { return _codditt; } set { _codditt = value; } }

        /// <summary>
        /// The numeric fields here are plain value types, while GetDB reads the matching record
        /// fields through .Value. A freshly constructed instance therefore holds 0 in each of them,
        /// never null.
        /// </summary>
        private Int32 _ae_codcesp;
        public Int32 ae_codcesp { get { return _ae_codcesp; } set { _ae_codcesp = value; } }

        private string _ae_descr1;
        public string ae_descr1 { get { return _ae_descr1; } set { _ae_descr1 = value; } }

        private string _ae_descr2;
        public string ae_descr2 { get { return _ae_descr2; } set { _ae_descr2 = value; } }

        private string _ae_descr3;
        public string ae_descr3 { get { return _ae_descr3; } set { _ae_descr3 = value; } }

        private Int16 _ae_codcace;
        public Int16 ae_codcace { get { return _ae_codcace; } set { _ae_codcace = value; } }

        private string _ae_speseman;
        public string ae_speseman { get { return _ae_speseman; } set { _ae_speseman = value; } }

        private string _ae_ammtok;
        public string ae_ammtok { get { return _ae_ammtok; } set { _ae_ammtok = value; } }

        private string _ae_ammant;
        public string ae_ammant { get { return _ae_ammant; } set { _ae_ammant = value; } }

        private string _ae_ammacc;
        public string ae_ammacc { get { return _ae_ammacc; } set { _ae_ammacc = value; } }

        private string _ae_ammrid;
        public string ae_ammrid { get { return _ae_ammrid; } set { _ae_ammrid = value; } }

        private string _ae_fisdim;
        public string ae_fisdim { get { return _ae_fisdim; } set { _ae_fisdim = value; } }

        private string _ae_cividim;
        public string ae_cividim { get { return _ae_cividim; } set { _ae_cividim = value; } }

        private decimal _ae_alminis;
        public decimal ae_alminis { get { return _ae_alminis; } set { _ae_alminis = value; } }

        private decimal _ae_alantic;
        public decimal ae_alantic { get { return _ae_alantic; } set { _ae_alantic = value; } }

        private decimal _ae_alamacc;
        public decimal ae_alamacc { get { return _ae_alamacc; } set { _ae_alamacc = value; } }

        private decimal _ae_alamrid;
        public decimal ae_alamrid { get { return _ae_alamrid; } set { _ae_alamrid = value; } }

        private decimal _ae_civalminis;
        public decimal ae_civalminis { get { return _ae_civalminis; } set { _ae_civalminis = value; } }

        private decimal _ae_civalantic;
        public decimal ae_civalantic { get { return _ae_civalantic; } set { _ae_civalantic = value; } }

        private decimal _ae_civalamacc;
        public decimal ae_civalamacc { get { return _ae_civalamacc; } set { _ae_civalamacc = value; } }

        private decimal _ae_civalamrid;
        public decimal ae_civalamrid { get { return _ae_civalamrid; } set { _ae_civalamrid = value; } }

        private string _ae_nuousa;
        public string ae_nuousa { get { return _ae_nuousa; } set { _ae_nuousa = value; } }

        private short _ae_status;
        public short ae_status { get { return _ae_status; } set { _ae_status = value; } }

        private decimal _ae_percindfisc;
        public decimal ae_percindfisc { get { return _ae_percindfisc; } set { _ae_percindfisc = value; } }

        private decimal _ae_maxdedfisc;
        public decimal ae_maxdedfisc { get { return _ae_maxdedfisc; } set { _ae_maxdedfisc = value; } }

        private short _ae_annoacq;
        public short ae_annoacq { get { return _ae_annoacq; } set { _ae_annoacq = value; } }

        private short _ae_aniniz;
        public short ae_aniniz { get { return _ae_aniniz; } set { _ae_aniniz = value; } }

        private Int32 _ae_codcepr;
        public Int32 ae_codcepr { get { return _ae_codcepr; } set { _ae_codcepr = value; } }

        private Int16 _ae_civstatus;
        public Int16 ae_civstatus { get { return _ae_civstatus; } set { _ae_civstatus = value; } }

        private Int16 _ae_tipoamm;
        public Int16 ae_tipoamm { get { return _ae_tipoamm; } set { _ae_tipoamm = value; } }

        private Int16 _ae_civtipoamm;
        public Int16 ae_civtipoamm { get { return _ae_civtipoamm; } set { _ae_civtipoamm = value; } }

        private string _ae_matric;
        public string ae_matric { get { return _ae_matric; } set { _ae_matric = value; } }

        private int _ae_locaz;
        public int ae_locaz { get { return _ae_locaz; } set { _ae_locaz = value; } }

        private string _ae_tipoce;
        public string ae_tipoce { get { return _ae_tipoce; } set { _ae_tipoce = value; } }

        private string _ae_punto;
        public string ae_punto { get { return _ae_punto; } set { _ae_punto = value; } }

        private string _ae_tipbene;
        public string ae_tipbene { get { return _ae_tipbene; } set { _ae_tipbene = value; } }

        private decimal _ae_alsim;
        public decimal ae_alsim { get { return _ae_alsim; } set { _ae_alsim = value; } }

        private decimal _ae_civalsim;
        public decimal ae_civalsim { get { return _ae_civalsim; } set { _ae_civalsim = value; } }

        private decimal _ae_alorig;
        public decimal ae_alorig { get { return _ae_alorig; } set { _ae_alorig = value; } }

        private string _ae_usoprom;
        public string ae_usoprom { get { return _ae_usoprom; } set { _ae_usoprom = value; } }

        private short _ae_codlmup;
        public short ae_codlmup { get { return _ae_codlmup; } set { _ae_codlmup = value; } }

        private string _ae_spesab;
        public string ae_spesab { get { return _ae_spesab; } set { _ae_spesab = value; } }

        private string _ae_civspesab;
        public string ae_civspesab { get { return _ae_civspesab; } set { _ae_civspesab = value; } }

        private int _ae_conto;
        public int ae_conto { get { return _ae_conto; } set { _ae_conto = value; } }

        private decimal _ae_percmr;
        public decimal ae_percmr { get { return _ae_percmr; } set { _ae_percmr = value; } }

        private string _ae_soggcanm;
        public string ae_soggcanm { get { return _ae_soggcanm; } set { _ae_soggcanm = value; } }

        private string _ae_investim;
        public string ae_investim { get { return _ae_investim; } set { _ae_investim = value; } }

        private string _ae_agev388;
        public string ae_agev388 { get { return _ae_agev388; } set { _ae_agev388 = value; } }

        private string _ae_ricavstu;
        public string ae_ricavstu { get { return _ae_ricavstu; } set { _ae_ricavstu = value; } }

        private Int16 _ae_coce;
        public Int16 ae_coce { get { return _ae_coce; } set { _ae_coce = value; } }

        private Int16 _ae_codtpce;
        public Int16 ae_codtpce { get { return _ae_codtpce; } set { _ae_codtpce = value; } }

        /// <summary>
        /// Unlike the numeric fields, the two dates stay nullable. GetDB copies them straight from
        /// the record, so an empty date column does not make the mapping fail.
        /// </summary>
        private DateTime? _ae_dataacq;
        public DateTime? ae_dataacq { get { return _ae_dataacq; } set { _ae_dataacq = value; } }

        /// <summary>
        /// String view of the same backing field as ae_dataacq. The getter formats it with
        /// TnetConvert.ToDataString, and the setter stores whatever TnetConvert.ToDatetimeOrNull
        /// returns, so writing either property changes what the other one reads.
        /// </summary>
        public string ae_dataacq_Str { get { return TnetConvert.ToDataString(_ae_dataacq); } set { _ae_dataacq = TnetConvert.ToDatetimeOrNull(value); } }

        private DateTime? _ae_datainiz;
        public DateTime? ae_datainiz { get { return _ae_datainiz; } set { _ae_datainiz = value; } }

        /// <summary>
        /// Same pairing over ae_datainiz as ae_dataacq_Str has over ae_dataacq.
        /// </summary>
        public string ae_datainiz_Str { get { return TnetConvert.ToDataString(_ae_datainiz); } set { _ae_datainiz = TnetConvert.ToDatetimeOrNull(value); } }

        private Int16 _ae_mincalcut;
        public Int16 ae_mincalcut { get { return _ae_mincalcut; } set { _ae_mincalcut = value; } }

        #endregion

        #region Constructors

        /// <summary>
        /// GetDB and GetByPk create their results through this constructor, so those objects never
        /// receive a sender through the other constructor.
        /// </summary>
        public ClsAnacesp()
        {
        }
        public ClsAnacesp(Object sender)
            : base(sender)
        {

        }
        #endregion

        #region GetDB
        /// <summary>
        /// Builds a new instance from a record, copying string and date fields as they are and
        /// unwrapping every nullable numeric field with .Value. If db is null, or any of those
        /// numeric columns is empty, the exception lands in the catch, is reported, and the method
        /// returns null instead of a partial object. For example, a row whose ae_codcepr is null
        /// yields null even when every other column is filled.
        /// </summary>
        public static ClsAnacesp GetDB(DB.anacesp db)
        {
            String NomeMetodo = "GetDB";
            // The caller label is built before the try so that the catch can report it.
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return new ClsAnacesp
                {
                    codditt = db.codditt,
                    ae_codcesp = db.ae_codcesp.Value,
                    ae_descr1 = db.ae_descr1,
                    ae_descr2 = db.ae_descr2,
                    ae_descr3 = db.ae_descr3,
                    ae_codcace = db.ae_codcace.Value,
                    ae_speseman = db.ae_speseman,
                    ae_ammtok = db.ae_ammtok,
                    ae_ammant = db.ae_ammant,
                    ae_ammacc = db.ae_ammacc,
                    ae_ammrid = db.ae_ammrid,
                    ae_fisdim = db.ae_fisdim,
                    ae_cividim = db.ae_cividim,
                    ae_alminis = db.ae_alminis.Value,
                    ae_alantic = db.ae_alantic.Value,
                    ae_alamacc = db.ae_alamacc.Value,
                    ae_alamrid = db.ae_alamrid.Value,
                    ae_civalminis = db.ae_civalminis.Value,
                    ae_civalantic = db.ae_civalantic.Value,
                    ae_civalamacc = db.ae_civalamacc.Value,
                    ae_civalamrid = db.ae_civalamrid.Value,
                    ae_nuousa = db.ae_nuousa,
                    ae_status = db.ae_status.Value,
                    ae_percindfisc = db.ae_percindfisc.Value,
                    ae_maxdedfisc = db.ae_maxdedfisc.Value,
                    ae_annoacq = db.ae_annoacq.Value,
                    ae_aniniz = db.ae_aniniz.Value,
                    ae_codcepr = db.ae_codcepr.Value,
                    ae_civstatus = db.ae_civstatus.Value,
                    ae_tipoamm = db.ae_tipoamm.Value,
                    ae_civtipoamm = db.ae_civtipoamm.Value,
                    ae_matric = db.ae_matric,
                    ae_locaz = db.ae_locaz.Value,
                    ae_tipoce = db.ae_tipoce,
                    ae_punto = db.ae_punto,
                    ae_tipbene = db.ae_tipbene,
                    ae_alsim = db.ae_alsim.Value,
                    ae_civalsim = db.ae_civalsim.Value,
                    ae_alorig = db.ae_alorig.Value,
                    ae_usoprom = db.ae_usoprom,
                    ae_codlmup = db.ae_codlmup.Value,
                    ae_spesab = db.ae_spesab,
                    ae_civspesab = db.ae_civspesab,
                    ae_conto = db.ae_conto.Value,
                    ae_percmr = db.ae_percmr.Value,
                    ae_soggcanm = db.ae_soggcanm,
                    ae_investim = db.ae_investim,
                    ae_agev388 = db.ae_agev388,
                    ae_ricavstu = db.ae_ricavstu,
                    ae_coce = db.ae_coce.Value,
                    ae_codtpce = db.ae_codtpce.Value,
                    ae_dataacq = db.ae_dataacq,
                    ae_datainiz = db.ae_datainiz,
                    ae_mincalcut = db.ae_mincalcut.Value
                };
            }
            catch (Exception e)
            {
                // This is a static context, so the error is reported with senderStatico.
                // e.ToString() sends the exception type, message and stack trace as the text.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Standard);
                // Null is the only failure signal; GetByPk passes it on to its own caller
                // unchanged.
                return null;
            }
        }
        #endregion

        /// <summary>
        /// Reverse of GetDB: it copies every property into a new DB.anacesp, and the plain numeric
        /// values fill the record's fields that GetDB unwraps. Feeding a GetDB result straight back
        /// here therefore gives a record with the same field values.
        /// </summary>
        public DB.anacesp ValorizzaRecordByDB()
        {
            String NomeMetodo = "ValorizzaRecordByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return new DB.anacesp
                {
                    codditt = codditt,
                    ae_codcesp = ae_codcesp,
                    ae_descr1 = ae_descr1,
                    ae_descr2 = ae_descr2,
                    ae_descr3 = ae_descr3,
                    ae_codcace = ae_codcace,
                    ae_speseman = ae_speseman,
                    ae_ammtok = ae_ammtok,
                    ae_ammant = ae_ammant,
                    ae_ammacc = ae_ammacc,
                    ae_ammrid = ae_ammrid,
                    ae_fisdim = ae_fisdim,
                    ae_cividim = ae_cividim,
                    ae_alminis = ae_alminis,
                    ae_alantic = ae_alantic,
                    ae_alamacc = ae_alamacc,
                    ae_alamrid = ae_alamrid,
                    ae_civalminis = ae_civalminis,
                    ae_civalantic = ae_civalantic,
                    ae_civalamacc = ae_civalamacc,
                    ae_civalamrid = ae_civalamrid,
                    ae_nuousa = ae_nuousa,
                    ae_status = ae_status,
                    ae_percindfisc = ae_percindfisc,
                    ae_maxdedfisc = ae_maxdedfisc,
                    ae_annoacq = ae_annoacq,
                    ae_aniniz = ae_aniniz,
                    ae_codcepr = ae_codcepr,
                    ae_civstatus = ae_civstatus,
                    ae_tipoamm = ae_tipoamm,
                    ae_civtipoamm = ae_civtipoamm,
                    ae_matric = ae_matric,
                    ae_locaz = ae_locaz,
                    ae_tipoce = ae_tipoce,
                    ae_punto = ae_punto,
                    ae_tipbene = ae_tipbene,
                    ae_alsim = ae_alsim,
                    ae_civalsim = ae_civalsim,
                    ae_alorig = ae_alorig,
                    ae_usoprom = ae_usoprom,
                    ae_codlmup = ae_codlmup,
                    ae_spesab = ae_spesab,
                    ae_civspesab = ae_civspesab,
                    ae_conto = ae_conto,
                    ae_percmr = ae_percmr,
                    ae_soggcanm = ae_soggcanm,
                    ae_investim = ae_investim,
                    ae_agev388 = ae_agev388,
                    ae_ricavstu = ae_ricavstu,
                    ae_coce = ae_coce,
                    ae_codtpce = ae_codtpce,
                    ae_dataacq = ae_dataacq,
                    ae_datainiz = ae_datainiz,
                    ae_mincalcut = ae_mincalcut
                };
            }
            catch (Exception e)
            {
                // Unlike GetDB, this instance method reports with senderPerGestore rather than
                // with the static sender.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Standard);
                return null;
            }
        }

        /// <summary>
        /// Looks up one row by company code and ae_codcesp in the database named by idDb, then maps
        /// it with GetDB. The instance's own fields are neither read nor changed; _codditt is the
        /// parameter here, not the backing field. The result is a new object, and if the lookup
        /// returns null, GetDB's catch turns that into a null result as well.
        /// </summary>
        public ClsAnacesp GetByPk(string _codditt, int ae_codcesp, string idDb)
        {
            try
            {
                //Effettuo la GetByPk del DB
                DB.anacesp db = DB.anacesp.GetByPk(_codditt, ae_codcesp, idDb);

                //Mappo il db sulla mia struttura
                return GetDB(db);

            }
            catch (Exception)
            {
                // Only exceptions from DB.anacesp.GetByPk arrive here, since GetDB handles its
                // own. They are rethrown with their stack intact rather than reported.
                throw;
            }
        }
    }

    /// <summary>
    /// Classe di tipo collection, eredita tutto dalla classe List
    /// </summary>
    [Serializable()]
    public class ClsAnacesp_Collection : System.Collections.Generic.List<ClsAnacesp>
    {
        private int _totaleRighePerPaginazione;
        public ClsAnacesp_Collection()
        {

        }

        /// <summary>
        /// Not derived from Count: it holds only what a caller assigns, independent of how many
        /// items the list contains.
        /// </summary>
        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
    }
}
