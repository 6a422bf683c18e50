/// <summary>
/// Turns a document mode code into read-only flags that are fixed when the object is built. The
/// constructor compares the given string with each of the eight code constants and stores one
/// boolean per constant. Callers then branch on the isX properties instead of comparing strings
/// themselves. The comparison is exact and case-sensitive, and the constants are all different, so
/// at most one flag is true. An unknown, differently cased or null code leaves every flag false,
/// and the code itself is not kept.
/// </summary>
public class ModoDocumento
{
		  
	
        /// <summary>
        /// Any string is accepted without a check. A caller learns that a code matched nothing only
        /// by finding all flags false.
        /// </summary>
        public ModoDocumento(string modo)
        {
            this._isIns = modo == ModoDocumento.Ins;
			this._isInsPre = modo == ModoDocumento.InsPre;
			this._isEditB = modo == ModoDocumento.EditB;
			this._isEditPre = modo == ModoDocumento.EditPre;
			this._isEditOUA = modo == ModoDocumento.EditOUA;
			this._isVis = modo == ModoDocumento.Vis;
			this._isVisEst = modo == ModoDocumento.VisEst;
			this._isRevOrdNoConf = modo == ModoDocumento.RevOrdNoConf;
        }
         
        /// <summary>
        /// These are the values the constructor matches against. Passing these constants instead of
        /// literals keeps callers in step with the comparisons.
        /// </summary>
        public const string Ins = "Ins";
		
		 

        public const string InsPre = "InsPre";
		
		 

        public const string EditB = "EditB";
		
		 

        public const string EditPre = "EditPre";
		
		 

        public const string EditOUA = "EditOUA";
		
		 

        public const string Vis = "Vis";
		
		 

        public const string VisEst = "VisEst";

		 

        public const string RevOrdNoConf = "RevOrdNoConf";


        #region Properties

        private bool _isIns;
        public bool isIns
        {
            get
            {
                return this._isIns;
            }
        }
		
		
		private bool _isInsPre;
        public bool isInsPre
        {
            get
            {
                return this._isInsPre;
            }
        }
		
		
		private bool _isEditB;
        public bool isEditB
        {
            get
            {
                return this._isEditB;
            }
        }
		
		
		private bool _isEditPre;
        public bool isEditPre
        {
            get
            {
                return this._isEditPre;
            }
        }
		
		
		private bool _isEditOUA;
        public bool isEditOUA
        {
            get
            {
                return this._isEditOUA;
            }
        }
		
		
		private bool _isVis;
        public bool isVis
        {
            get
            {
                return this._isVis;
            }
        }
		
		
		private bool _isVisEst;
        public bool isVisEst
        {
            get
            {
                return this._isVisEst;
            }
        }
		
		
		private bool _isRevOrdNoConf;
        public bool isRevOrdNoConf
        {
            get
            {
                return this._isRevOrdNoConf;
            }
        }
		

        #endregion
}
