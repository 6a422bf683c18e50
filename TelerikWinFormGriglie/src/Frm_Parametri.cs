/*
 * Lets the user edit the program's general parameters: the record loaded when the form is built is
 * shown in the inherited property grid, and Salva writes it back.
 */
using GestoreFramework;
using GestoreMessaggi;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Parametri generali del programma: il record dei parametri, modificato e salvato
    /// </summary>
    public class Frm_Parametri : FrmProprietaModifica
    {
        private readonly ClsParametri parametri = ClsParametri.GetRecordParametri();

        public Frm_Parametri()
        {
            prgProprieta.SelectedObject = parametri;
            Name = "Frm_Parametri";
            Text = "Parametri";
        }

        protected override bool Salva()
        {
            // An Update result of -1 counts as failure, so false is returned with no message; any
            // other result shows the saved notice.
            if (parametri.Update() == -1)
                return false;
            ClsGestioneMessaggi.GeneraErrore(this, GetChiamante(Name, "Salva"), clsErrori.enumTipoErrore.SALVATAGGIO_EFFETTUATO, ClsStrutture.enumTipoErrore.Info);
            return true;
        }
    }
}
