/*
 * Two plain data holders with no logic of their own: Script pairs a script name with a
 * customization value, and ClsIntegrazioneBF_BUS gathers a release number, a business version,
 * compatibility, block and customization flags, a detail text and a set of file and zip paths.
 */
namespace GestoreFramework
{
    public class Script
    {
        public string NomeScript { get; set; }
        public string Personalizzazione { get; set; }
        /// <summary>
        /// Stores both arguments as given, without any check, so either property may end up null.
        /// </summary>
        public Script(string _NomeScript, string _Personalizzazione)
        {
            this.NomeScript = _NomeScript;
            this.Personalizzazione = _Personalizzazione;
        }
    }

    public class ClsIntegrazioneBF_BUS
    {
        public string ArcProc { get; set; }
        public int ID_Rilascio { get; set; }
        public string VersioneBusiness { get; set; }
        public bool Compatibile { get; set; }
        public bool AggiornamentoBloccato { get; set; }
        public string Dettaglio { get; set; }
        public string PathRpt { get; set; }
        public string PathAgg { get; set; }
        public string PathFileAggNumber { get; set; }
        public string PathDllZip { get; set; }
        public string PathImgZip { get; set; }
        public string PathScriptZip { get; set; }
        public string PathRptZip { get; set; }
        public bool Personalizzato { get; set; }
        public bool IsSBC { get; set; }

        /// <summary>
        /// Every string starts empty rather than null, and every flag starts false, so callers can
        /// concatenate or compare fields before they are filled. ID_Rilascio starts at 0.
        /// </summary>
        public ClsIntegrazioneBF_BUS()
        {
            this.ArcProc = "";
            this.ID_Rilascio = 0;
            this.VersioneBusiness = "";
            this.Compatibile = false;
            this.AggiornamentoBloccato = false;
            this.Dettaglio = "";
            this.PathRpt = "";
            this.PathAgg = "";
            this.PathFileAggNumber = "";
            this.PathDllZip = "";
            this.PathImgZip = "";
            this.PathScriptZip = "";
            this.PathRptZip = "";
            this.Personalizzato = false;
            this.IsSBC = false;
        }

    }
}
