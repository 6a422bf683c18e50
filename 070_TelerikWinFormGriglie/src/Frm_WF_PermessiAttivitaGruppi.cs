using GestoreFramework;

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
            foreach (ClsWF_Attivita_Gruppi permesso in permessi)
            {
                if (ClsWF_Attivita_Gruppi.GetByPk(permesso.wmc_codice, permesso.CodGruppo) == null)
                    permesso.Insert();
                else
                    permesso.Update();
            }
            return true;
        }
    }
}
