/*
 * Plain holder of a group code and description, with no database access or validation of its own.
 */
using Utility;
using GestoreMessaggi;
using DB;

namespace GestoreFramework
{
    public class GruppoTabellaBase : Cls_Base
    {
        private const string NomeClasse = "GruppoTabellaBase";
        public GruppoTabellaBase() { }
        public GruppoTabellaBase(object sender) : base(sender) { }

        private int codice;
        private string descrizione;

        public int Codice
        {
            get { return codice; }
            set { codice = value; }
        }

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }
    }
}
