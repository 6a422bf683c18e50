namespace GestoreMessaggi
{
    public partial class ClsGestioneMessaggi
    {
        /// <summary>
        /// Risposta data con frm_Messaggio_Custom (ret): il tasto premuto
        /// </summary>
        public enum DialogResultBF
        {
            OK = 1,
            Cancel = 2,
            Abort = 3,
            Retry = 4,
            Ignore = 5,
            Yes = 6,
            No = 7,
            Option1 = 8,
            Option2 = 9,
            OnlyThis = 10,
            All = 11,
            // nomi con cui i chiamanti indicano le stesse risposte
            Ok = OK,
            Si = Yes, SI = Yes, sì = Yes, SiYes = Yes, Secondario = Yes,
            NO = No, no = No, btnNo = No, dlgNo = No, OptionNO = No, DialogResultNoBF = No
        }
    }
}
