/*
 * Edits one mail parameter record in the base form's property grid and saves it. Validation runs
 * first, then an insert or an update depending on whether the record's key already exists.
 */
using GestoreFramework;
using GestoreMessaggi;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Parametri di una casella PEC (mittente): nuova o esistente
    /// </summary>
    public class frmImpostazioniPecGestione : FrmProprietaModifica
    {
        private readonly ClsMail_Parametri parametri;

        public frmImpostazioniPecGestione(ClsMail_Parametri parametri)
        {
            this.parametri = parametri;
            prgProprieta.SelectedObject = parametri;
            Name = "frmImpostazioniPecGestione";
            Text = "Impostazioni PEC";
        }

        protected override bool Salva()
        {
            string errore;
            // Because && short-circuits, an invalid record is never written. A null from GetByPk
            // means a new record, saved with Insert; otherwise Update runs, and -1 counts as
            // failure. errore holds the message of whichever step failed.
            bool salvato = parametri.Valida(out errore)
                && (ClsMail_Parametri.GetByPk(parametri.IdMailParametri) == null ? parametri.Insert(out errore) : parametri.Update(out errore) != -1);
            if (!salvato)
                ClsGestioneMessaggi.GeneraErrore(this, GetChiamante(Name, "Salva"), errore, ClsStrutture.enumTipoErrore.Errore);
            return salvato;
        }
    }
}
