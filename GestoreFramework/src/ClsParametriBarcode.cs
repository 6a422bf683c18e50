/*
 * Holds the single row of barcode settings as a plain object. GetRecordParametri reads the first
 * row of the barcode parameter table and turns its "S"/"N" text flags into booleans. Update goes
 * the other way through ValorizzaRecordByDB, which builds a fresh record from the current
 * properties and writes it back. ValidaDati checks tolerance, category and progressive number and
 * reports every failure through the message manager. Each method catches its own exceptions,
 * reports them as grave errors and returns null, 0 or false instead of throwing.
 */
using System;
using Utility;
using System.Data.SqlClient;
using System.Linq;

namespace GestoreFramework
{
	public class ClsParametriBarcode : Cls_Base
	{
		private const string NomeClasse = "ClsParametriBarcode";
		/// <summary>
		/// Shared by every instance and read only by the static GetRecordParametri, both as the
		/// sender of the object it builds and as the sender of its error report.
		/// </summary>
		public static object senderStatico;

		private int? id;
		/// <summary>
		/// Nullable so an empty field stays distinguishable from zero;
		/// ValidazionePercentualeTolleranza accepts it only when it rounds to a whole number from 0
		/// to 100.
		/// </summary>
		private decimal? percentualeTolleranza;
		private int? progressivoBarcodeGenerico;
		private int? codCategoriaArchiviazioneBarcodeGenerici;
        /// <summary>
        /// This flag and the next two are booleans here but are stored in the database as "S" or
        /// "N" text.
        /// </summary>
        private bool gestisciBarcodeSpecifici;
        private bool gestisciBarcodeGenerici;
        private bool utilizzaSerieTreCaratteri;
		private Int16? _NumeroMassimoPagine;

		public ClsParametriBarcode()
		{
		}

		public ClsParametriBarcode(object senderPerGestore)
			: base(senderPerGestore)
		{
		}

		#region Properties

		public int? Id
		{
			get { return id; }
			set { id = value; }
		}
		public decimal? PercentualeTolleranza
		{
			get { return percentualeTolleranza; }
			set { percentualeTolleranza = value; }
		}
		public int? ProgressivoBarcodeGenerico
		{
			get { return progressivoBarcodeGenerico; }
			set { progressivoBarcodeGenerico = value; }
		}
		public int? CodCategoriaArchiviazioneBarcodeGenerici
		{
			get { return codCategoriaArchiviazioneBarcodeGenerici; }
			set { codCategoriaArchiviazioneBarcodeGenerici = value; }
		}
        public bool GestisciBarcodeSpecifici
        {
            get { return gestisciBarcodeSpecifici; }
            set { gestisciBarcodeSpecifici = value; }
        }
        public bool GestisciBarcodeGenerici
        {
            get { return gestisciBarcodeGenerici; }
            set { gestisciBarcodeGenerici = value; }
        }
        public bool UtilizzaSerieTreCaratteri
        {
            get { return utilizzaSerieTreCaratteri; }
            set { utilizzaSerieTreCaratteri = value; }
        }
		public Int16? NumeroMassimoPagine
		{
			get { return _NumeroMassimoPagine; }
			set { _NumeroMassimoPagine = value; }
		}

		#endregion

		/// <summary>
		/// Returns null both when the table has no rows and when reading fails, so callers cannot
		/// tell an empty table from an error by the result alone.
		/// </summary>
		public static ClsParametriBarcode GetRecordParametri()
		{
			string NomeMetodo = "GetRecordParametri";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				DB.Barcode_Parametri_Collection tmpColl = DB.Barcode_Parametri.GetAllCollection();
                // Only the first row of the collection is used; any further rows are ignored.
                if (tmpColl.Count() >  0)
				{
                    DB.Barcode_Parametri rec = tmpColl.ToList()[0];

					// A flag becomes true only when its column is exactly "S"; any other value,
					// such as "N", a lowercase "s" or null, maps to false.
					return new ClsParametriBarcode(senderStatico)
					{
						Id = rec.id,
						CodCategoriaArchiviazioneBarcodeGenerici = rec.CodCategoriaArchiviazioneBarcodeGenerici,
						GestisciBarcodeGenerici = rec.GestisciBarcodeGenerici == "S" ? true : false,
						GestisciBarcodeSpecifici = rec.GestisciBarcodeSpecifici == "S" ? true : false,
						ProgressivoBarcodeGenerico = rec.ProgressivoBarcodeGenerico,
						UtilizzaSerieTreCaratteri = rec.UtilizzaSerieTreCaratteri == "S" ? true : false,
                        PercentualeTolleranza = rec.PercentualeTolleranza,
						NumeroMassimoPagine = rec.NumeroMassimoPagine
					};
				}
				else
				{
					return null;
				}		
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return null;
			}
		}

