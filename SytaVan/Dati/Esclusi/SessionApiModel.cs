/*
 * Data holder for two session strings, a token and a version, both null until assigned and stored
 * without any checks.
 */
namespace SytaVan
{
	public class SessionApiModel
	{
		private string _AuthenticationToken;
		private string _ApplicationVersion;
		
		public SessionApiModel ()
		{
		}

		public string AuthenticationToken
		{
			get { return _AuthenticationToken; }
			set { _AuthenticationToken = value; }
		}

		public string ApplicationVersion
		{
			get { return _ApplicationVersion; }
			set { _ApplicationVersion = value; }
		}
	}
}
