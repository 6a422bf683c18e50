// Stand-in for the outside HTTP services: a listener on 127.0.0.1 (free port) that hands each request to the service's Rispondi.
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace WebServices
{
    public abstract class ServizioHttp : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();

        /// <summary>Address of the service, e.g. http://127.0.0.1:40123</summary>
        public string Url { get; private set; }

        protected ServizioHttp()
        {
            TcpListener libero = new TcpListener(IPAddress.Loopback, 0);
            libero.Start();
            int porta = ((IPEndPoint)libero.LocalEndpoint).Port;
            libero.Stop();
            Url = "http://127.0.0.1:" + porta;
            listener.Prefixes.Add(Url + "/");
            listener.Start();
            new Thread(Ascolta) { IsBackground = true }.Start();
        }

        private void Ascolta()
        {
            while (listener.IsListening)
            {
                HttpListenerContext contesto;
                try { contesto = listener.GetContext(); }
                catch (Exception) { return; }
                try
                {
                    byte[] corpo;
                    using (MemoryStream ms = new MemoryStream())
                    {
                        contesto.Request.InputStream.CopyTo(ms);
                        corpo = ms.ToArray();
                    }
                    Rispondi(contesto.Request, corpo, contesto.Response);
                }
                catch (Exception ex)
                {
                    Scrivi(contesto.Response, 500, "text/plain", Encoding.UTF8.GetBytes(ex.Message));
                }
            }
        }

        protected abstract void Rispondi(HttpListenerRequest richiesta, byte[] corpo, HttpListenerResponse risposta);

        protected static void Scrivi(HttpListenerResponse risposta, int codice, string tipo, byte[] dati)
        {
            risposta.StatusCode = codice;
            risposta.ContentType = tipo;
            risposta.ContentLength64 = dati.Length;
            risposta.OutputStream.Write(dati, 0, dati.Length);
            risposta.OutputStream.Close();
        }

        public void Dispose()
        {
            listener.Close();
        }
    }
}
