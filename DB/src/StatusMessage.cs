/// <summary>
/// Pairs a text with four status flags, all set once by the constructor and exposed only through
/// read-only properties.
/// </summary>
public class StatusMessage
{
        /// <summary>
        /// The flags are stored exactly as given and are not checked against each other, so a
        /// message may have none or several set. Callers decide which one counts.
        /// </summary>
        public StatusMessage(string testo,bool isErrore, bool isWarning, bool isNotice, bool isSuccess)
        {
            this._testo = testo;
            this._isErrore = isErrore;
            this._isWarning = isWarning;
            this._isNotice = isNotice;
            this._isSuccess = isSuccess;
        }

        private bool _isErrore;
        public bool isErrore
        {
            get
            {
                return this._isErrore;
            }
        }

        private bool _isWarning;
        public bool isWarning
        {
            get
            {
                return this._isWarning;
            }
        }

        private bool _isNotice;
        public bool isNotice
        {
            get
            {
                return this._isNotice;
            }
        }

        private bool _isSuccess;
        public bool isSuccess
        {
            get
            {
                return this._isSuccess;
            }
        }

        /// <summary>
        /// Stored as passed; null or empty text is kept as is.
        /// </summary>
        private string _testo;
        public string Testo
        {
            get { return _testo; }
        }
}
