using GestoreFramework;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Impostazioni di una mappatura Outlook (categoria e tipo di email) per l'archiviazione
    /// </summary>
    public class frmImpostazioniBusinessDefault : FrmProprietaModifica
    {
        private readonly ClsOutlook_Mappatura_Testata testata;

        public frmImpostazioniBusinessDefault(ClsOutlook_Mappatura_Testata testata)
        {
            this.testata = testata;
            prgProprieta.SelectedObject = testata;
            Name = "frmImpostazioniBusinessDefault";
            Text = "Impostazioni predefinite";
        }

        protected override bool Salva()
        {
            return testata.Update() != -1;
        }
    }
}
