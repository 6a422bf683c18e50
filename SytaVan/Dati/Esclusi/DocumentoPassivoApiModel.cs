/*
 * Mutable data holder whose properties each read or write a private backing field, with no
 * validation, conversion or shared state, so every value is exactly what the caller last assigned
 * or the type's default.
 */
using System;

namespace SytaVan
{
	public class DocumentoPassivoApiModel
	{
		/// <summary>
		/// Numeric and bool fields start at 0 and false, and string fields stay null until
		/// assigned.
		/// </summary>
		private int _ID;
		private string _TipoFattura;
		private string _Nome;
		private string _Cognome;
		private string _Denominazione;
		private string _CodiceFiscale;
		private string _PartitaIva;
		private string _Numero;
		/// <summary>
		/// Unassigned DateTime fields hold DateTime.MinValue rather than null, so an unset date
		/// cannot be told apart from that value here.
		/// </summary>
		private DateTime _Data;
		private DateTime _DataRicezione;
		private string _EsitoCommittente;
		/// <summary>
		/// Stored as double, so amounts are binary floating point and may not hold decimal
		/// fractions exactly.
		/// </summary>
		private double _Importo;
		private string _NomeFile;
		private string _StatoDocumento;
		private string _PathFile;
		private bool _IsInLotto;
		private int _Posizione;
		private byte[] _DocumentoFile;
		
		public DocumentoPassivoApiModel ()
		{
		}

		public int ID
		{
			get { return _ID; }
			set { _ID = value; }
		}
		public string TipoFattura
		{
			get { return _TipoFattura; }
			set { _TipoFattura = value; }
		}
		public string Nome
		{
			get { return _Nome; }
			set { _Nome = value; }
		}
		public string Cognome
		{
			get { return _Cognome; }
			set { _Cognome = value; }
		}
		public string Denominazione
		{
			get { return _Denominazione; }
			set { _Denominazione = value; }
		}
		public string CodiceFiscale
		{
			get { return _CodiceFiscale; }
			set { _CodiceFiscale = value; }
		}
		public string PartitaIva
		{
			get { return _PartitaIva; }
			set { _PartitaIva = value; }
		}
		public string Numero
		{
			get { return _Numero; }
			set { _Numero = value; }
		}
		public DateTime Data
		{
			get { return _Data; }
			set { _Data = value; }
		}
		public DateTime DataRicezione
		{
			get { return _DataRicezione; }
			set { _DataRicezione = value; }
		}
		public string EsitoCommittente
		{
			get { return _EsitoCommittente; }
			set { _EsitoCommittente = value; }
		}
		public double Importo
		{
			get { return _Importo; }
			set { _Importo = value; }
		}
		public string NomeFile
		{
			get { return _NomeFile; }
			set { _NomeFile = value; }
		}
		public string StatoDocumento
		{
			get { return _StatoDocumento; }
			set { _StatoDocumento = value; }
		}
		public string PathFile
		{
			get { return _PathFile; }
			set { _PathFile = value; }
		}
		public bool IsInLotto
		{
			get { return _IsInLotto; }
			set { _IsInLotto = value; }
		}
		public int Posizione
		{
			get { return _Posizione; }
			set { _Posizione = value; }
		}
		/// <summary>
		/// Getter and setter pass the array reference itself, so changes made to the array through
		/// either side show up in this instance.
		/// </summary>
		public byte[] DocumentoFile
		{
			get { return _DocumentoFile; }
			set { _DocumentoFile = value; }
		}
	}
}