		/// <summary>
		/// Returns whatever the record's own Update returns, or 0 when building or writing the
		/// record throws.
		/// </summary>
		public int Update()
		{
			string NomeMetodo = "Update";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				// A new record is built on every call from the current property values, keyed by
				// id, so changes to the properties take effect only through this step.
				DB.Barcode_Parametri rec = ValorizzaRecordByDB();
				return rec.Update();
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return 0;
			}
		}

		/// <summary>
		/// Inverse of the mapping in GetRecordParametri: each boolean flag is written back as "S"
		/// when true and "N" when false.
		/// </summary>
		private DB.Barcode_Parametri ValorizzaRecordByDB()
		{
			string NomeMetodo = "ValorizzaRecordByDB";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				return new DB.Barcode_Parametri()
				{
					id = this.id,
					ProgressivoBarcodeGenerico = this.ProgressivoBarcodeGenerico,
					CodCategoriaArchiviazioneBarcodeGenerici = this.CodCategoriaArchiviazioneBarcodeGenerici,
					GestisciBarcodeGenerici = GestisciBarcodeGenerici ? "S" : "N",
					GestisciBarcodeSpecifici = this.gestisciBarcodeSpecifici ? "S" : "N",
					UtilizzaSerieTreCaratteri = this.UtilizzaSerieTreCaratteri ? "S" : "N",
                    PercentualeTolleranza = this.PercentualeTolleranza,
					NumeroMassimoPagine = this.NumeroMassimoPagine
				};
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return null;
			}
		}

        /// <summary>
        /// focus comes back empty whenever no exception occurs, even when a check fails, and is
        /// "errore" only when an exception is caught.
        /// </summary>
        public bool ValidaDati(Utility.ClsStrutture.enumOperazione operazione, out string focus)
		{
			string NomeMetodo = "ValidaDati";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				bool valido = ValidazionePercentualeTolleranza(this.PercentualeTolleranza);
                // The new check sits on the left of &&, so it always runs even after an earlier
                // failure; each failing field therefore raises its own message in one pass.
                valido = ValidaCategoria(this.CodCategoriaArchiviazioneBarcodeGenerici) && valido;
                valido = ValidaProgressivoBarcodeGenerico(ProgressivoBarcodeGenerico) && valido;
                focus = string.Empty;
				return valido;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
                focus = "errore";
				return false;
			}
		}

        private bool ValidaProgressivoBarcodeGenerico(int? progressivo)
        {
            string NomeMetodo = "ValidaProgressivoBarcodeGenerico";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The nullable is turned into text with ToString, so a missing value reaches the
                // numeric check as an empty string.
                if (!Utility.ClsFunzioni.IsNumeric(progressivo.ToString()))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                        "Immettere un valore numerico nel campo progressivo.", ClsStrutture.enumTipoErrore.grave);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                        "Si è verificata la seguente eccezione nella routine di validazione campo progressivo:" + ex.ToString(), ClsStrutture.enumTipoErrore.grave);
                return false;
            }
        }

        private bool ValidaCategoria(int? categoria)
        {
            string NomeMetodo = "ValidaCategoria";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Same check as for the progressive number: the nullable category code is
                // converted to text and must pass the numeric test.
                if (!Utility.ClsFunzioni.IsNumeric(categoria.ToString()))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                        "Immettere un valore numerico nel campo categoria.", ClsStrutture.enumTipoErrore.grave);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                        "Si è verificata la seguente eccezione nella routine di validazione campo categoria:" + ex.ToString(), ClsStrutture.enumTipoErrore.grave);
                return false;
            }
        }

        private bool ValidazionePercentualeTolleranza(decimal? percentualeTolleranza)
        {
            string NomeMetodo = "ValidazionePercentualeTolleranza";
            string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!Utility.ClsFunzioni.IsNumeric(percentualeTolleranza.ToString()))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                        "Immettere un valore numerico nel campo percentuale tolleranza", ClsStrutture.enumTipoErrore.grave);
                    return false;
                }
                else if (Convert.ToInt32(percentualeTolleranza) < 0 || Convert.ToInt32(percentualeTolleranza) > 100)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                            "Immettere un valore compreso tra 0 e 100 nel campo percentuale tolleranza", ClsStrutture.enumTipoErrore.grave);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                        "Si è verificata la seguente eccezione nella routine di validazione soglia compressione file:" + ex.ToString(), ClsStrutture.enumTipoErrore.grave);
                return false;
            }
        }
	}
}
