namespace LorneLin
{
    partial class frmImpostazioniConnessioni
    {
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadWizard wzdIntegrazioneBus;
        private System.Windows.Forms.Panel panel2;
        private Telerik.WinControls.UI.WizardPage wzdPageImpostazioniconnessione;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.RadGridView grdDatabase;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadTextBox txtUserName;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadTextBox txtDataBase;
        private Telerik.WinControls.UI.RadDropDownList ddltipoAutenticazione;
        private Telerik.WinControls.UI.RadTextBox txtServer;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtCodice;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlTipoConnesssione;
        private Telerik.WinControls.UI.RadLabel lblPathAgg;
        private Telerik.WinControls.UI.RadLabel lblPathRpt;
        private Telerik.WinControls.UI.RadButton btnTestConnessione;
        private Telerik.WinControls.UI.RadButton btnCancella;
        private Telerik.WinControls.UI.RadButton btnIntegrazionidisponibili;
        private Telerik.WinControls.UI.RadTextBox txtPassword;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadTextBox txtDescrizione;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadButton btnFiltraAgg;
        private Telerik.WinControls.UI.RadButton btnFiltraRpt;
        private Telerik.WinControls.UI.RadTextBox txtPathAgg;
        private Telerik.WinControls.UI.RadTextBox txtPathRpt;
        private System.Windows.Forms.Panel panel1;
        private Telerik.WinControls.UI.WizardPage wzdPageVerificaIntegarazioni;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.RadGridView grdCompatibilita;
        private Telerik.WinControls.UI.RadLabel lblAnomalie;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadLabel lblNonProcedere;
        private Telerik.WinControls.UI.RadButton btnImportConnessioniPersonalizzate;
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog1;
        private System.Windows.Forms.Panel panel3;
        private Telerik.WinControls.UI.WizardPage wzpTermina;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer3;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private System.Windows.Forms.DataGridView grdElencoIntegrazioni;
        private Telerik.WinControls.UI.SplitPanel splitPanel6;
        private Telerik.WinControls.UI.RadButton btnViewLog;
        private Telerik.WinControls.UI.RadButton btnAttivaintegrazione;
        private Telerik.WinControls.UI.RadGroupBox gbPath;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadGroupBox gbGestione;
        private Telerik.WinControls.UI.RadGroupBox gbMenuFE;
        private Telerik.WinControls.UI.RadTextBox txtPosizioneMenuFE;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox3;
        private Telerik.WinControls.UI.RadLabel lblIntegrazioniAttive;
        private Telerik.WinControls.UI.RadButton btnConferma;
        private Telerik.WinControls.UI.RadButton btnNuovo;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private System.Windows.Forms.DataGridViewTextBoxColumn DescrizioneFase;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadPanel radPanel2;
        private Telerik.WinControls.UI.RadCheckBox chkSBC;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
