/*
 * Declares session start as an operation that the proxy class implements.
 */
using Alias.Braviro.WSG.COMProxy.DocEasyWSG;

namespace Alias.Braviro.WSG.COMProxy
{
    public interface IProxy
    {
        WSGSessione inizializzaSessione(string NomeUtente, string Password, string Dominio);
    }
}
