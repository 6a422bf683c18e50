/*
 * Sets a new "impronta informatica" company code on the FE records whose ids are passed to the
 * constructor. Load fills the drop-down with the codes associated with ClsFramework.CodiceDitta.
 * "Salva ed esci" asks for confirmation, then loads each record with ClsFE_Consolle.GetByPk. It
 * skips records that are not found or lack category keys, and refuses any whose document sits in a
 * lot that is not open. It updates the rest and collects one message line per refused or failed
 * record. With no messages it shows a notice and closes; otherwise it shows all lines as one
 * critical error and stays open.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using UtilityInterfaccia;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;

namespace TelerikWinFormGriglie
{
    public partial class frm_FE_CambioDittaImpInf : TelerikBase
    {
        private const string NomeClasse = "frm_FE_CambioDittaImpInf";
        public List<int> ElencoFe = new List<int>();

        #region COSTRUTTORE

        public frm_FE_CambioDittaImpInf(List<int> _ElencoFe)
        {            
            NomeMetodo = NomeClasse;
            string NomeProprieta = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                InitializeComponent();
                // If InitializeComponent throws, this assignment is skipped and ElencoFe stays an
                // empty list, so saving would change nothing.
                this.ElencoFe = _ElencoFe;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeProprieta, Errore.ToString(), ClsStrutture.enumTipoErrore.CriticalError);
            }
        }

        #endregion

        #region MENU

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Only a No answer stops here; any other result goes on to the update.
            ClsGestioneMessaggi.DialogResultBF RisultatoDialogResult = clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.MessaggioGenerico);
            if (RisultatoDialogResult == ClsGestioneMessaggi.DialogResultBF.No)
                return;

            string Errore = "";
            string DittaImpInf = "";
            // With no company chosen, the handler returns without changing anything or showing a
            // message.
            if (ddlDitta.SelectedValue == null)
                return;
            DittaImpInf = ddlDitta.SelectedValue.ToString();

            foreach (int IdFe in this.ElencoFe)
            {
                // The new instance exists only to call GetByPk; a null result means no record for
                // that id.
                ClsFE_Consolle FE_Consolle = new ClsFE_Consolle();
                FE_Consolle = FE_Consolle.GetByPk(IdFe);
                if (FE_Consolle == null)
                    continue;

                // Both the category code and the record key are needed to look up the document; a
                // record missing either is skipped with no message.
                if (!FE_Consolle.ChiaveRecordCategoria.HasValue)
                    continue;

                if (!FE_Consolle.CodiceCategoria.HasValue)
                    continue;

                ClsDocumento Documento = ClsDocumento.GetDocumentoById(FE_Consolle.CodiceCategoria.Value, FE_Consolle.ChiaveRecordCategoria.Value, false);
                Boolean PossoEliminare = true;

                int IdLotto = 0;
                // IsInLotto hands back the lot id. For example, a document in lot 12 whose state
                // is not Aperto adds "è presente nel lotto chiuso: '12'", and that record is left
                // unchanged.
                if (Documento.IsInLotto(out IdLotto))
                {
                    if (ClsArchiviazSostitutiva.GetStatoLotto(IdLotto) != ClsStrutture.enumStatoLotto.Aperto)
                    {
                        Errore = Errore + "Documento Id: '" + FE_Consolle.ChiaveRecordCategoria.Value + "' è presente nel lotto chiuso: '" + IdLotto + "'" + Environment.NewLine;
                        PossoEliminare = false;
                    }
                }

                if (PossoEliminare == true)
                {
                    FE_Consolle.CodiceDittaImprontaInformatica = DittaImpInf;
                    string Msg = "";
                    // Each Update runs on its own, so records already saved keep the new code even
                    // when later ones fail.
                    if(!FE_Consolle.Update(ref Msg))
                        Errore = Errore + "Documento Id: '" + FE_Consolle.ChiaveRecordCategoria.Value + "' errore nel cambio ditta. Err '" + Msg + "'" + Environment.NewLine;
                }
            }

            // Skipped records add no text, so this branch is also taken when no record was
            // actually changed.
            if (string.IsNullOrEmpty(Errore))
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.NumeroStampeEseguite, ClsStrutture.enumTipoErrore.Message);
                this.Close();
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.CambioDittaImpInfFatture, ClsStrutture.enumTipoErrore.CriticalError, Errore);
            }            
        }

        private void frm_FE_CambioDittaImpInf_Load(object sender, EventArgs e)
        {
            List<ClsImprontaInfDitteBFDitteImpronta> Lst;
            ClsImprontaInfDitteBFDitteImpronta C = new ClsImprontaInfDitteBFDitteImpronta();
            // GetAssociazione returns the list through its out parameter; ValueMember and
            // DisplayMember name the same field, so the text shown is exactly the code saved.
            C.GetAssociazione(ClsFramework.CodiceDitta, out Lst);

            ddlDitta.ValueMember = "CodiceAnagrafeDittaImprInf";
            ddlDitta.DisplayMember = "CodiceAnagrafeDittaImprInf";
            ddlDitta.DataSource = Lst;
        }

        #endregion
    }
}
