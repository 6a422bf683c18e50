/*
 * Plain data holder for an authentication token and application version.
 */
namespace VELTADEX.Dll
{
    public class SessionApiModel
    {
        public string AuthenticationToken { get; set; }

        public string ApplicationVersion { get; set; }
    }
}
