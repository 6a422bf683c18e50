// Stand-in for the entities of the host ERP's own programs (documents, orders, CRM, accounting, e-mail console) that the Business File hook reads.
using System;
using System.Data;
using System.Windows.Forms;

namespace SytaVan
{
    /// <summary>
    /// An entity of one of the ERP's own programs. The stand-in host has none of those programs: the entities exist so the hook code that
    /// reads them is there (their data as plain fields), are not created by the host (NTSIstanziaDll does not find them; the journal entry
    /// CLECGPRIN is made), and their operations end with an NTSException saying the program is not there.
    /// </summary>
    public abstract class CLE__ERP : CLE__BASE
    {
        public bool bNew;
        public bool bRistampato;
        public int nCurRow;
        public int nEditMode;

        protected NTSException NonDisponibile(string strOperazione) => new NTSException(GetType().Name + "." + strOperazione + ": programma dell'ERP non disponibile nell'host");

        public virtual bool InitExt() => throw NonDisponibile("InitExt");
        public virtual void RunQueryBeforePrint(string strProg) => throw NonDisponibile("RunQueryBeforePrint");
    }

    /// <summary>Documents (sales and purchase).</summary>
    public abstract class CLEVEBOLL : CLE__ERP
    {
        public DataTable dttET;
        public bool bGestPVR;
        public bool bUsaKeyMag;
        public virtual bool ApriDoc(params object[] a) => throw NonDisponibile("ApriDoc");
    }

    public abstract class CLEVEFDIN : CLE__ERP
    {
        public bool bGestPVR;
        public bool bUsaKeyMag;
        public virtual bool ApriDoc(params object[] a) => throw NonDisponibile("ApriDoc");
    }

    public abstract class CLEVEFADI : CLE__ERP
    {
        public string strNoteFatture = "";
        public bool bUsaKeymag;
    }

    public abstract class CLEMGDOCU : CLE__ERP { }
    public abstract class CLEMGARTI : CLE__ERP { }
    public abstract class CLEMGANLO : CLE__ERP { }

    public abstract class CLEMGSCHC : CLE__ERP
    {
        public DataSet dsSelect;
    }

    /// <summary>Orders.</summary>
    public abstract class CLEORGSOR : CLEMGDOCU
    {
        public virtual bool ApriOrdine(params object[] a) => throw NonDisponibile("ApriOrdine");
    }

    /// <summary>CRM offers, opportunities, leads, contacts.</summary>
    public abstract class CLECRGSOF : CLE__ERP
    {
        public DataSet dsTestrdoShared;
        public virtual bool ApriOfferta(params object[] a) => throw NonDisponibile("ApriOfferta");
    }

    public abstract class CLECRLEAD : CLE__ERP { }
    public abstract class CLECROPPO : CLE__ERP { }
    public abstract class CLECRCRAC : CLE__ERP { }
    public abstract class CLECRGLEA : CLE__ERP { }

    /// <summary>Purchase requests.</summary>
    public abstract class CLERAGRDA : CLE__ERP { }

    public abstract class CLERAGSRO : CLE__ERP
    {
        public DataSet dsTestrdoShared;
    }

    /// <summary>Customers and suppliers.</summary>
    public abstract class CLE__CLIE : CLE__ERP { }

    /// <summary>
    /// Accounting: journal entries (BECGPRIN), open items, statements, deadlines. The journal entry is made by the host (NTSIstanziaDll), so
    /// the plug-ins that post through it start and log; its operations end as those of the other programs.
    /// </summary>
    public class CLECGPRIN : CLE__ERP
    {
        public object ANNO_PARTITA_DOCUMENTO, CAMBIO_DOCUMENTO, CODCCOS_DOCUMENTO, CONTOCF_DOCUMENTO, DATA_DOCUMENTO, DESCRIZIONE_DOCUMENTO,
            NUMERO_DOCUMENTO, NUMERO_PARTITA_DOCUMENTO, NUMPRO1_DOCUMENTO, NUMPRO2_DOCUMENTO, REGIVA1_DOCUMENTO, REGIVA2_DOCUMENTO,
            SERIE_DOCUMENTO, SERIE_PARTITA_DOCUMENTO, TOTALE_DOCUMENTO, TOTALE_DOCUMENTO_VAL, VALUTA_DOCUMENTO;
        public bool bAutoDoubleIva, bAutoDoubleIvaSTD, bConfnumdoc, bForzaProt1, bForzaProt2, bModCI, bRegistrazIva, PrinIsChanged;
        public decimal dTiporelProtNum, dTiporelProtNum2;
        public DataTable dttDitta, dttTabcauc;
        public int lNumeroReg, nMaxRiga;
        public string strDatreg = "", strDtLiquidef = "", strDtcomiva = "", strDtcomplaf = "", strObbndoc = "", strPnint = "", strSegnoContoCf = "",
            strSerieProt1 = "", strSerieProt2 = "", strTregiva1 = "", strTregiva2 = "", strAlfDoc = "", strAlfpar = "", strAlfpro1 = "", strAlfpro2 = "";
        public int lNumdoc, lNumpar, nNumpro1, nNumpro2;

