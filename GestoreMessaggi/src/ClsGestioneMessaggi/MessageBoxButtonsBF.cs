namespace GestoreMessaggi
{ public partial class ClsGestioneMessaggi {
    public enum MessageBoxButtonsBF
    {
        /// <summary>
        /// The message box displays an OK button.
        /// </summary>
        OK = 0,
        /// <summary>
        /// The message box displays OK and Cancel buttons.
        /// </summary>
        OKCancel = 1,
        /// <summary>
        /// The message box displays Abort, Retry, and Ignore buttons.
        /// </summary>
        AbortRetryIgnore = 2,
        /// <summary>
        /// The message box displays Yes, No, and Cancel buttons.
        /// </summary>
        YesNoCancel = 3,
        /// <summary>
        /// The message box displays Yes and No buttons.
        /// </summary>
        YesNo = 4,
        /// <summary>
        /// The message box displays Retry and Cancel buttons.
        /// </summary>
        RetryCancel = 5,
        
        /// <summary>
        /// Scelta Con opzione cancella
        /// </summary>
        OptionCancelVersion =6,
        /// <summary>
        /// Scelta con opzione corrente tutte annulla
        /// </summary>
        OptionCorrenteTutteAnnulla =7,
        // nomi con cui i chiamanti indicano le stesse scelte
        Ok = OK, OkCancel = OKCancel, OKCANCEL = OKCancel, SiNo = YesNo, yesNo = YesNo, FixSiNo = YesNo, ImageQuestion_YesNo = YesNo
    }
} }
