/*
 * Plain holder for an error reply: two string properties that read and write their backing fields
 * without checks.
 */
namespace SytaVan
{
	public class ApiErroreRisposta
	{
		private string _Messaggio;
		private string _CallStack;
		
		public ApiErroreRisposta ()
		{
		}

		public string Messaggio
		{
			get { return _Messaggio; }
			set { _Messaggio = value; }
		}
		public string CallStack
		{
			get { return _CallStack; }
			set { _CallStack = value; }
		}
	}
}