        public virtual bool Apri(params object[] a) => throw NonDisponibile("Apri");
        public virtual bool TestPreSalva(string strX) => throw NonDisponibile("TestPreSalva");
        public virtual string CalcolaDtcomiva() => throw NonDisponibile("CalcolaDtcomiva");
        public virtual bool LeggiDatiDitta(params object[] a) => throw NonDisponibile("LeggiDatiDitta");
        public virtual void ResetVar() => throw NonDisponibile("ResetVar");
        public virtual int RitornaNumPro(params object[] a) => throw NonDisponibile("RitornaNumPro");
        public virtual bool edAlfapar_Validated(params object[] a) => throw NonDisponibile("edAlfapar_Validated");
        public virtual bool edAlfdoc_Validated(params object[] a) => throw NonDisponibile("edAlfdoc_Validated");
        public virtual bool edAlfpro1_Validated(params object[] a) => throw NonDisponibile("edAlfpro1_Validated");
        public virtual bool edAlfpro2_Validated(params object[] a) => throw NonDisponibile("edAlfpro2_Validated");
        public virtual bool edAnnpar_Validated(params object[] a) => throw NonDisponibile("edAnnpar_Validated");
        public virtual bool edCausale_Validated(params object[] a) => throw NonDisponibile("edCausale_Validated");
        public virtual bool edConto_Validated(params object[] a) => throw NonDisponibile("edConto_Validated");
        public virtual bool edDatdoc_Validated(params object[] a) => throw NonDisponibile("edDatdoc_Validated");
        public virtual bool edNumdoc_Validated(params object[] a) => throw NonDisponibile("edNumdoc_Validated");
        public virtual bool edNumpar_Validated(params object[] a) => throw NonDisponibile("edNumpar_Validated");
        public virtual bool edNumpro1_Validated(params object[] a) => throw NonDisponibile("edNumpro1_Validated");
        public virtual bool edNumpro2_Validated(params object[] a) => throw NonDisponibile("edNumpro2_Validated");
        public virtual bool edRegiva1_Validated(params object[] a) => throw NonDisponibile("edRegiva1_Validated");
        public virtual bool edRegiva2_Validated(params object[] a) => throw NonDisponibile("edRegiva2_Validated");
        public virtual bool edTotdoc_Validated(params object[] a) => throw NonDisponibile("edTotdoc_Validated");
    }

    public abstract class CLECGPART : CLE__ERP
    {
        public DataSet dsSharedPers;
    }

    public abstract class CLECGSTPN : CLE__ERP { }
    public abstract class CLECGSCAD : CLE__ERP { }
    public abstract class CLECSGCHI : CLE__ERP { }
    public abstract class CLECSGSCO : CLE__ERP { }
    public abstract class CLECEANCE : CLE__ERP { }
    public abstract class CLECICOMM : CLE__ERP { }
    public abstract class CLEDBDIBA : CLE__ERP { }
    public abstract class CLESQVAFO : CLE__ERP { }
    public abstract class CLEPRCAGE : CLE__ERP { }

    /// <summary>The ERP menu entity: payment deadline plans.</summary>
    public abstract class CLELBMENU : CLE__ERP
    {
        public class ParamCalcScad
        {
            public int nCodpaga;
            public string strDatrif = "";
            public decimal dTotfat, dTotfatval, dIva, dIvaval, dSpese, dSpeseval;
            public string[] strDatsca = new string[100];
            public decimal[] dImpsca = new decimal[100], dImpscaval = new decimal[100];
        }

        public virtual int CalcolaScad(params object[] a) => throw NonDisponibile("CalcolaScad");
    }

    /// <summary>E-mail console of the ERP (its entity and the send-mail one).</summary>
    public abstract class CLEXXCMAI : CLE__ERP { }
    public abstract class CLEXXWMAI : CLE__ERP { }

    /// <summary>Grouping of a table's rows.</summary>
    public class CLEGROUPBY
    {
        /// <summary>dtDest gets the distinct values of strCampi (comma separated) of the rows of dtSource that strFiltro selects, ordered by strOrdine.</summary>
        public bool NTSGroupBy(DataTable dtSource, ref DataTable dtDest, string strCampi, string strFiltro, string strOrdine)
        {
            var view = new DataView(dtSource, strFiltro, strOrdine, DataViewRowState.CurrentRows);
            dtDest = view.ToTable(true, Array.ConvertAll(strCampi.Split(','), c => c.Trim()));
            return true;
        }
    }

    /// <summary>The browser showing an e-mail in the ERP's mail console.</summary>
    public class CybeRioBrowser : WebBrowser { }

    /// <summary>The e-mail view of the ERP's mail console: the mail (EMAILS, EMAILDES), its attachments and its body.</summary>
    public class NTSXXVMAI : FRM__CHIL
    {
        public DataSet dsVmai = new DataSet();
        public Panel pnAllegati = new Panel();
        public CybeRioBrowser wbEmail = new CybeRioBrowser();
    }

    /// <summary>The ERP's mail console, which add-ons (NTSQQCMAI) extend with toolbar items.</summary>
    public abstract class NTSXXCMAI : FRM__CHIL
    {
        public NTSBar tlbMain = new NTSBar();
        /// <summary>The console's entity (a CLEXXCMAI).</summary>
        public object oCleCmai;
        public NTSXXVMAI ceXxvmai;
        public virtual void InitControls() { }
    }
}
