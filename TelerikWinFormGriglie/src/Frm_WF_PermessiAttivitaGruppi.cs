/*
 * Shows in a grid the group permissions of one workflow activity. Carica loads the collection for
 * the activity code given to the constructor, the grid edits it in place, and Salva saves the
 * whole collection for that same code, reporting the error text when saving fails.
 */
using GestoreFramework;
using GestoreMessaggi;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Gruppi che hanno il permesso di lavorare un'attività del flusso
    /// </summary>
    public class Frm_WF_PermessiAttivitaGruppi : FrmGrigliaModifica
    {
        private readonly int codiceAttivita;
        private ClsWF_Attivita_Gruppi_Collection permessi;

        public Frm_WF_PermessiAttivitaGruppi(int codiceAttivita)
        {
            this.codiceAttivita = codiceAttivita;
            // Rows can't be added from the grid, so only the permission rows that were loaded get
            // edited.
            grd.MasterTemplate.AllowAddNewRow = false;
            Name = "Frm_WF_PermessiAttivitaGruppi";
            Text = "Permessi dei gruppi sull'attività";
        }

        protected override void Carica()
        {
            permessi = ClsWF_Attivita_Gruppi.GetByAttivita(codiceAttivita) ?? new ClsWF_Attivita_Gruppi_Collection();
            grd.DataSource = permessi;
        }

        protected override bool Salva()
        {
            string errore;
            if (permessi.SaveCollection(codiceAttivita, out errore))
                return true;
            ClsGestioneMessaggi.GeneraErrore(this, GetChiamante(Name, "Salva"), errore, ClsStrutture.enumTipoErrore.Errore);
            return false;
        }
    }
}
