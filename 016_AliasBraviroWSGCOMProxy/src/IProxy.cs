using Alias.Braviro.WSG.COMProxy.DocEasyWSG;

namespace Alias.Braviro.WSG.COMProxy
{
    public interface IProxy
    {
        WSGSessione InitializeSession(string NomeUtente, string Password, string Dominio);
    }
}
