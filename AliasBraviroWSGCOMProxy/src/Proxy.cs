using Alias.Braviro.WSG.COMProxy.DocEasyWSG;
using System;
using System.Runtime.InteropServices;
namespace Alias.Braviro.WSG.COMProxy
{
    [Guid("944A3426-E90A-4793-8D89-9A14F7AAE574"),
    ClassInterface(ClassInterfaceType.AutoDual),
    ProgId("DocEasyWSGateway.COMProxy")]
    public class Proxy : IProxy
    {
        private ServiceHelper _serviceHelper = new ServiceHelper();

        public void SetWSGUrl(string Url)
        {
            _serviceHelper.WSGUrl = Url;
        }

        /// <summary>
        ///     Initialize a new session with DocEasy's Web Service
        /// </summary>
        /// <param name="NomeUtente">Nome Utente WSG</param>
        /// <param name="Password">Password Utente WSG</param>
        /// <param name="Dominio">Dominio Utente WSG</param>
        public WSGSessione inizializzaSessione(string NomeUtente, string Password, string Dominio)
        {
            WSGatewayClient _client = _serviceHelper.CreateWSGClient();
            return _client.inizializzaSessione(NomeUtente, Password, Dominio);
        }

        public WSGRispostaGenerica fatturaInviaDocumento(string SessioneID, byte[] Fattura, int CartellaID, string FatturaID)
        {
            WSGatewayClient _client = _serviceHelper.CreateWSGClient();
            return _client.fatturaInviaDocumento(SessioneID, Fattura, CartellaID, FatturaID);
        }

        /// <summary>
        /// Invio della Fattura xml codificata come testo UFT8
        /// </summary>
        /// <param name="SessioneID">SessioneID rilasciata dalla InizializzaSessione</param>
        /// <param name="Fattura">Il documento della fattura da passare in forma di stringa. Codifiche supportate: Utf8</param>
        /// <param name="CartellaID">Cartella dove salvare la fattura, se non esiste verra' creata</param>
        /// <param name="FatturaID">Id della Fattura ceh verra' generato</param>
        public WSGRispostaGenerica fatturaInviaDocumentoStringa(string SessioneID, string Fattura, int CartellaID, string FatturaID)
        {
            WSGatewayClient _client = _serviceHelper.CreateWSGClient();
            var fatturaBytes = System.Text.Encoding.UTF8.GetBytes(Fattura);
            return _client.fatturaInviaDocumento(SessioneID, fatturaBytes, CartellaID, FatturaID);
        }

        public WSGFatturaStatoInvio fatturaControllaInvio(string SessioneID, string FatturaID)
        {
            WSGatewayClient _client = _serviceHelper.CreateWSGClient();
            return _client.fatturaControllaInvio(SessioneID, FatturaID);
        }

        public void terminaSessione(string sessionID)
        {
            WSGatewayClient _client = _serviceHelper.CreateWSGClient();
            _client.terminaSessione(sessionID);
        }
    }
}
