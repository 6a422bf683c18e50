/*
 * Holds one set of acquisition settings as plain properties over private fields, with no
 * validation, defaults or persistence of its own. Every setting starts null, so an unset value can
 * be told apart from zero or an empty string, while IsNew starts true whichever constructor is
 * used.
 */
using DB;
using Utility;

namespace GestoreFramework
{
    public class ClsAcquisizioneValori : Cls_Base
    {
        #region Costanti

        private const string NomeClasse = "ClsAcquisizioneValoriCorrenti";

        #endregion

        #region Variabili

        /// <summary>
        /// The numeric settings are nullable short or int, while FormatoPagina, Deskew, Duplex and
        /// EliminaPagineBianche are strings, so whatever values those hold is decided by the code
        /// that sets them.
        /// </summary>
        private short? codiceProfilo = null;
        private string utente = null;
        private short? tipoAcquisizione = null;
        private short? alimentazione = null;
        private short? tipoImmagine = null;
        private int? luminosita = null;
        private int? contrasto = null;
        private short? risoluzione = null;
        private string formatoPagina = null;
        private string deskew = null;
        private string duplex = null;
        private string eliminaPagineBianche = null;
        /// <summary>
        /// Starts true and changes only when a caller assigns IsNew.
        /// </summary>
        private bool isNew = true;

        #endregion

        #region Costruttori

        public ClsAcquisizioneValori() { }
        /// <summary>
        /// Hands the sender to Cls_Base; nothing else is initialised here.
        /// </summary>
        public ClsAcquisizioneValori(object senderPerGestore)
            : base(senderPerGestore) { }

        #endregion

        #region Proprietà

        /// <summary>
        /// Each property reads or writes its field directly, so null is accepted and returned
        /// unchanged.
        /// </summary>
        public short? CodiceProfilo
        {
            get { return this.codiceProfilo; }
            set { this.codiceProfilo = value; }
        }
        public string Utente
        {
            get { return this.utente; }
            set { this.utente = value; }
        }
        public short? TipoAcquisizione
        {
            get { return this.tipoAcquisizione; }
            set { this.tipoAcquisizione = value; }
        }
        public short? Alimentazione
        {
            get { return this.alimentazione; }
            set { this.alimentazione = value; }
        }
        public short? TipoImmagine
        {
            get { return this.tipoImmagine; }
            set { this.tipoImmagine = value; }
        }
        public  int? Luminosita
        {
            get { return this.luminosita; }
            set { this.luminosita = value; }
        }
        public int? Contrasto
        {
            get { return this.contrasto; }
            set { this.contrasto = value; }
        }
        public short? Risoluzione
        {
            get { return this.risoluzione; }
            set { this.risoluzione = value; }
        }
        public string FormatoPagina
        {
            get { return this.formatoPagina; }
            set { this.formatoPagina = value; }
        }
        public string Deskew
        {
            get { return this.deskew; }
            set { this.deskew = value; }
        }
        public string Duplex
        {
            get { return this.duplex; }
            set { this.duplex = value; }
        }
        public string EliminaPagineBianche
        {
            get { return this.eliminaPagineBianche; }
            set { this.eliminaPagineBianche = value; }
        }
        public bool IsNew
        {
            get { return this.isNew; }
            set { this.isNew = value; }
        }
        #endregion
    }
}
