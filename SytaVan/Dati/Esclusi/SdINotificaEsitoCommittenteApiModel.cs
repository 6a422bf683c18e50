/*
 * Data holder pairing a bool outcome with a string description; Esito starts false and Descrizione
 * null until set.
 */
namespace SytaVan
{
	public class SdINotificaEsitoCommittenteApiModel
	{
		private bool _Esito;
		private string _Descrizione;
		
		public SdINotificaEsitoCommittenteApiModel ()
		{
		}

		public bool Esito
		{
			get { return _Esito; }
			set { _Esito = value; }
		}
		
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}
	}
}
