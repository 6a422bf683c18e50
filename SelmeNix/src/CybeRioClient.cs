/*
 * Extends WebClient so every request it makes shares one cookie jar, and cookies from the latest
 * response are kept in ResponseCookies.
 */
using System.Net;

namespace SelmeNix
{
    public class CybeRioClient : WebClient
    {
        CookieContainer _CookieContainer;
        CookieCollection _ResponseCookies;

        public CybeRioClient()
        {
            CookieContainer = new CookieContainer();
            ResponseCookies = new CookieCollection();
        }

        public CookieContainer CookieContainer
        {
            get
            {
                return _CookieContainer;
            }
            set
            {
                _CookieContainer = value;
            }
        }

        public CookieCollection ResponseCookies
        {
            get
            {
                return _ResponseCookies;
            }
            set
            {
                _ResponseCookies = value;
            }
        }

        protected override WebRequest GetWebRequest(System.Uri address)
        {
            HttpWebRequest webrequest = (HttpWebRequest)base.GetWebRequest(address);
            // Reusing one container lets cookies set by earlier responses go out on later
            // requests; the cast throws for non-HTTP addresses.
            webrequest.CookieContainer = CookieContainer;
            return webrequest;
        }

        protected override WebResponse GetWebResponse(WebRequest request)
        {
            HttpWebResponse response = (HttpWebResponse)base.GetWebResponse(request);
            // Replaced on every response, so it holds only the most recent response's cookies.
            ResponseCookies = response.Cookies;
            return response;
        }
    }
}
