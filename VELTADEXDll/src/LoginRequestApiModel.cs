/*
 * Plain pair of credentials, username and password, with no validation.
 */
namespace VELTADEX.Dll
{
    public class LoginRequestApiModel
    {
        public string Username { get; set; }

        public string Password { get; set; }
    }
}
