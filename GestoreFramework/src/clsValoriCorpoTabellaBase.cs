using System.Data.SqlClient;
using Utility;

namespace GestoreFramework
{
	/// <summary>
	/// Classe che implementano la struttura di una tabella base verifica
	/// </summary>
	public class ClsValoriCorpoTabellaBase
	{
		private CorpoTabellaBase corpoTabellaBase; //valori base da utilizzare
		private string valore; //valore digitato dall'utente

		#region properties
		public CorpoTabellaBase CorpoTabellaBase
		{
			get
			{
				return corpoTabellaBase;
			}
			set
			{
				corpoTabellaBase = value;
			}
		}
		public string Valore
		{
			get
			{
				return valore;
			}
			set
			{
				valore = value;
			}
		}
		#endregion
	}
}
