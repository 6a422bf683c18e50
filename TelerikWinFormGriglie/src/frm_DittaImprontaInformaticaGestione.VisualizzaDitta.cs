/*
 * Binds the company record in Ditta, and the FE parameter record in DittaFE when bModuloFE is
 * true, to the form's text boxes, check boxes, date pickers and drop-down lists through Windows
 * Forms data bindings, so edits in the controls flow back into those two objects. Each control has
 * its bindings cleared and then gets one new Binding that names a property by string, which lets
 * the method run again whenever Ditta or DittaFE is replaced. The shared flag bGestisciEditabilita
 * is held false for the whole rebinding and set true again on both success and failure. After the
 * bindings, VisualizzaDelegati is called, and any exception is reported through
 * ClsGestioneMessaggi instead of being rethrown.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Utility;

namespace TelerikWinFormGriglie
{
    public partial class frm_DittaImprontaInformaticaGestione : TelerikBase
    {
        #region Metodi privati
        /// <summary>
        /// Collega i dati della ditta e i parametri FE ai controlli della maschera
        /// </summary>
        private void VisualizzaDitta()
        {
            // NomeMetodo is instance state. Chiamante is built from it and NomeClasse before the
            // try, so the catch block can name this method in its error report even if NomeMetodo
            // is changed again later.
            this.NomeMetodo = "VisualizzaDitta";
            string Chiamante = GetChiamante(this.NomeClasse, this.NomeMetodo);
            try
            {
                // Held false from here to the end of the method, so any code that reads
                // bGestisciEditabilita while bindings are being replaced sees false. Both exits of
                // the try set it back to true, so a failure partway through does not leave it
                // lowered.
                this.bGestisciEditabilita = false;

                #region DATI GENERALI
                // Clearing first is what makes the method repeatable: Windows Forms refuses a
                // second binding on the same control property, so adding without the Clear would
                // throw on the second call. The three-argument Binding leaves formatting off and
                // uses the default OnValidation mode, so the text reaches Ditta.Codice when the
                // control validates, not on every keystroke. If Ditta has no property with the
                // given name, Add throws and the catch takes over, and every later control keeps
                // its old binding.
                txtCodice.DataBindings.Clear();
                txtCodice.DataBindings.Add(new Binding("Text", this.Ditta, "Codice"));

                txtDescrizione.DataBindings.Clear();
                txtDescrizione.DataBindings.Add(new Binding("Text", this.Ditta, "Descrizione"));

                txtTitContab_CodFiscale.DataBindings.Clear();
                txtTitContab_CodFiscale.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_CodFiscale"));

                // The control name ends in PartIva, but the binding targets the Ditta property
                // TitContab_PartitaIva; the string passed here is what must match the property.
                txtTitContab_PartIva.DataBindings.Clear();
                txtTitContab_PartIva.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_PartitaIva"));

                // Personal name fields and a Denominazione field are all bound unconditionally.
                // Nothing in this method switches between them according to the value selected in
                // ddlTitContab_TipoSoggetto.
                txtTitContab_Cognome.DataBindings.Clear();
                txtTitContab_Cognome.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_Cognome"));

                txtTitContab_Nome.DataBindings.Clear();
                txtTitContab_Nome.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_Nome"));

                txtTitContab_ComuneStatoNascita.DataBindings.Clear();
                txtTitContab_ComuneStatoNascita.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_ComuneStatoNascita"));

                txtTitContab_Provincia.DataBindings.Clear();
                txtTitContab_Provincia.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_Provincia"));

                txtTitContab_Denominazione.DataBindings.Clear();
                txtTitContab_Denominazione.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_Denominazione"));

                // The DomFisc_ address fields follow the same clear-then-add pattern, one Text
                // binding per Ditta property, each written back under the default OnValidation
                // mode.
                txtTitContab_DomFisc_ComuneStato.DataBindings.Clear();
                txtTitContab_DomFisc_ComuneStato.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_DomFisc_ComuneStato"));

                txtTitContab_DomFisc_Provincia.DataBindings.Clear();
                txtTitContab_DomFisc_Provincia.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_DomFisc_Provincia"));

                txtTitContab_DomFisc_FrazVia.DataBindings.Clear();
                txtTitContab_DomFisc_FrazVia.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_DomFisc_FrazVia"));

                txtTitContab_DomFisc_NumCivico.DataBindings.Clear();
                txtTitContab_DomFisc_NumCivico.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_DomFisc_NumCivico"));

                txtTitContab_DomFisc_Cap.DataBindings.Clear();
                txtTitContab_DomFisc_Cap.DataBindings.Add(new Binding("Text", this.Ditta, "TitContab_DomFisc_Cap"));

                // The check box ties its Checked state to TitContab_FatturazioneElettronica, and
                // the state is written back under the default OnValidation mode like the text
                // fields.
                chTitContab_FatturazioneElettronica.DataBindings.Clear();
                chTitContab_FatturazioneElettronica.DataBindings.Add(new Binding("Checked", this.Ditta, "TitContab_FatturazioneElettronica"));

                // This picker binds Value with formatting off and an explicit OnValidation mode,
                // the same mode the three-argument bindings use, so the date reaches Ditta only
                // when the picker validates. The other date pickers in this method use
                // OnPropertyChanged and write on every change of Value.
                txtTitContab_DataNascita.DataBindings.Clear();
                txtTitContab_DataNascita.DataBindings.Add(new Binding("Value", this.Ditta, "TitContab_DataNascita", false, System.Windows.Forms.DataSourceUpdateMode.OnValidation));

                // DataSource, DisplayMember and ValueMember are set before the SelectedValue
                // binding, so the list already holds its items and uses each item's Key as its
                // value. The Key read from TitContab_TipoSoggetto can then be matched to an item,
                // and the user sees that item's Value. The same FormaGiuridica object is also
                // given to ddlRespConserv_TipoSoggetto further down.
                ddlTitContab_TipoSoggetto.DataSource = this.FormaGiuridica;
                ddlTitContab_TipoSoggetto.DisplayMember = "Value";
                ddlTitContab_TipoSoggetto.ValueMember = "Key";

                ddlTitContab_TipoSoggetto.DataBindings.Clear();
                ddlTitContab_TipoSoggetto.DataBindings.Add(new Binding("SelectedValue", this.Ditta, "TitContab_TipoSoggetto"));

                // Same order with the Sesso list: items and member names first, then the
                // SelectedValue binding to TitContab_Sesso. Sesso also feeds ddlRespConserv_Sesso
                // below.
                ddlTitContab_Sesso.DataSource = this.Sesso;
                ddlTitContab_Sesso.DisplayMember = "Value";
                ddlTitContab_Sesso.ValueMember = "Key";

                ddlTitContab_Sesso.DataBindings.Clear();
                ddlTitContab_Sesso.DataBindings.Add(new Binding("SelectedValue", this.Ditta, "TitContab_Sesso"));



                // The Checked state of this control is bound to the Ditta property
                // IntermediarioTrasm_Usato.
                radAnnoImpostaInfrannuale.DataBindings.Clear();
                radAnnoImpostaInfrannuale.DataBindings.Add(new Binding("Checked", this.Ditta, "IntermediarioTrasm_Usato"));

                // The RespConserv_ block repeats the TitContab_ pattern for a second subject on
                // the same Ditta object: clear, then one Text binding per field with default
                // write-back.
                txtRespConserv_CodFisc.DataBindings.Clear();
                txtRespConserv_CodFisc.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_CodFiscale"));

                txtRespConserv_Cognome.DataBindings.Clear();
                txtRespConserv_Cognome.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_Cognome"));

                txtRespConserv_Nome.DataBindings.Clear();
                txtRespConserv_Nome.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_Nome"));

                txtRespConserv_ComuneStatoNascita.DataBindings.Clear();
                txtRespConserv_ComuneStatoNascita.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_ComuneStatoNascita"));

                txtRespConserv_Provincia.DataBindings.Clear();
                txtRespConserv_Provincia.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_Provincia"));

                txtRespConserv_Denominazione.DataBindings.Clear();
                txtRespConserv_Denominazione.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_Denominazione"));

                txtRespConserv_DomFisc_ComuneStato.DataBindings.Clear();
                txtRespConserv_DomFisc_ComuneStato.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_DomFisc_ComuneStato"));

                txtRespConserv_DomFisc_Provincia.DataBindings.Clear();
                txtRespConserv_DomFisc_Provincia.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_DomFisc_Provincia"));

                txtRespConserv_DomFisc_FrazVia.DataBindings.Clear();
                txtRespConserv_DomFisc_FrazVia.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_DomFisc_FrazVia"));

                txtRespConserv_DomFisc_NumCivico.DataBindings.Clear();
                txtRespConserv_DomFisc_NumCivico.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_DomFisc_NumCivico"));

                txtRespConserv_DomFisc_Cap.DataBindings.Clear();
                txtRespConserv_DomFisc_Cap.DataBindings.Add(new Binding("Text", this.Ditta, "RespConserv_DomFisc_Cap"));

                // Unlike txtTitContab_DataNascita, this picker writes RespConserv_DataNascita back
                // as soon as its Value changes, because the binding requests OnPropertyChanged.
                txtRespConserv_DataNascita.DataBindings.Clear();
                txtRespConserv_DataNascita.DataBindings.Add(new Binding("Value", this.Ditta, "RespConserv_DataNascita", false, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));

                // Reuses the FormaGiuridica object already given to ddlTitContab_TipoSoggetto.
                // Again the list is filled and its Key and Value members are set before
                // SelectedValue is bound to RespConserv_TipoSoggetto.
                ddlRespConserv_TipoSoggetto.DataSource = this.FormaGiuridica;
                ddlRespConserv_TipoSoggetto.DisplayMember = "Value";
                ddlRespConserv_TipoSoggetto.ValueMember = "Key";

                ddlRespConserv_TipoSoggetto.DataBindings.Clear();
                ddlRespConserv_TipoSoggetto.DataBindings.Add(new Binding("SelectedValue", this.Ditta, "RespConserv_TipoSoggetto"));

                // Reuses Sesso in the same order, with the selection bound to RespConserv_Sesso.
                ddlRespConserv_Sesso.DataSource = this.Sesso;
                ddlRespConserv_Sesso.DisplayMember = "Value";
                ddlRespConserv_Sesso.ValueMember = "Key";

                ddlRespConserv_Sesso.DataBindings.Clear();
                ddlRespConserv_Sesso.DataBindings.Add(new Binding("SelectedValue", this.Ditta, "RespConserv_Sesso"));

                // The IntermediarioTrasm_ fields and DatiTrasm_SoggettoObbTrasm are plain Text
                // bindings on Ditta with default OnValidation write-back.
                txtIntermediarioTrasm_CodFisc.DataBindings.Clear();
                txtIntermediarioTrasm_CodFisc.DataBindings.Add(new Binding("Text", this.Ditta, "IntermediarioTrasm_CodFisc"));

                txtIntermediarioTrasm_NumIscrCaf.DataBindings.Clear();
                txtIntermediarioTrasm_NumIscrCaf.DataBindings.Add(new Binding("Text", this.Ditta, "IntermediarioTrasm_NumIscrCaf"));

                txtIntermediarioTrasm_ImpegnoTrasm.DataBindings.Clear();
                txtIntermediarioTrasm_ImpegnoTrasm.DataBindings.Add(new Binding("Text", this.Ditta, "IntermediarioTrasm_ImpegnoTrasm"));

                txtDatiTrasm_SoggettoObbTrasm.DataBindings.Clear();
                txtDatiTrasm_SoggettoObbTrasm.DataBindings.Add(new Binding("Text", this.Ditta, "DatiTrasm_SoggettoObbTrasm"));

                // Bound with OnPropertyChanged, so IntermediarioTrasm_DataImpegno follows every
                // change of the picker's Value.
                dtIntermediarioTrasm_DataImpegno.DataBindings.Clear();
                dtIntermediarioTrasm_DataImpegno.DataBindings.Add(new Binding("Value", this.Ditta, "IntermediarioTrasm_DataImpegno", false, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));

                // The LuogoCons_ address fields close the general region. They, like every binding
                // above, are applied whatever the value of bModuloFE.
                txtLuogoCons_ComuneStato.DataBindings.Clear();
                txtLuogoCons_ComuneStato.DataBindings.Add(new Binding("Text", this.Ditta, "LuogoCons_ComuneStato"));

                txtLuogoCons_Provincia.DataBindings.Clear();
                txtLuogoCons_Provincia.DataBindings.Add(new Binding("Text", this.Ditta, "LuogoCons_Provincia"));

                txtLuogoCons_FrazVia.DataBindings.Clear();
                txtLuogoCons_FrazVia.DataBindings.Add(new Binding("Text", this.Ditta, "LuogoCons_FrazVia"));

                txtLuogoCons_NumCivico.DataBindings.Clear();
                txtLuogoCons_NumCivico.DataBindings.Add(new Binding("Text", this.Ditta, "LuogoCons_NumCivico"));

                txtLuogoCons_Cap.DataBindings.Clear();
                txtLuogoCons_Cap.DataBindings.Add(new Binding("Text", this.Ditta, "LuogoCons_Cap"));
                #endregion

                #region Dati Parametri FE
                // Everything in this region runs only when bModuloFE is true. When it is false,
                // the FE controls are not touched, so they keep any bindings from an earlier call,
                // and DittaFE is neither created nor read.
                if (bModuloFE)
                {
                    //Controllo che ci siano i parametri della ditta
                    if (DittaFE == null)
                    {
                        // A missing parameter record is replaced by a new ClsFE_Parametri, so
                        // every binding below has an object to attach to. The instance is stored
                        // in DittaFE, so edits in the controls land in it and later calls find it
                        // already set.
                        DittaFE = new ClsFE_Parametri();
                    }

                    // From here on every binding targets DittaFE instead of Ditta. Property names
                    // are passed exactly as written, including Tramisttente_IdCodice and
                    // Tramisttente_IdPaese, and a name that DittaFE does not have makes Add throw
                    // into the catch below.
                    txtFE_Tramisttente_IdCodice.DataBindings.Clear();
                    txtFE_Tramisttente_IdCodice.DataBindings.Add(new Binding("Text", this.DittaFE, "Tramisttente_IdCodice"));

                    txtFE_Tramisttente_IdPaese.DataBindings.Clear();
                    txtFE_Tramisttente_IdPaese.DataBindings.Add(new Binding("Text", this.DittaFE, "Tramisttente_IdPaese"));

                    txtFE_Trasmittente_Email.DataBindings.Clear();
                    txtFE_Trasmittente_Email.DataBindings.Add(new Binding("Text", this.DittaFE, "Trasmittente_Email"));

                    txtFE_Trasmittente_Telefono.DataBindings.Clear();
                    txtFE_Trasmittente_Telefono.DataBindings.Add(new Binding("Text", this.DittaFE, "Trasmittente_Telefono"));

                    txtFE_ProgressivoInvio.DataBindings.Clear();
                    txtFE_ProgressivoInvio.DataBindings.Add(new Binding("Text", this.DittaFE, "ProgressivoInvio"));

                    txtFE_Cedente_AlboProfessionale.DataBindings.Clear();
                    txtFE_Cedente_AlboProfessionale.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_AlboProfessionale"));

                    txtFE_Cedente_Cap.DataBindings.Clear();
                    txtFE_Cedente_Cap.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Cap"));

                    txtFE_Cedente_CodiceFiscale.DataBindings.Clear();
                    txtFE_Cedente_CodiceFiscale.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_CodiceFiscale"));

                    txtFE_Cedente_Cognome.DataBindings.Clear();
                    txtFE_Cedente_Cognome.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Cognome"));

                    txtFE_Cedente_Comune.DataBindings.Clear();
                    txtFE_Cedente_Comune.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Comune"));

                    txtFE_Cedente_Denominazione.DataBindings.Clear();
                    txtFE_Cedente_Denominazione.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Denominazione"));

                    txtFE_Cedente_IdCodice.DataBindings.Clear();
                    txtFE_Cedente_IdCodice.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_IdCodice"));

                    txtFE_Cedente_IdPaese.DataBindings.Clear();
                    txtFE_Cedente_IdPaese.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_IdPaese"));

                    txtFE_Cedente_Indirizzo.DataBindings.Clear();
                    txtFE_Cedente_Indirizzo.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Indirizzo"));

                    txtFE_Cedente_Nazione.DataBindings.Clear();
                    txtFE_Cedente_Nazione.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Nazione"));

                    txtFE_Cedente_NumeroCivico.DataBindings.Clear();
                    txtFE_Cedente_NumeroCivico.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_NumeroCivico"));

                    txtFE_Cedente_NumeroIscrizioneAlbo.DataBindings.Clear();
                    txtFE_Cedente_NumeroIscrizioneAlbo.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_NumeroIscrizioneAlbo"));

                    txtFE_Cedente_Provincia.DataBindings.Clear();
                    txtFE_Cedente_Provincia.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Provincia"));

                    txtFE_Cedente_ProvinciaAlbo.DataBindings.Clear();
                    txtFE_Cedente_ProvinciaAlbo.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_ProvinciaAlbo"));

                    txtFE_Cedente_Titolo.DataBindings.Clear();
                    txtFE_Cedente_Titolo.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Titolo"));

                    txtFE_Cedente_Nome.DataBindings.Clear();
                    txtFE_Cedente_Nome.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Nome"));

                    txtFE_Cedente_CodEori.DataBindings.Clear();
                    txtFE_Cedente_CodEori.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_CodEori"));

                    // The only date picker in the FE region. It uses OnPropertyChanged, so
                    // Cedente_DataIscrizioneAlbo changes with every change of Value.
                    dtFE_Cedente_DataIscrizioneAlbo.DataBindings.Clear();
                    dtFE_Cedente_DataIscrizioneAlbo.DataBindings.Add(new Binding("Value", this.DittaFE, "Cedente_DataIscrizioneAlbo", false, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));

                    // No DataSource or member names are set for this list in this method, so its
                    // SelectedValue binding to Cedente_RegimeFiscale is matched against whatever
                    // items and ValueMember the control already has.
                    ddlFE_Cedente_RegimeFiscale.DataBindings.Clear();
                    ddlFE_Cedente_RegimeFiscale.DataBindings.Add(new Binding("SelectedValue", this.DittaFE, "Cedente_RegimeFiscale"));

                    // The Organiz_ group follows a fixed order. The presence check box
                    // Cedente_Organiz_Presente is bound first, then the group's address fields,
                    // and only then is ImposteEditFE called with that check box.
                    chkFE_Cedente_Organiz_Presente.DataBindings.Clear();
                    chkFE_Cedente_Organiz_Presente.DataBindings.Add(new Binding("Checked", this.DittaFE, "Cedente_Organiz_Presente"));

                    txtFE_Cedente_Organiz_Cap.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Cap.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Organiz_Cap"));

                    txtFE_Cedente_Organiz_Comune.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Comune.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Organiz_Comune"));

                    txtFE_Cedente_Organiz_Indirizzo.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Indirizzo.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Organiz_Indirizzo"));

                    txtFE_Cedente_Organiz_Nazione.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Nazione.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Organiz_Nazione"));

                    txtFE_Cedente_Organiz_NumeroCivico.DataBindings.Clear();
                    txtFE_Cedente_Organiz_NumeroCivico.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Organiz_NumeroCivico"));

                    txtFE_Cedente_Organiz_Provincia.DataBindings.Clear();
                    txtFE_Cedente_Organiz_Provincia.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Organiz_Provincia"));

                    // Called after the whole Organiz_ group is bound, so it receives a check box
                    // whose Checked state is already tied to DittaFE, and it runs while
                    // bGestisciEditabilita is still false.
                    this.ImposteEditFE(this.chkFE_Cedente_Organiz_Presente);

                    // The Rea_ group uses the same order: presence check box, then its fields,
                    // then ImposteEditFE with that check box.
                    chkFE_Cedente_Rea_Presente.DataBindings.Clear();
                    chkFE_Cedente_Rea_Presente.DataBindings.Add(new Binding("Checked", this.DittaFE, "Cedente_Rea_Presente"));

                    txtFE_Cedente_Rea_Capitale.DataBindings.Clear();
                    txtFE_Cedente_Rea_Capitale.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Rea_Capitale"));

                    txtFE_Cedente_Rea_Numero.DataBindings.Clear();
                    txtFE_Cedente_Rea_Numero.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Rea_Numero"));

                    txtFE_Cedente_Rea_Ufficio.DataBindings.Clear();
                    txtFE_Cedente_Rea_Ufficio.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Rea_Ufficio"));

                    // Like the RegimeFiscale list, the SocioUnico and StatoLiquidazione lists get
                    // no DataSource here. Their SelectedValue bindings depend on the items each
                    // control already holds.
                    ddlFE_Cedente_Rea_SocioUnico.DataBindings.Clear();
                    ddlFE_Cedente_Rea_SocioUnico.DataBindings.Add(new Binding("SelectedValue", this.DittaFE, "Cedente_Rea_SocioUnico"));

                    ddlFE_Cedente_Rea_StatoLiquidazione.DataBindings.Clear();
                    ddlFE_Cedente_Rea_StatoLiquidazione.DataBindings.Add(new Binding("SelectedValue", this.DittaFE, "Cedente_Rea_StatoLiquidazione"));

                    // Placed after the last Rea_ binding, for the same reason as the Organiz_
                    // call.
                    this.ImposteEditFE(this.chkFE_Cedente_Rea_Presente);

                    // The Contatti_ group repeats the pattern with its own presence check box.
                    chkFE_Cedente_Contatti_Presente.DataBindings.Clear();
                    chkFE_Cedente_Contatti_Presente.DataBindings.Add(new Binding("Checked", this.DittaFE, "Cedente_Contatti_Presente"));

                    txtFE_Cedente_Contatti_Email.DataBindings.Clear();
                    txtFE_Cedente_Contatti_Email.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Contatti_Email"));

                    txtFE_Cedente_Contatti_Fax.DataBindings.Clear();
                    txtFE_Cedente_Contatti_Fax.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Contatti_Fax"));

                    txtFE_Cedente_Contatti_Telefono.DataBindings.Clear();
                    txtFE_Cedente_Contatti_Telefono.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_Contatti_Telefono"));

                    // Cedente_RifAmministrazione is bound before the ImposteEditFE call for
                    // chkFE_Cedente_Contatti_Presente, so it is already tied to DittaFE when that
                    // call runs.
                    txtFE_Cedente_RifAmministrazione.DataBindings.Clear();
                    txtFE_Cedente_RifAmministrazione.DataBindings.Add(new Binding("Text", this.DittaFE, "Cedente_RifAmministrazione"));


                    this.ImposteEditFE(this.chkFE_Cedente_Contatti_Presente);

                    // The Rappresent_ group binds its presence check box first and then its
                    // identity fields, following the same order as the Cedente groups.
                    chkFE_Rappresent_Presente.DataBindings.Clear();
                    chkFE_Rappresent_Presente.DataBindings.Add(new Binding("Checked", this.DittaFE, "Rappresent_Presente"));

                    txtFE_Rappresent_CodEori.DataBindings.Clear();
                    txtFE_Rappresent_CodEori.DataBindings.Add(new Binding("Text", this.DittaFE, "Rappresent_CodEori"));

                    txtFE_Rappresent_CodiceFiscale.DataBindings.Clear();
                    txtFE_Rappresent_CodiceFiscale.DataBindings.Add(new Binding("Text", this.DittaFE, "Rappresent_CodiceFiscale"));

                    txtFE_Rappresent_Cognome.DataBindings.Clear();
                    txtFE_Rappresent_Cognome.DataBindings.Add(new Binding("Text", this.DittaFE, "Rappresent_Cognome"));

                    txtFE_Rappresent_Denominazione.DataBindings.Clear();
                    txtFE_Rappresent_Denominazione.DataBindings.Add(new Binding("Text", this.DittaFE, "Rappresent_Denominazione"));

                    txtFE_Rappresent_IdCodice.DataBindings.Clear();
                    txtFE_Rappresent_IdCodice.DataBindings.Add(new Binding("Text", this.DittaFE, "Rappresent_IdCodice"));

                    txtFE_Rappresent_IdPaese.DataBindings.Clear();
                    txtFE_Rappresent_IdPaese.DataBindings.Add(new Binding("Text", this.DittaFE, "Rappresent_IdPaese"));

                    txtFE_Rappresent_Nome.DataBindings.Clear();
                    txtFE_Rappresent_Nome.DataBindings.Add(new Binding("Text", this.DittaFE, "Rappresent_Nome"));

                    txtFE_Rappresent_Titolo.DataBindings.Clear();
                    txtFE_Rappresent_Titolo.DataBindings.Add(new Binding("Text", this.DittaFE, "Rappresent_Titolo"));

                    // Called once the whole Rappresent_ group is bound.
                    this.ImposteEditFE(this.chkFE_Rappresent_Presente);

                    // The Terzo_ group uses the same fields and the same order as Rappresent_, but
                    // with its own DittaFE properties and presence check box.
                    chkFE_Terzo_Presente.DataBindings.Clear();
                    chkFE_Terzo_Presente.DataBindings.Add(new Binding("Checked", this.DittaFE, "Terzo_Presente"));

                    txtFE_Terzo_CodEori.DataBindings.Clear();
                    txtFE_Terzo_CodEori.DataBindings.Add(new Binding("Text", this.DittaFE, "Terzo_CodEori"));

                    txtFE_Terzo_CodiceFiscale.DataBindings.Clear();
                    txtFE_Terzo_CodiceFiscale.DataBindings.Add(new Binding("Text", this.DittaFE, "Terzo_CodiceFiscale"));

                    txtFE_Terzo_Cognome.DataBindings.Clear();
                    txtFE_Terzo_Cognome.DataBindings.Add(new Binding("Text", this.DittaFE, "Terzo_Cognome"));

                    txtFE_Terzo_Denominazione.DataBindings.Clear();
                    txtFE_Terzo_Denominazione.DataBindings.Add(new Binding("Text", this.DittaFE, "Terzo_Denominazione"));

                    txtFE_Terzo_IdCodice.DataBindings.Clear();
                    txtFE_Terzo_IdCodice.DataBindings.Add(new Binding("Text", this.DittaFE, "Terzo_IdCodice"));

                    txtFE_Terzo_IdPaese.DataBindings.Clear();
                    txtFE_Terzo_IdPaese.DataBindings.Add(new Binding("Text", this.DittaFE, "Terzo_IdPaese"));

                    txtFE_Terzo_Nome.DataBindings.Clear();
                    txtFE_Terzo_Nome.DataBindings.Add(new Binding("Text", this.DittaFE, "Terzo_Nome"));

                    txtFE_Terzo_Titolo.DataBindings.Clear();
                    txtFE_Terzo_Titolo.DataBindings.Add(new Binding("Text", this.DittaFE, "Terzo_Titolo"));

                    // Last ImposteEditFE call. The mailbox settings below have no presence check
                    // box and are not passed to it.
                    this.ImposteEditFE(this.chkFE_Terzo_Presente);

                    // The PEC block binds the sending-mailbox settings of DittaFE. Ports and size
                    // limits such as imapPort, portaPec and maxDimInBytes are bound through Text
                    // like the other fields.
                    txtFE_PEC_imapAddress.DataBindings.Clear();
                    txtFE_PEC_imapAddress.DataBindings.Add(new Binding("Text", this.DittaFE, "imapAddress"));

                    txtFE_PEC_imapPort.DataBindings.Clear();
                    txtFE_PEC_imapPort.DataBindings.Add(new Binding("Text", this.DittaFE, "imapPort"));

                    txtFE_PEC_indirizzoMittente.DataBindings.Clear();
                    txtFE_PEC_indirizzoMittente.DataBindings.Add(new Binding("Text", this.DittaFE, "indirizzoMittente"));

                    txtFE_PEC_indirizzoPecSdi.DataBindings.Clear();
                    txtFE_PEC_indirizzoPecSdi.DataBindings.Add(new Binding("Text", this.DittaFE, "indirizzoPecSdi"));

                    txtFE_PEC_mailbox.DataBindings.Clear();
                    txtFE_PEC_mailbox.DataBindings.Add(new Binding("Text", this.DittaFE, "mailbox"));

                    txtFE_PEC_mailboxArchivio.DataBindings.Clear();
                    txtFE_PEC_mailboxArchivio.DataBindings.Add(new Binding("Text", this.DittaFE, "mailboxArchivio"));

                    txtFE_PEC_maxDimInBytes.DataBindings.Clear();
                    txtFE_PEC_maxDimInBytes.DataBindings.Add(new Binding("Text", this.DittaFE, "maxDimInBytes"));

                    txtFE_PEC_nomeXMLAllegatoCertificazione.DataBindings.Clear();
                    txtFE_PEC_nomeXMLAllegatoCertificazione.DataBindings.Add(new Binding("Text", this.DittaFE, "nomeXMLAllegatoCertificazione"));

                    txtFE_PEC_passwordPec.DataBindings.Clear();
                    txtFE_PEC_passwordPec.DataBindings.Add(new Binding("Text", this.DittaFE, "passwordPec"));

                    txtFE_PEC_portaPec.DataBindings.Clear();
                    txtFE_PEC_portaPec.DataBindings.Add(new Binding("Text", this.DittaFE, "portaPec"));

                    txtFE_PEC_smtpServer.DataBindings.Clear();
                    txtFE_PEC_smtpServer.DataBindings.Add(new Binding("Text", this.DittaFE, "smtpServer"));

                    txtFE_PEC_userNamePec.DataBindings.Clear();
                    txtFE_PEC_userNamePec.DataBindings.Add(new Binding("Text", this.DittaFE, "userNamePec"));

                    // cmbProtConnessioneSmtp gets no DataSource or member names here, unlike the
                    // Ditta lists above, so its ProtSMTP binding relies on what the control
                    // already holds.
                    cmbProtConnessioneSmtp.DataBindings.Clear();
                    cmbProtConnessioneSmtp.DataBindings.Add(new Binding("SelectedValue", this.DittaFE, "ProtSMTP"));

                    // The DocEasy and API login fields are plain Text bindings on DittaFE, written
                    // back on validation like the other text boxes.
                    txtUserDocEasy.DataBindings.Clear();
                    txtUserDocEasy.DataBindings.Add(new Binding("Text", this.DittaFE, "userDocEasy"));

                    txtPasswordDocEasy.DataBindings.Clear();
                    txtPasswordDocEasy.DataBindings.Add(new Binding("Text", this.DittaFE, "passwordDocEasy"));

                    txtDominioDocEasy.DataBindings.Clear();
                    txtDominioDocEasy.DataBindings.Add(new Binding("Text", this.DittaFE, "dominioDocEasy"));

                    txtUsernameApi.DataBindings.Clear();
                    txtUsernameApi.DataBindings.Add(new Binding("Text", this.DittaFE, "UtenteDocEasyApi"));

                    txtPasswordApi.DataBindings.Clear();
                    txtPasswordApi.DataBindings.Add(new Binding("Text", this.DittaFE, "PasswordDocEasyApi"));

                    // The Passive_ block mirrors the PEC block for a second set of mailbox
                    // settings, each on its own DittaFE property, and also has no presence check
                    // box.
                    txtPassive_CodDest.DataBindings.Clear();
                    txtPassive_CodDest.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_CodDest"));

                    txtPassive_IndirizzoPecSdi.DataBindings.Clear();
                    txtPassive_IndirizzoPecSdi.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_IndirizzoPecSdi"));

                    txtPassive_IndirizzoPec.DataBindings.Clear();
                    txtPassive_IndirizzoPec.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_IndirizzoPec"));

                    txtPassive_UsernamePec.DataBindings.Clear();
                    txtPassive_UsernamePec.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_UsernamePec"));

                    txtPassive_PasswordPec.DataBindings.Clear();
                    txtPassive_PasswordPec.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_PasswordPec"));

                    txtPassive_Mailbox.DataBindings.Clear();
                    txtPassive_Mailbox.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_Mailbox"));

                    txtPassive_MailboxArchivio.DataBindings.Clear();
                    txtPassive_MailboxArchivio.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_MailboxArchivio"));

                    txtPassive_SmtpPec.DataBindings.Clear();
                    txtPassive_SmtpPec.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_SmtpPec"));

                    txtPassive_PortaPec.DataBindings.Clear();
                    txtPassive_PortaPec.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_PortaPec"));

                    // Like cmbProtConnessioneSmtp, this list has no DataSource set in this method
                    // before its SelectedValue is bound to Passive_ProtocolloSmtp.
                    cmbPassive_ProtocolloSmtp.DataBindings.Clear();
                    cmbPassive_ProtocolloSmtp.DataBindings.Add(new Binding("SelectedValue", this.DittaFE, "Passive_ProtocolloSmtp"));

                    txtPassive_ImapAddress.DataBindings.Clear();
                    txtPassive_ImapAddress.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_ImapAddress"));

                    txtPassive_ImapPort.DataBindings.Clear();
                    txtPassive_ImapPort.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_ImapPort"));

                    txtPassive_MaxDimFattInBytes.DataBindings.Clear();
                    txtPassive_MaxDimFattInBytes.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_MaxDimFattInBytes"));

                    txtPassive_NomeAllegatoCert.DataBindings.Clear();
                    txtPassive_NomeAllegatoCert.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_NomeAllegatoCert"));

                    txtPassive_PreavvisoIsNonConsegna.DataBindings.Clear();
                    txtPassive_PreavvisoIsNonConsegna.DataBindings.Add(new Binding("Text", this.DittaFE, "Passive_PreavvisoIsNonConsegna"));
                }
                #endregion
                
                // Runs after both regions, whether or not bModuloFE is set, and before the flag is
                // raised, so it also executes with bGestisciEditabilita false. It is skipped if
                // any binding above throws.
                VisualizzaDelegati();

                // Reached only when every binding and VisualizzaDelegati have completed without an
                // exception.
                this.bGestisciEditabilita = true;
            }

            catch (Exception ex)
            {
                // The exception is reported with Chiamante and the full ex.ToString() text, typed
                // as a framework error, and is not rethrown, so the caller carries on as if the
                // call had returned. Controls before the failing binding carry new bindings, and
                // the rest keep their previous ones.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.tipoFrameWork);
                // Set after GeneraErrore returns, so the flag is still false while the error is
                // being reported.
                this.bGestisciEditabilita = true;
            }
        }

        #endregion
    }
}
