/*
 * Declares the operations of an update client: handshakes, login, string settings, folder setup,
 * logging, and local and online update checks, most reporting failure through a bool and an error
 * text.
 */
namespace VELTADEX.Dll
{
    interface IBFLive
    {
        bool Handshake(out string err);

        bool HandshakeOnline(out string err);

        bool Login(out string err);

        string GetSetting(string key);

        void SetSetting(string key, string value);

        bool CreaRootCartelle(out string err);

        bool ScriviLog(string testo, out string err);

        bool ScriviLog(string testo);

        bool ControllaAggiornamentiLocali(out bool isAggiornato, out bool isAbilitato, out string err);

        bool ControllaAggiornamentiOnline(out bool isAggiornato, out bool isMaster, out string err);
    }
}
