/*
 * Form that lets the user change the protocol number of one document. On load, SetProtocollo reads
 * the protocol type, series and number from the document's body fields and the year from its
 * creation date, checks them against the document's category and fills the private fields; a false
 * result closes the form at once. Load then asks ClsProtocollo for the last number of that type,
 * series, company and year and keeps the next one as the highest number allowed. Saving parses the
 * typed number, rejects anything above that limit and hands the values to the document's
 * AggiornaProtocollo.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using Microsoft.Win32;
using enumTipoErrore = Utility.ClsStrutture.enumTipoErrore;

namespace TelerikWinFormGriglie
{
	/// <summary>
	/// CLASSE PER LA MODIFICA DEL PROTOCOLLO DI UN DOCUMENTO
	/// </summary>
	public partial class frmCambioProtocollo : TelerikBase
	{
		#region variabili private
		// NOME DELLA CLASSE
		private const string NomeClasse = "frmCambioProtocollo";

		// VARIABILI GLOBALI ALLA CLASSE
		private ClsDocumento docCorrente;
	    /// <summary>
	    /// Year of the document's DataCreazione field, set by SetProtocollo, passed as a string to
	    /// the protocol lookup and as an int to AggiornaProtocollo.
	    /// </summary>
	    private int iAnnoProtocollo;
        private string sTipoProtocolloDocumento = "";
        private string sSerieProtocolloDocumento = "";
        private string sNumeroProtocolloDocumento = "";
        /// <summary>
        /// Upper bound for the new number: the last registered number plus one, or 1 when no
        /// protocol or no number is found.
        /// </summary>
        private int iMaxProtocolloInseribile = 1;
		#endregion

		#region COSTRUTTORE

		/// <summary>
		/// COSTRUTTORE CHE PRENDE IN INGRESSO IL DOCUMENTO DA MODIFICARE
		/// </summary>
        /// <param name="_docCorrente">Contiene il documento sul quale viene richiesto di modificare la protocollazione</param>
		public frmCambioProtocollo(ClsDocumento _docCorrente)
		{
			NomeMetodo = NomeClasse;
			string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

			try
			{
				InitializeComponent();

				// Nothing reads the document until Load; a null document makes SetProtocollo throw
				// inside its try, return false and close the form.
				docCorrente = _docCorrente;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), enumTipoErrore.ERROREALLARME);
			}
		}
		#endregion

		#region FUNZIONI
		/// <summary>
		/// EVENTO GENERATO AL LOAD
		/// </summary>
		private void frmCambioProtocollo_Load(object sender, EventArgs e)
		{
			NomeMetodo = "frmProtocollo_Load";
			string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

			try
			{			    
                // Returning on false closes the form before any text box is filled or the protocol
                // limit is read.
                if (!SetProtocollo())
			    {
			        Close();
			    }
                else
			    {
                    //CARICO I VALORI RECUPERATI
			        txtTipo.Text = sTipoProtocolloDocumento;
			        txtSerie.Text = sSerieProtocolloDocumento;
                    txtNumero.Text = sNumeroProtocolloDocumento;
                    txtAnno.Text = iAnnoProtocollo.ToString();

			        //VADO A PRENDERE IL MASSIMO PROTOCOLLO INSERIBILE IN QUELLA DITTA E SERIE E ANNO
			        var protAx = ClsProtocollo.GetByTipoSerie(sTipoProtocolloDocumento, sSerieProtocolloDocumento,
			                                                   ClsFramework.CodiceDitta, iAnnoProtocollo.ToString());
                    // Example: if the last registered number for that type, series, company and
                    // year is 57, the limit becomes 58; with no record the default of 1 stays.
                    if (protAx != null)
			        {
			            if (protAx.NumeroProtocollo != null)
			                iMaxProtocolloInseribile = protAx.NumeroProtocollo.Value + 1;
			        }

			        lblMaxProtocollo.Text = iMaxProtocolloInseribile.ToString();
			    }			    
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), enumTipoErrore.ERROREGRAVE);
			}
		}

		/// <summary>
		/// EVENTO AL CLICK DI ESCI
		/// </summary>
		private void tlbEsci_Click(object sender, EventArgs e)
		{
			Close();
		}

        private bool SetProtocollo()
        {
            string sNomeMetodo = "SetProtocollo";
            string sChiamante = GetChiamante(NomeClasse, sNomeMetodo);
            try
            {
                const string sCampoTipoProt = "Tipo Protocollo";
                const string sCampoSerieProt = "Serie Protocollo";
                const string sCampoNumeroProt = "Numero Protocollo";
                const string sDataCreazione = "DataCreazione";

                string sTipoProt = "";
                string sSerie = "";
                //VADO A CERCARE LA CATEGORIA
		        ClsCategoria clsCategoria = new ClsCategoria(this);
		        // The cast requires IdCategoria to hold a value; the category header loaded here
		        // supplies the expected type and series and the AmmettiCambioProtocollo flag.
		        var iIdCateg = (int) docCorrente.IdCategoria;
		        clsCategoria.ValorizzaClasseCategoriaByCodice(iIdCateg);

                //RECUPERO IL TIPO E SERIE PROTOCOLLO
                if (clsCategoria.TestataCAT.TipoProtocollo != null && clsCategoria.TestataCAT.TipoProtocollo != string.Empty)
                {
                    // The category's type and series are taken only when its type is set;
                    // otherwise both stay empty.
                    sTipoProt = clsCategoria.TestataCAT.TipoProtocollo;
                    sSerie = clsCategoria.TestataCAT.SerieProtocollo;
                }

                //PRENDO I VALORI DAL CORPO
                sTipoProtocolloDocumento = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(sCampoTipoProt)).Valore;
                sSerieProtocolloDocumento = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(sCampoSerieProt)).Valore;
                sNumeroProtocolloDocumento = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(sCampoNumeroProt)).Valore;

                //PRENDO L'ANNO DAL CAMPO DATA CREAZIONE
                var sDataCreazStr = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(sDataCreazione)).Valore;

                DateTime dtCreazione;
                // TryParse reads the text in the current culture's date format, and only the year
                // of the result is kept.
                if (DateTime.TryParse(sDataCreazStr, out dtCreazione))
                    iAnnoProtocollo = dtCreazione.Year;
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, sChiamante, clsErrori.enumTipoErrore.ERRORE_CONVERSIONE_DATA, enumTipoErrore.ERROREALLARME, new[] { sDataCreazStr });
                    return false;
                }

                // A document that already has a type may keep a type or series different from its
                // category's only when the category sets AmmettiCambioProtocollo; an empty
                // document type skips this check.
                if (sTipoProtocolloDocumento.Trim() != string.Empty && !clsCategoria.TestataCAT.AmmettiCambioProtocollo)
                {
                    //VADO A VEDERE SE IL TIPO PROTOCOLLO E LA SERIE SONO QUELLI PASSATI
                    if (sTipoProtocolloDocumento != sTipoProt || sSerieProtocolloDocumento != sSerie)
                    {
                        //MESSAGGIO DI ERRORE
                        ClsGestioneMessaggi.GeneraErrore(this, sChiamante, clsErrori.enumTipoErrore.ERR_CAMBIO_PROTOCOLLO, enumTipoErrore.ERROREALLARME,
                                                          new[] { clsCategoria.TestataCAT.Descrizione, sTipoProt, sSerie, sTipoProtocolloDocumento, sSerieProtocolloDocumento });
                        return false;
                    }
                }

                //SE IL PROTOCOLLO VIENE MODIFICATO AL VOLO LO SOSTITUISCO 
                if (sTipoProtocolloDocumento.Trim() == "")
                {
                    sTipoProtocolloDocumento = sTipoProt;
                    sSerieProtocolloDocumento = sSerie;
                }
                else
                {
                    sTipoProt = sTipoProtocolloDocumento;
                    sSerie = sSerieProtocolloDocumento;
                }
                
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), enumTipoErrore.ERROREALLARME);
                return false;
            }
        }
		#endregion

        /// <summary>
        /// EVENTO AL CLICK DEL PULSANTE SALVA
        /// </summary>
        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "tlbSalvaEdEsci_Click";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string txt = txtNumero.Text;
                int iNumeroProtocolloNuovo = 0;

                // Example: with a limit of 58, typing 58 passes and 59 is refused; text that is
                // not an integer is refused as well. Only the upper bound is checked here.
                if (int.TryParse(txt, out iNumeroProtocolloNuovo))
                {
                    if (iNumeroProtocolloNuovo > iMaxProtocolloInseribile)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ERRORE_MAXPROTOCOLLO, enumTipoErrore.ERROREALLARME, new[] {iMaxProtocolloInseribile.ToString()});
                        return;
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, sChiamante, "Numero protocollo non valido: " + txt, enumTipoErrore.ERROREALLARME);
                    return;
                }
                
                string sRetErr = "";
                
                //VADO A MODIFICARE IL DOCUMENTO E VADO A RICALCARE LE NORMATIVE
                if (!docCorrente.AggiornaProtocollo(sTipoProtocolloDocumento, sSerieProtocolloDocumento, iAnnoProtocollo, iNumeroProtocolloNuovo, ref sRetErr))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, sChiamante, sRetErr, enumTipoErrore.ERROREGRAVE);
                    return;
                }

                // The form closes only after a successful update.
                Close();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sChiamante, ex.ToString(), enumTipoErrore.ERROREGRAVE);
                return;
            }
        }

        private void txtNumero_KeyPress(object sender, KeyPressEventArgs e)
        {
            
        }

        private void txtNumero_KeyUp(object sender, KeyEventArgs e)
        {
            
        }
	}
}
