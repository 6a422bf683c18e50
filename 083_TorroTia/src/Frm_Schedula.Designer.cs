namespace TorroTia
{
    partial class Frm_Schedula
    {
        private System.ComponentModel.IContainer components;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadPanel radPanel;
        private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
        private Telerik.WinControls.UI.RadMenuItem AbilitaFiltri;
        private Telerik.WinControls.UI.RadMenuItem DisabilitaFiltri;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel lbDatFine;
        private Telerik.WinControls.UI.RadLabel lbDatini;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadTextBox txtUtente;
        private Telerik.WinControls.UI.RadTextBox txtid;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadMenuItem btnNuovo;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnPrimaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnRigaPrec;
        private Telerik.WinControls.UI.RadMenuItem btnRigaSucc;
        private Telerik.WinControls.UI.RadMenuItem btnUltimaRiga;
        private System.Windows.Forms.BindingNavigator BindingNavigator1;
        private System.Windows.Forms.ToolStripButton bindingNavigatorAddNewItem;
        private System.Windows.Forms.ToolStripLabel bindingNavigatorCountItem;
        private System.Windows.Forms.ToolStripButton bindingNavigatorDeleteItem;
        private System.Windows.Forms.ToolStripButton bindingNavigatorMoveFirstItem;
        private System.Windows.Forms.ToolStripButton bindingNavigatorMovePreviousItem;
        private System.Windows.Forms.ToolStripSeparator bindingNavigatorSeparator;
        private System.Windows.Forms.ToolStripTextBox bindingNavigatorPositionItem;
        private System.Windows.Forms.ToolStripSeparator bindingNavigatorSeparator1;
        private System.Windows.Forms.ToolStripButton bindingNavigatorMoveNextItem;
        private System.Windows.Forms.ToolStripButton bindingNavigatorMoveLastItem;
        private System.Windows.Forms.ToolStripSeparator bindingNavigatorSeparator2;
        private System.Windows.Forms.BindingSource bindingSource1;
        private Telerik.WinControls.UI.RadListControl lstCodOggettiInterna;
        private Telerik.WinControls.UI.RadListControl lstCodOggettiInternaadd;
        private Telerik.WinControls.UI.RadButton btnRemove;
        private Telerik.WinControls.UI.RadButton btnAdd;
        private Telerik.WinControls.UI.RadDropDownList cmbDitteBusiness;
        private Telerik.WinControls.UI.RadLabel lblDitte;
        private Telerik.WinControls.UI.RadDropDownList cmbOggettiBusiness;
        private Telerik.WinControls.UI.RadLabel lbcodFine;
        private Telerik.WinControls.UI.RadLabel lbCodIni;
        private Telerik.WinControls.UI.RadTextBox radTextBox1;
        private Telerik.WinControls.UI.RadTextBox txtcodfine;
        private Telerik.WinControls.UI.RadCheckBox ckAssocMultipla;
        private Telerik.WinControls.UI.RadTextBox txtcodini;
        private Telerik.WinControls.UI.RadDateTimePicker DatFine;
        private Telerik.WinControls.UI.RadDateTimePicker DatIni;
    }
}
