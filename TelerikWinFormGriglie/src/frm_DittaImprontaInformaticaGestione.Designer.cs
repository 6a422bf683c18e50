using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Gestione di una ditta per l'impronta informatica: titolare, responsabile della conservazione, delegati e parametri
    /// della fattura elettronica. I campi sono disposti in riquadri, una riga per campo, nelle pagine di pgDitta.
    /// </summary>
    partial class frm_DittaImprontaInformaticaGestione
    {
        private readonly string NomeClasse = "frm_DittaImprontaInformaticaGestione";

        private System.ComponentModel.IContainer components = null;

        public ClsRecent rec = new ClsRecent();
        private ClsASImprontaInfAnagrafiDitte Ditta;
        private ClsFE_Parametri DittaFE;
        private ClsASImprontaInfDitteDelegati_Collection collDelegatiAssociati;
        private bool bModuloFE;
        private bool bGestisciEditabilita = true;
        private readonly List<KeyValuePair<string, string>> FormaGiuridica = new List<KeyValuePair<string, string>>
        {
            new KeyValuePair<string, string>("F", "Persona fisica"),
            new KeyValuePair<string, string>("G", "Persona giuridica")
        };
        private readonly List<KeyValuePair<string, string>> Sesso = new List<KeyValuePair<string, string>>
        {
            new KeyValuePair<string, string>("M", "Maschio"),
            new KeyValuePair<string, string>("F", "Femmina")
        };

        /// <summary>La ditta è stata salvata</summary>
        public event EventHandler currentDittaChanged;

        private RadMenu radMenu = new RadMenu();
        private RadMenuItem btnSalva = new RadMenuItem();
        private RadMenuItem btnSalvaEsci = new RadMenuItem();
        private RadMenuItem btnRipristina = new RadMenuItem();
        private RadMenuItem radMenuItem5 = new RadMenuItem();
        private RadMenuItem btnEsci = new RadMenuItem();
        private RadPanel pnlTestata = new RadPanel();
        private RadLabel lblCodice = new RadLabel();
        private RadTextBox txtCodice = new RadTextBox();
        private RadLabel lblDescrizione = new RadLabel();
        private RadTextBox txtDescrizione = new RadTextBox();
        private RadPageView pgDitta = new RadPageView();
        private RadGridView grdDelegati = new RadGridView();
        private RadPageViewPage radPageFE_Titolare = new RadPageViewPage();
        private RadGroupBox grpDitta1 = new RadGroupBox();
        private RadDropDownList ddlTitContab_TipoSoggetto = new RadDropDownList();
        private RadTextBox txtTitContab_CodFiscale = new RadTextBox();
        private RadTextBox txtTitContab_PartIva = new RadTextBox();
        private RadCheckBox chTitContab_FatturazioneElettronica = new RadCheckBox();
        private RadGroupBox radgbTitPersonaFisica = new RadGroupBox();
        private RadTextBox txtTitContab_Cognome = new RadTextBox();
        private RadTextBox txtTitContab_Nome = new RadTextBox();
        private RadDropDownList ddlTitContab_Sesso = new RadDropDownList();
        private RadDateTimePicker txtTitContab_DataNascita = new RadDateTimePicker();
        private RadTextBox txtTitContab_ComuneStatoNascita = new RadTextBox();
        private RadTextBox txtTitContab_Provincia = new RadTextBox();
        private RadGroupBox radgbTitPersonaGiuridica = new RadGroupBox();
        private RadTextBox txtTitContab_Denominazione = new RadTextBox();
        private RadGroupBox grpDitta2 = new RadGroupBox();
        private RadTextBox txtTitContab_DomFisc_ComuneStato = new RadTextBox();
        private RadTextBox txtTitContab_DomFisc_Provincia = new RadTextBox();
        private RadTextBox txtTitContab_DomFisc_FrazVia = new RadTextBox();
        private RadTextBox txtTitContab_DomFisc_NumCivico = new RadTextBox();
        private RadTextBox txtTitContab_DomFisc_Cap = new RadTextBox();
        private RadPageViewPage radPageViewPage2 = new RadPageViewPage();
        private RadGroupBox grpDitta3 = new RadGroupBox();
        private RadDropDownList ddlRespConserv_TipoSoggetto = new RadDropDownList();
        private RadTextBox txtRespConserv_CodFisc = new RadTextBox();
        private RadGroupBox radgbResConPersonaFisica = new RadGroupBox();
        private RadTextBox txtRespConserv_Cognome = new RadTextBox();
        private RadTextBox txtRespConserv_Nome = new RadTextBox();
        private RadDropDownList ddlRespConserv_Sesso = new RadDropDownList();
        private RadDateTimePicker txtRespConserv_DataNascita = new RadDateTimePicker();
        private RadTextBox txtRespConserv_ComuneStatoNascita = new RadTextBox();
        private RadTextBox txtRespConserv_Provincia = new RadTextBox();
        private RadGroupBox radgbResConPersonaGiuridica = new RadGroupBox();
        private RadTextBox txtRespConserv_Denominazione = new RadTextBox();
        private RadGroupBox grpDitta4 = new RadGroupBox();
        private RadTextBox txtRespConserv_DomFisc_ComuneStato = new RadTextBox();
        private RadTextBox txtRespConserv_DomFisc_Provincia = new RadTextBox();
        private RadTextBox txtRespConserv_DomFisc_FrazVia = new RadTextBox();
        private RadTextBox txtRespConserv_DomFisc_NumCivico = new RadTextBox();
        private RadTextBox txtRespConserv_DomFisc_Cap = new RadTextBox();
        private RadGroupBox grpDitta5 = new RadGroupBox();
        private RadPageViewPage radPageViewPage3 = new RadPageViewPage();
        private RadGroupBox rgbIntermediario = new RadGroupBox();
        private RadCheckBox radAnnoImpostaInfrannuale = new RadCheckBox();
        private RadTextBox txtIntermediarioTrasm_CodFisc = new RadTextBox();
        private RadTextBox txtIntermediarioTrasm_NumIscrCaf = new RadTextBox();
        private RadTextBox txtIntermediarioTrasm_ImpegnoTrasm = new RadTextBox();
        private RadDateTimePicker dtIntermediarioTrasm_DataImpegno = new RadDateTimePicker();
        private RadPageViewPage radPageViewPage4 = new RadPageViewPage();
        private RadGroupBox grpDitta6 = new RadGroupBox();
        private RadTextBox txtLuogoCons_ComuneStato = new RadTextBox();
        private RadTextBox txtLuogoCons_Provincia = new RadTextBox();
        private RadTextBox txtLuogoCons_FrazVia = new RadTextBox();
        private RadTextBox txtLuogoCons_NumCivico = new RadTextBox();
        private RadTextBox txtLuogoCons_Cap = new RadTextBox();
        private RadPageViewPage radPageViewPage5 = new RadPageViewPage();
        private RadGroupBox grpDitta7 = new RadGroupBox();
        private RadTextBox txtDatiTrasm_SoggettoObbTrasm = new RadTextBox();
        private RadPageViewPage radPageFE_Trasmittente = new RadPageViewPage();
        private RadGroupBox grpDitta8 = new RadGroupBox();
        private RadTextBox txtFE_Tramisttente_IdPaese = new RadTextBox();
        private RadTextBox txtFE_Tramisttente_IdCodice = new RadTextBox();
        private RadTextBox txtFE_Trasmittente_Email = new RadTextBox();
        private RadTextBox txtFE_Trasmittente_Telefono = new RadTextBox();
        private RadTextBox txtFE_ProgressivoInvio = new RadTextBox();
        private RadPageViewPage radPageFE_Cedente = new RadPageViewPage();
        private RadGroupBox grpDitta9 = new RadGroupBox();
        private RadTextBox txtFE_Cedente_IdPaese = new RadTextBox();
        private RadTextBox txtFE_Cedente_IdCodice = new RadTextBox();
        private RadTextBox txtFE_Cedente_CodiceFiscale = new RadTextBox();
        private RadRadioButton opDenominazione = new RadRadioButton();
        private RadRadioButton optNomeCognome = new RadRadioButton();
        private RadTextBox txtFE_Cedente_Denominazione = new RadTextBox();
        private RadTextBox txtFE_Cedente_Nome = new RadTextBox();
        private RadTextBox txtFE_Cedente_Cognome = new RadTextBox();
        private RadTextBox txtFE_Cedente_Titolo = new RadTextBox();
        private RadTextBox txtFE_Cedente_CodEori = new RadTextBox();
        private RadDropDownList ddlFE_Cedente_RegimeFiscale = new RadDropDownList();
        private RadGroupBox grpDitta10 = new RadGroupBox();
        private RadTextBox txtFE_Cedente_Indirizzo = new RadTextBox();
        private RadTextBox txtFE_Cedente_NumeroCivico = new RadTextBox();
        private RadTextBox txtFE_Cedente_Cap = new RadTextBox();
        private RadTextBox txtFE_Cedente_Comune = new RadTextBox();
        private RadTextBox txtFE_Cedente_Provincia = new RadTextBox();
        private RadTextBox txtFE_Cedente_Nazione = new RadTextBox();
        private RadPageViewPage radPageFE_CedenteDettaglio = new RadPageViewPage();
        private RadGroupBox grpDitta11 = new RadGroupBox();
        private RadTextBox txtFE_Cedente_AlboProfessionale = new RadTextBox();
        private RadTextBox txtFE_Cedente_ProvinciaAlbo = new RadTextBox();
        private RadTextBox txtFE_Cedente_NumeroIscrizioneAlbo = new RadTextBox();
        private RadDateTimePicker dtFE_Cedente_DataIscrizioneAlbo = new RadDateTimePicker();
        private RadTextBox txtFE_Cedente_RifAmministrazione = new RadTextBox();
        private RadGroupBox grpDitta12 = new RadGroupBox();
        private RadCheckBox chkFE_Cedente_Organiz_Presente = new RadCheckBox();
        private RadTextBox txtFE_Cedente_Organiz_Indirizzo = new RadTextBox();
        private RadTextBox txtFE_Cedente_Organiz_NumeroCivico = new RadTextBox();
        private RadTextBox txtFE_Cedente_Organiz_Cap = new RadTextBox();
        private RadTextBox txtFE_Cedente_Organiz_Comune = new RadTextBox();
        private RadTextBox txtFE_Cedente_Organiz_Provincia = new RadTextBox();
        private RadTextBox txtFE_Cedente_Organiz_Nazione = new RadTextBox();
        private RadGroupBox grpDitta13 = new RadGroupBox();
        private RadCheckBox chkFE_Cedente_Rea_Presente = new RadCheckBox();
        private RadTextBox txtFE_Cedente_Rea_Ufficio = new RadTextBox();
        private RadTextBox txtFE_Cedente_Rea_Numero = new RadTextBox();
        private RadTextBox txtFE_Cedente_Rea_Capitale = new RadTextBox();
        private RadDropDownList ddlFE_Cedente_Rea_SocioUnico = new RadDropDownList();
        private RadDropDownList ddlFE_Cedente_Rea_StatoLiquidazione = new RadDropDownList();
        private RadGroupBox grpDitta14 = new RadGroupBox();
        private RadCheckBox chkFE_Cedente_Contatti_Presente = new RadCheckBox();
        private RadTextBox txtFE_Cedente_Contatti_Telefono = new RadTextBox();
        private RadTextBox txtFE_Cedente_Contatti_Fax = new RadTextBox();
        private RadTextBox txtFE_Cedente_Contatti_Email = new RadTextBox();
        private RadPageViewPage radPageFE_Rappresent = new RadPageViewPage();
        private RadGroupBox grpDitta15 = new RadGroupBox();
        private RadCheckBox chkFE_Rappresent_Presente = new RadCheckBox();
        private RadTextBox txtFE_Rappresent_IdPaese = new RadTextBox();
        private RadTextBox txtFE_Rappresent_IdCodice = new RadTextBox();
        private RadTextBox txtFE_Rappresent_CodiceFiscale = new RadTextBox();
        private RadRadioButton optRappDenominazione = new RadRadioButton();
        private RadRadioButton optRapNomeCognome = new RadRadioButton();
        private RadTextBox txtFE_Rappresent_Denominazione = new RadTextBox();
        private RadTextBox txtFE_Rappresent_Nome = new RadTextBox();
        private RadTextBox txtFE_Rappresent_Cognome = new RadTextBox();
        private RadTextBox txtFE_Rappresent_Titolo = new RadTextBox();
        private RadTextBox txtFE_Rappresent_CodEori = new RadTextBox();
        private RadPageViewPage radPageFE_Terzo = new RadPageViewPage();
        private RadGroupBox grpDitta16 = new RadGroupBox();
        private RadCheckBox chkFE_Terzo_Presente = new RadCheckBox();
        private RadRadioButton optTerzoPartitaIva = new RadRadioButton();
        private RadRadioButton optTerzoCodFisc = new RadRadioButton();
        private RadTextBox txtFE_Terzo_IdPaese = new RadTextBox();
        private RadTextBox txtFE_Terzo_IdCodice = new RadTextBox();
        private RadTextBox txtFE_Terzo_CodiceFiscale = new RadTextBox();
        private RadRadioButton optTerzoDenominazione = new RadRadioButton();
        private RadRadioButton optTerzoNomeCognome = new RadRadioButton();
        private RadTextBox txtFE_Terzo_Denominazione = new RadTextBox();
        private RadTextBox txtFE_Terzo_Nome = new RadTextBox();
        private RadTextBox txtFE_Terzo_Cognome = new RadTextBox();
        private RadTextBox txtFE_Terzo_Titolo = new RadTextBox();
        private RadTextBox txtFE_Terzo_CodEori = new RadTextBox();
        private RadPageViewPage radPageFE_Pec = new RadPageViewPage();
        private RadGroupBox grpDitta17 = new RadGroupBox();
        private RadTextBox txtFE_PEC_indirizzoMittente = new RadTextBox();
        private RadTextBox txtFE_PEC_indirizzoPecSdi = new RadTextBox();
        private RadTextBox txtFE_PEC_userNamePec = new RadTextBox();
        private RadTextBox txtFE_PEC_passwordPec = new RadTextBox();
        private RadTextBox txtFE_PEC_smtpServer = new RadTextBox();
        private RadTextBox txtFE_PEC_portaPec = new RadTextBox();
        private RadDropDownList cmbProtConnessioneSmtp = new RadDropDownList();
        private RadTextBox txtFE_PEC_imapAddress = new RadTextBox();
        private RadTextBox txtFE_PEC_imapPort = new RadTextBox();
        private RadTextBox txtFE_PEC_mailbox = new RadTextBox();
        private RadTextBox txtFE_PEC_mailboxArchivio = new RadTextBox();
        private RadTextBox txtFE_PEC_maxDimInBytes = new RadTextBox();
        private RadTextBox txtFE_PEC_nomeXMLAllegatoCertificazione = new RadTextBox();
        private RadGroupBox grpDitta18 = new RadGroupBox();
        private RadTextBox txtPassive_CodDest = new RadTextBox();
        private RadTextBox txtPassive_IndirizzoPecSdi = new RadTextBox();
        private RadTextBox txtPassive_IndirizzoPec = new RadTextBox();
        private RadTextBox txtPassive_UsernamePec = new RadTextBox();
        private RadTextBox txtPassive_PasswordPec = new RadTextBox();
        private RadTextBox txtPassive_Mailbox = new RadTextBox();
        private RadTextBox txtPassive_MailboxArchivio = new RadTextBox();
        private RadTextBox txtPassive_SmtpPec = new RadTextBox();
        private RadTextBox txtPassive_PortaPec = new RadTextBox();
        private RadDropDownList cmbPassive_ProtocolloSmtp = new RadDropDownList();
        private RadTextBox txtPassive_ImapAddress = new RadTextBox();
        private RadTextBox txtPassive_ImapPort = new RadTextBox();
        private RadTextBox txtPassive_MaxDimFattInBytes = new RadTextBox();
        private RadTextBox txtPassive_NomeAllegatoCert = new RadTextBox();
        private RadTextBox txtPassive_PreavvisoIsNonConsegna = new RadTextBox();
        private RadGroupBox grpDitta19 = new RadGroupBox();
        private RadTextBox txtUserDocEasy = new RadTextBox();
        private RadTextBox txtPasswordDocEasy = new RadTextBox();
        private RadTextBox txtDominioDocEasy = new RadTextBox();
        private RadTextBox txtUsernameApi = new RadTextBox();
        private RadTextBox txtPasswordApi = new RadTextBox();
        /// <summary>
        /// Apre la ditta con il codice dato; con null una ditta nuova
        /// </summary>
        public frm_DittaImprontaInformaticaGestione(string codice)
        {
            InitializeComponent();
            bModuloFE = new ClsSecurity(this).IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FATTEL);
            if (codice == null)
            {
                Ditta = new ClsASImprontaInfAnagrafiDitte(this);
                collDelegatiAssociati = new ClsASImprontaInfDitteDelegati_Collection();
            }
            else
            {
                Ditta = ClsASImprontaInfAnagrafiDitte.GetByPk(codice);
                Ditta.IsNew = false;
                DittaFE = ClsFE_Parametri.GetByPk(codice);
                collDelegatiAssociati = ClsASImprontaInfDitteDelegati.GetByCodiceDittaAS(codice);
                txtCodice.Enabled = false;
            }
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.btnSalva.Text = "Salva";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnRipristina.Text = "Ripristina";
            this.radMenuItem5.Text = "Elimina delegato";
            this.btnEsci.Text = "Esci";
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] { this.btnSalva, this.btnSalvaEsci, this.btnRipristina, this.radMenuItem5, this.btnEsci });
            this.radMenu.Name = "radMenu";
            // 
            // pnlTestata: codice e descrizione
            // 
            this.lblCodice.Location = new Point(10, 12);
            this.lblCodice.Text = "Codice";
            this.txtCodice.Location = new Point(90, 10);
            this.txtCodice.Size = new Size(120, 20);
            this.lblDescrizione.Location = new Point(230, 12);
            this.lblDescrizione.Text = "Descrizione";
            this.txtDescrizione.Location = new Point(310, 10);
            this.txtDescrizione.Size = new Size(360, 20);
            this.pnlTestata.Controls.AddRange(new Control[] { this.lblCodice, this.txtCodice, this.lblDescrizione, this.txtDescrizione });
            this.pnlTestata.Dock = DockStyle.Top;
            this.pnlTestata.Height = 40;
            // 
            // grdDelegati
            // 
            GridViewComboBoxColumn colDelegato = new GridViewComboBoxColumn();
            colDelegato.Name = "Delegato";
            colDelegato.HeaderText = "Delegato";
            this.grdDelegati.MasterTemplate.Columns.Add(colDelegato);
            this.grdDelegati.Name = "grdDelegati";
            this.grdDelegati.Size = new Size(420, 160);
            // 
            // pagine
            // 
            this.chTitContab_FatturazioneElettronica.Text = "Fatturazione elettronica";
            Pagina(this.radPageFE_Titolare, "Titolare contabilità",
                Riquadro(this.grpDitta1, "Titolare",
                "Tipo soggetto", this.ddlTitContab_TipoSoggetto,
                "Codice fiscale", this.txtTitContab_CodFiscale,
                "Partita IVA", this.txtTitContab_PartIva,
                null, this.chTitContab_FatturazioneElettronica),
                Riquadro(this.radgbTitPersonaFisica, "Persona fisica",
                "Cognome", this.txtTitContab_Cognome,
                "Nome", this.txtTitContab_Nome,
                "Sesso", this.ddlTitContab_Sesso,
                "Data di nascita", this.txtTitContab_DataNascita,
                "Comune o stato di nascita", this.txtTitContab_ComuneStatoNascita,
                "Provincia", this.txtTitContab_Provincia),
                Riquadro(this.radgbTitPersonaGiuridica, "Persona giuridica",
                "Denominazione", this.txtTitContab_Denominazione),
                Riquadro(this.grpDitta2, "Domicilio fiscale",
                "Comune o stato", this.txtTitContab_DomFisc_ComuneStato,
                "Provincia", this.txtTitContab_DomFisc_Provincia,
                "Frazione, via", this.txtTitContab_DomFisc_FrazVia,
                "Numero civico", this.txtTitContab_DomFisc_NumCivico,
                "CAP", this.txtTitContab_DomFisc_Cap));
            Pagina(this.radPageViewPage2, "Responsabile conservazione",
                Riquadro(this.grpDitta3, "Responsabile",
                "Tipo soggetto", this.ddlRespConserv_TipoSoggetto,
                "Codice fiscale", this.txtRespConserv_CodFisc),
                Riquadro(this.radgbResConPersonaFisica, "Persona fisica",
                "Cognome", this.txtRespConserv_Cognome,
                "Nome", this.txtRespConserv_Nome,
                "Sesso", this.ddlRespConserv_Sesso,
                "Data di nascita", this.txtRespConserv_DataNascita,
                "Comune o stato di nascita", this.txtRespConserv_ComuneStatoNascita,
                "Provincia", this.txtRespConserv_Provincia),
                Riquadro(this.radgbResConPersonaGiuridica, "Persona giuridica",
                "Denominazione", this.txtRespConserv_Denominazione),
                Riquadro(this.grpDitta4, "Domicilio fiscale",
                "Comune o stato", this.txtRespConserv_DomFisc_ComuneStato,
                "Provincia", this.txtRespConserv_DomFisc_Provincia,
                "Frazione, via", this.txtRespConserv_DomFisc_FrazVia,
                "Numero civico", this.txtRespConserv_DomFisc_NumCivico,
                "CAP", this.txtRespConserv_DomFisc_Cap),
                Riquadro(this.grpDitta5, "Delegati",
                null, this.grdDelegati));
            this.radAnnoImpostaInfrannuale.Text = "Intermediario usato";
            Pagina(this.radPageViewPage3, "Intermediario",
                Riquadro(this.rgbIntermediario, "Intermediario della trasmissione",
                null, this.radAnnoImpostaInfrannuale,
                "Codice fiscale", this.txtIntermediarioTrasm_CodFisc,
                "Numero iscrizione CAF", this.txtIntermediarioTrasm_NumIscrCaf,
                "Impegno alla trasmissione", this.txtIntermediarioTrasm_ImpegnoTrasm,
                "Data impegno", this.dtIntermediarioTrasm_DataImpegno));
            Pagina(this.radPageViewPage4, "Luogo di conservazione",
                Riquadro(this.grpDitta6, "Luogo di conservazione",
                "Comune o stato", this.txtLuogoCons_ComuneStato,
                "Provincia", this.txtLuogoCons_Provincia,
                "Frazione, via", this.txtLuogoCons_FrazVia,
                "Numero civico", this.txtLuogoCons_NumCivico,
                "CAP", this.txtLuogoCons_Cap));
            Pagina(this.radPageViewPage5, "Dati trasmissione",
                Riquadro(this.grpDitta7, "Dati trasmissione",
                "Soggetto obbligato alla trasmissione", this.txtDatiTrasm_SoggettoObbTrasm));
            Pagina(this.radPageFE_Trasmittente, "FE - Trasmittente",
                Riquadro(this.grpDitta8, "Trasmittente",
                "Id paese", this.txtFE_Tramisttente_IdPaese,
                "Id codice", this.txtFE_Tramisttente_IdCodice,
                "Email", this.txtFE_Trasmittente_Email,
                "Telefono", this.txtFE_Trasmittente_Telefono,
                "Progressivo invio", this.txtFE_ProgressivoInvio));
            this.opDenominazione.Text = "Denominazione";
            this.optNomeCognome.Text = "Nome e cognome";
            Pagina(this.radPageFE_Cedente, "FE - Cedente prestatore",
                Riquadro(this.grpDitta9, "Dati anagrafici",
                "Id paese", this.txtFE_Cedente_IdPaese,
                "Id codice", this.txtFE_Cedente_IdCodice,
                "Codice fiscale", this.txtFE_Cedente_CodiceFiscale,
                null, Coppia(this.opDenominazione, this.optNomeCognome),
                "Denominazione", this.txtFE_Cedente_Denominazione,
                "Nome", this.txtFE_Cedente_Nome,
                "Cognome", this.txtFE_Cedente_Cognome,
                "Titolo", this.txtFE_Cedente_Titolo,
                "Codice EORI", this.txtFE_Cedente_CodEori,
                "Regime fiscale", this.ddlFE_Cedente_RegimeFiscale),
                Riquadro(this.grpDitta10, "Sede",
                "Indirizzo", this.txtFE_Cedente_Indirizzo,
                "Numero civico", this.txtFE_Cedente_NumeroCivico,
                "CAP", this.txtFE_Cedente_Cap,
                "Comune", this.txtFE_Cedente_Comune,
                "Provincia", this.txtFE_Cedente_Provincia,
                "Nazione", this.txtFE_Cedente_Nazione));
            this.chkFE_Cedente_Organiz_Presente.Text = "Presente";
            this.chkFE_Cedente_Rea_Presente.Text = "Presente";
            this.chkFE_Cedente_Contatti_Presente.Text = "Presente";
            Pagina(this.radPageFE_CedenteDettaglio, "FE - Cedente dettaglio",
                Riquadro(this.grpDitta11, "Albo professionale",
                "Albo professionale", this.txtFE_Cedente_AlboProfessionale,
                "Provincia albo", this.txtFE_Cedente_ProvinciaAlbo,
                "Numero iscrizione albo", this.txtFE_Cedente_NumeroIscrizioneAlbo,
                "Data iscrizione albo", this.dtFE_Cedente_DataIscrizioneAlbo,
                "Riferimento amministrazione", this.txtFE_Cedente_RifAmministrazione),
                Riquadro(this.grpDitta12, "Stabile organizzazione",
                null, this.chkFE_Cedente_Organiz_Presente,
                "Indirizzo", this.txtFE_Cedente_Organiz_Indirizzo,
                "Numero civico", this.txtFE_Cedente_Organiz_NumeroCivico,
                "CAP", this.txtFE_Cedente_Organiz_Cap,
                "Comune", this.txtFE_Cedente_Organiz_Comune,
                "Provincia", this.txtFE_Cedente_Organiz_Provincia,
                "Nazione", this.txtFE_Cedente_Organiz_Nazione),
                Riquadro(this.grpDitta13, "Iscrizione REA",
                null, this.chkFE_Cedente_Rea_Presente,
                "Ufficio", this.txtFE_Cedente_Rea_Ufficio,
                "Numero REA", this.txtFE_Cedente_Rea_Numero,
                "Capitale sociale", this.txtFE_Cedente_Rea_Capitale,
                "Socio unico", this.ddlFE_Cedente_Rea_SocioUnico,
                "Stato liquidazione", this.ddlFE_Cedente_Rea_StatoLiquidazione),
                Riquadro(this.grpDitta14, "Contatti",
                null, this.chkFE_Cedente_Contatti_Presente,
                "Telefono", this.txtFE_Cedente_Contatti_Telefono,
                "Fax", this.txtFE_Cedente_Contatti_Fax,
                "Email", this.txtFE_Cedente_Contatti_Email));
            this.chkFE_Rappresent_Presente.Text = "Presente";
            this.optRappDenominazione.Text = "Denominazione";
            this.optRapNomeCognome.Text = "Nome e cognome";
            Pagina(this.radPageFE_Rappresent, "FE - Rappresentante fiscale",
                Riquadro(this.grpDitta15, "Rappresentante fiscale",
                null, this.chkFE_Rappresent_Presente,
                "Id paese", this.txtFE_Rappresent_IdPaese,
                "Id codice", this.txtFE_Rappresent_IdCodice,
                "Codice fiscale", this.txtFE_Rappresent_CodiceFiscale,
                null, Coppia(this.optRappDenominazione, this.optRapNomeCognome),
                "Denominazione", this.txtFE_Rappresent_Denominazione,
                "Nome", this.txtFE_Rappresent_Nome,
                "Cognome", this.txtFE_Rappresent_Cognome,
                "Titolo", this.txtFE_Rappresent_Titolo,
                "Codice EORI", this.txtFE_Rappresent_CodEori));
            this.chkFE_Terzo_Presente.Text = "Presente";
            this.optTerzoPartitaIva.Text = "Partita IVA";
            this.optTerzoCodFisc.Text = "Codice fiscale";
            this.optTerzoDenominazione.Text = "Denominazione";
            this.optTerzoNomeCognome.Text = "Nome e cognome";
            Pagina(this.radPageFE_Terzo, "FE - Terzo intermediario",
                Riquadro(this.grpDitta16, "Terzo intermediario o soggetto emittente",
                null, this.chkFE_Terzo_Presente,
                null, Coppia(this.optTerzoPartitaIva, this.optTerzoCodFisc),
                "Id paese", this.txtFE_Terzo_IdPaese,
                "Id codice", this.txtFE_Terzo_IdCodice,
                "Codice fiscale", this.txtFE_Terzo_CodiceFiscale,
                null, Coppia(this.optTerzoDenominazione, this.optTerzoNomeCognome),
                "Denominazione", this.txtFE_Terzo_Denominazione,
                "Nome", this.txtFE_Terzo_Nome,
                "Cognome", this.txtFE_Terzo_Cognome,
                "Titolo", this.txtFE_Terzo_Titolo,
                "Codice EORI", this.txtFE_Terzo_CodEori));
            Pagina(this.radPageFE_Pec, "FE - PEC e DocEasy",
                Riquadro(this.grpDitta17, "PEC fatture attive",
                "Indirizzo mittente", this.txtFE_PEC_indirizzoMittente,
                "Indirizzo PEC SdI", this.txtFE_PEC_indirizzoPecSdi,
                "Utente PEC", this.txtFE_PEC_userNamePec,
                "Password PEC", this.txtFE_PEC_passwordPec,
                "Server SMTP", this.txtFE_PEC_smtpServer,
                "Porta SMTP", this.txtFE_PEC_portaPec,
                "Protocollo SMTP", this.cmbProtConnessioneSmtp,
                "Server IMAP", this.txtFE_PEC_imapAddress,
                "Porta IMAP", this.txtFE_PEC_imapPort,
                "Casella", this.txtFE_PEC_mailbox,
                "Casella archivio", this.txtFE_PEC_mailboxArchivio,
                "Dimensione massima (byte)", this.txtFE_PEC_maxDimInBytes,
                "Allegato certificazione", this.txtFE_PEC_nomeXMLAllegatoCertificazione),
                Riquadro(this.grpDitta18, "PEC fatture passive",
                "Codice destinatario", this.txtPassive_CodDest,
                "Indirizzo PEC SdI", this.txtPassive_IndirizzoPecSdi,
                "Indirizzo PEC", this.txtPassive_IndirizzoPec,
                "Utente PEC", this.txtPassive_UsernamePec,
                "Password PEC", this.txtPassive_PasswordPec,
                "Casella", this.txtPassive_Mailbox,
                "Casella archivio", this.txtPassive_MailboxArchivio,
                "Server SMTP", this.txtPassive_SmtpPec,
                "Porta SMTP", this.txtPassive_PortaPec,
                "Protocollo SMTP", this.cmbPassive_ProtocolloSmtp,
                "Server IMAP", this.txtPassive_ImapAddress,
                "Porta IMAP", this.txtPassive_ImapPort,
                "Dimensione massima (byte)", this.txtPassive_MaxDimFattInBytes,
                "Allegato certificazione", this.txtPassive_NomeAllegatoCert,
                "Preavviso non consegna", this.txtPassive_PreavvisoIsNonConsegna),
                Riquadro(this.grpDitta19, "DocEasy",
                "Utente", this.txtUserDocEasy,
                "Password", this.txtPasswordDocEasy,
                "Dominio", this.txtDominioDocEasy,
                "Utente API", this.txtUsernameApi,
                "Password API", this.txtPasswordApi));
            this.pgDitta.TabPages.AddRange(new TabPage[] { this.radPageFE_Titolare, this.radPageViewPage2, this.radPageViewPage3, this.radPageViewPage4, this.radPageViewPage5,
                this.radPageFE_Trasmittente, this.radPageFE_Cedente, this.radPageFE_CedenteDettaglio, this.radPageFE_Rappresent, this.radPageFE_Terzo, this.radPageFE_Pec });
            this.pgDitta.Dock = DockStyle.Fill;
            this.pgDitta.Name = "pgDitta";
            // 
            // eventi
            // 
            this.btnSalva.Click += new EventHandler(this.btnSalva_Click);
            this.btnSalvaEsci.Click += new EventHandler(this.btnSalvaEsci_Click);
            this.btnRipristina.Click += new EventHandler(this.btnRipristina_Click);
            this.radMenuItem5.Click += new EventHandler(this.radMenuItem5_Click);
            this.btnEsci.Click += new EventHandler(this.btnEsci_Click);
            this.txtCodice.TextChanged += new EventHandler(this.txtCodice_TextChanged);
            this.txtDescrizione.TextChanged += new EventHandler(this.txtDescrizione_TextChanged);
            this.pgDitta.SelectedPageChanged += new EventHandler(this.pgDitta_SelectedPageChanged);
            this.ddlTitContab_TipoSoggetto.SelectedValueChanged += new EventHandler(this.ddlTitContab_TipoSoggetto_SelectedValueChanged);
            this.ddlRespConserv_TipoSoggetto.SelectedValueChanged += new EventHandler(this.ddlRespConserv_TipoSoggetto_SelectedValueChanged);
            this.txtTitContab_DataNascita.ValueChanged += new EventHandler(this.txtTitContab_DataNascita_ValueChanged);
            this.txtRespConserv_DataNascita.ValueChanged += new EventHandler(this.txtRespConserv_DataNascita_ValueChanged);
            this.txtTitContab_DomFisc_Provincia.TextChanged += new EventHandler(this.txtTitContab_DomFisc_Provincia_TextChanged);
            this.radAnnoImpostaInfrannuale.ToggleStateChanged += new StateChangedEventHandler(this.chbIntermediarioTrasm_Usato_ToggleStateChanged);
            this.dtIntermediarioTrasm_DataImpegno.ValueChanged += new EventHandler(this.dtIntermediarioTrasm_DataImpegno_ValueChanged);
            this.grdDelegati.CellValidating += new CellValidatingEventHandler(this.grdDelegati_CellValidating);
            this.opDenominazione.CheckedChanged += new EventHandler(this.opDenominazione_CheckedChanged);
            this.optNomeCognome.CheckedChanged += new EventHandler(this.optNomeCognome_CheckedChanged);
            this.txtFE_Cedente_Nazione.TextChanged += new EventHandler(this.txtFE_Cedente_Nazione_TextChanged);
            this.dtFE_Cedente_DataIscrizioneAlbo.ValueChanged += new EventHandler(this.dtFE_Cedente_DataIscrizioneAlbo_ValueChanged);
            this.chkFE_Cedente_Organiz_Presente.ToggleStateChanged += new StateChangedEventHandler(this.chkFE_Cedente_Presente_ToggleStateChanged);
            this.txtFE_Cedente_Organiz_Cap.TextChanged += new EventHandler(this.txtFE_Cedente_Organiz_Cap_TextChanged);
            this.chkFE_Cedente_Rea_Presente.ToggleStateChanged += new StateChangedEventHandler(this.chkFE_Cedente_Rea_Presente_ToggleStateChanged);
            this.txtFE_Cedente_Rea_Capitale.TextChanged += new EventHandler(this.txtFE_Cedente_Rea_Capitale_TextChanged);
            this.txtFE_Cedente_Rea_Capitale.KeyPress += new KeyPressEventHandler(this.txtFE_Cedente_Rea_Capitale_KeyPress);
            this.chkFE_Cedente_Contatti_Presente.ToggleStateChanged += new StateChangedEventHandler(this.chkFE_Cedente_Contatti_Presente_ToggleStateChanged);
            this.chkFE_Rappresent_Presente.ToggleStateChanged += new StateChangedEventHandler(this.chkFE_Rappresent_Presente_ToggleStateChanged);
            this.optRappDenominazione.CheckedChanged += new EventHandler(this.optRappDenominazione_CheckedChanged);
            this.optRapNomeCognome.CheckedChanged += new EventHandler(this.optRapNomeCognome_CheckedChanged);
            this.chkFE_Terzo_Presente.ToggleStateChanged += new StateChangedEventHandler(this.chkFE_Terzo_Presente_ToggleStateChanged);
            this.optTerzoPartitaIva.CheckedChanged += new EventHandler(this.optTerzoId_CheckedChanged);
            this.optTerzoCodFisc.CheckedChanged += new EventHandler(this.optTerzoCodFisc_CheckedChanged);
            this.optTerzoDenominazione.CheckedChanged += new EventHandler(this.optTerzoDenominazione_CheckedChanged);
            this.cmbProtConnessioneSmtp.SelectedValueChanged += new EventHandler(this.cmbProtConnessioneSmtp_SelectedValueChanged);
            this.txtFE_PEC_maxDimInBytes.TextChanged += new EventHandler(this.txtFE_PEC_maxDimInBytes_TextChanged);
            this.txtFE_PEC_maxDimInBytes.KeyPress += new KeyPressEventHandler(this.txtFE_PEC_maxDimInBytes_KeyPress);
            this.cmbPassive_ProtocolloSmtp.SelectedValueChanged += new EventHandler(this.cmbPassive_ProtocolloSmtp_SelectedValueChanged);
            this.txtPassive_MaxDimFattInBytes.TextChanged += new EventHandler(this.txtPassive_MaxDimFattInBytes_TextChanged);
            // 
            // frm_DittaImprontaInformaticaGestione
            // 
            this.ClientSize = new Size(960, 640);
            this.Controls.Add(this.pgDitta);
            this.Controls.Add(this.pnlTestata);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_DittaImprontaInformaticaGestione";
            this.Text = "Ditta impronta informatica";
            this.Load += new EventHandler(this.frm_DittaImprontaInformaticaGestione_Load);
            this.FormClosed += new FormClosedEventHandler(this.frm_DittaImprontaInformaticaGestione_FormClosed);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        /// <summary>Una pagina con i suoi riquadri, uno accanto all'altro</summary>
        private static void Pagina(RadPageViewPage pagina, string testo, params Control[] riquadri)
        {
            FlowLayoutPanel pannello = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true };
            pannello.Controls.AddRange(riquadri);
            pagina.Text = testo;
            pagina.Controls.Add(pannello);
        }

        /// <summary>Un riquadro con un campo per riga: etichetta (o null) e campo</summary>
        private static RadGroupBox Riquadro(RadGroupBox riquadro, string testo, params object[] campi)
        {
            int y = 22;
            for (int i = 0; i < campi.Length; i += 2)
            {
                Control campo = (Control)campi[i + 1];
                if (campi[i] != null)
                    riquadro.Controls.Add(new RadLabel { Text = (string)campi[i], Location = new Point(10, y + 3), AutoSize = true });
                campo.Location = new Point(campi[i] == null ? 10 : 200, y);
                if (campo is RadTextBox || campo is RadDropDownList || campo is RadDateTimePicker)
                    campo.Width = 220;
                if (campo is RadDropDownList)
                    ((RadDropDownList)campo).DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
                riquadro.Controls.Add(campo);
                y += campo.Height + 6;
            }
            riquadro.Text = testo;
            riquadro.Size = new Size(440, y + 8);
            return riquadro;
        }

        /// <summary>Due scelte alternative affiancate</summary>
        private static Panel Coppia(RadRadioButton primo, RadRadioButton secondo)
        {
            Panel coppia = new Panel { Size = new Size(420, 24) };
            primo.Location = new Point(0, 2);
            primo.AutoSize = true;
            secondo.Location = new Point(200, 2);
            secondo.AutoSize = true;
            coppia.Controls.Add(primo);
            coppia.Controls.Add(secondo);
            return coppia;
        }
    }
}
