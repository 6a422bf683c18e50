/// <summary>
/// Turns a row mode code into read-only flags, one for each of the seven code constants, set once
/// in the constructor by exact, case-sensitive comparison. The constants are all different, so at
/// most one flag is true, and null or unknown input leaves all of them false. The raw code is also
/// kept in text, so a caller can still read a code that matched no flag.
/// </summary>
public class ModoRiga
{
      
       

        public ModoRiga(string modoriga)
        {
            // Stored as passed before any comparison, null included, so text returns exactly the
            // constructor argument.
            _text = modoriga;
            _isIns = modoriga == ModoRiga.Ins;
			_isUpd = modoriga == ModoRiga.Upd;
			_isInsOua = modoriga == ModoRiga.InsOua;
			_isUpdOua = modoriga == ModoRiga.UpdOua;
			_isDel = modoriga == ModoRiga.Del;
			_isVis = modoriga == ModoRiga.Vis;
			_isVisEst = modoriga == ModoRiga.VisEst;
        }
         
         
        /// <summary>
        /// Only these exact strings set a flag. For example, "ins" in lower case sets none.
        /// </summary>
        public const string Ins = "Ins";
		
		 

        public const string Upd = "Upd";
		
		 

        public const string InsOua = "InsOua";
		
		 

        public const string UpdOua = "UpdOua";
		
		 

        public const string Del = "Del";
		
		 

        public const string Vis = "Vis";
		
		 

        public const string VisEst = "VisEst";

		

        #region Properties

        private string _text;
        public string text
        {
            get
            {
                return this._text;
            }
        }
		
		
		private bool _isIns;
        public bool isIns
        {
            get
            {
                return this._isIns;
            }
        }
		
		
		private bool _isUpd;
        public bool isUpd
        {
            get
            {
                return this._isUpd;
            }
        }
		
		
		private bool _isInsOua;
        public bool isInsOua
        {
            get
            {
                return this._isInsOua;
            }
        }
		
		
		private bool _isUpdOua;
        public bool isUpdOua
        {
            get
            {
                return this._isUpdOua;
            }
        }
		
		
		private bool _isDel;
        public bool isDel
        {
            get
            {
                return this._isDel;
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
		

        #endregion
}
