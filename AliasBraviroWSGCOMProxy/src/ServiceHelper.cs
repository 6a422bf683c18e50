/*
 * Builds a new gateway client on every call from the URL held in WSGUrl, which must be set first
 * (the proxy's SetWSGUrl does this); the binding's security mode follows the URL scheme.
 */
using Alias.Braviro.WSG.COMProxy.DocEasyWSG;
using System;
using System.Text;
using System.ServiceModel;

namespace Alias.Braviro.WSG.COMProxy
{
    public class ServiceHelper
    {
        public WSGatewayClient CreateWSGClient()
        {
            // A null or empty URL fails here, before any binding or channel is built.
            if (String.IsNullOrEmpty(WSGUrl))
                throw new ApplicationException("URL del WSG non impostata. Impostare l'URL corretto attraverso il metodo SetWSGUrl");

            BasicHttpBinding _binding = new BasicHttpBinding();
            _binding.SendTimeout = TimeSpan.FromMinutes(1);
            _binding.OpenTimeout = TimeSpan.FromMinutes(1);
            _binding.CloseTimeout = TimeSpan.FromMinutes(1);
            // Waiting for replies gets ten minutes, against one minute each for send, open and
            // close.
            _binding.ReceiveTimeout = TimeSpan.FromMinutes(10);
            if (WSGUrl.ToLower().StartsWith("https://"))
            {
                _binding.Security = new BasicHttpSecurity() { Mode = BasicHttpSecurityMode.Transport };
            }
            else
            {
                _binding.Security = new BasicHttpSecurity() { Mode = BasicHttpSecurityMode.None };
            }
            _binding.AllowCookies = false;
            _binding.BypassProxyOnLocal = false;
            _binding.HostNameComparisonMode = HostNameComparisonMode.StrongWildcard;
            _binding.MessageEncoding = WSMessageEncoding.Text;
            _binding.TextEncoding = Encoding.UTF8;
            _binding.TransferMode = TransferMode.Buffered;
            _binding.UseDefaultWebProxy = true;
            return new WSGatewayClient(_binding, new EndpointAddress(WSGUrl));
        }
        public string WSGUrl { get; set; }
    }

}
