/*
 * Wraps DB.tabvett records as ClsTabvett objects and offers a lookup of the supplier account tied
 * to a vettore code. GetDB and ValorizzaRecordByDB copy fields between the DB record and this
 * class in either direction, and GetByPk chains the DB lookup into GetDB. Vettori_Fornitore reads
 * the company database named by ClsFramework.AziendaBusiness. It reports failures through a
 * boolean result and a message instead of exceptions.
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using DB;

namespace GestoreFramework
{
    public class ClsTabvett : Cls_Base
    {
        /// <summary>
        /// Public static sender shared by every caller. It is used when the static GetDB reports an
        /// error.
        /// </summary>
        public static Object senderStatico;
        private const string NomeClasse = "ClsTabvett";

        /// <summary>
        /// The numeric fields are non-nullable, so tb_codforn reads 0 when the database value is
        /// absent.
        /// </summary>
        private string _codditt;
        private short _tb_codvett;
        private string _tb_desvett;
        private string _tb_desvet2;
        private string _tb_ntelef;
        private string _tb_nfax;
        private string _tb_vettemail;
        private int _tb_codforn;
        private string _tb_iscralb;

        public string codditt
        {
            get { return _codditt; }
            set { _codditt = value; }
        }

        public short tb_codvett
        {
            get { return _tb_codvett; }
            set { _tb_codvett = value; }
        }
        public string tb_desvett
        {
            get { return _tb_desvett; }
            set { _tb_desvett = value; }
        }
        public string tb_desvet2
        {
            get { return _tb_desvet2; }
            set { _tb_desvet2 = value; }
        }
        public string tb_ntelef
        {
            get { return _tb_ntelef; }
            set { _tb_ntelef = value; }
        }
        public string tb_nfax
        {
            get { return _tb_nfax; }
            set { _tb_nfax = value; }
        }
        public string tb_vettemail
        {
            get { return _tb_vettemail; }
            set { _tb_vettemail = value; }
        }
        public int tb_codforn
        {
            get { return _tb_codforn; }
            set { _tb_codforn = value; }
        }
        public string tb_iscralb
        {
            get { return _tb_iscralb; }
            set { _tb_iscralb = value; }
        }

        public ClsTabvett()
        { }

        public ClsTabvett(Object sender)
            : base(sender)
        { }

        /// <summary>
        /// A null record ends in the catch, and so does one whose tb_codvett is null, because
        /// .Value on an empty nullable throws InvalidOperationException. In both cases the error is
        /// reported and null is returned. A null tb_codforn instead becomes 0.
        /// </summary>
        public static ClsTabvett GetDB(DB.tabvett db)
        {
            string nomeMetodo = "GetDB";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabvett.NomeClasse, nomeMetodo);
            try
            {
                return new ClsTabvett
                {

                    codditt = db.codditt,
                    tb_codvett = db.tb_codvett.Value,
                    tb_desvett = db.tb_desvett,
                    tb_desvet2 = db.tb_desvet2,
                    tb_ntelef = db.tb_ntelef,
                    tb_nfax = db.tb_nfax,
                    tb_vettemail = db.tb_vettemail,
                    tb_codforn = db.tb_codforn.GetValueOrDefault(),
                    tb_iscralb = db.tb_iscralb
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// Builds a DB.tabvett from the current field values. Errors are reported through this
        /// instance's senderPerGestore and give null.
        /// </summary>
        public DB.tabvett ValorizzaRecordByDB()
        {
            string nomeMetodo = "ValorizzaRecordByDB";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabvett.NomeClasse, nomeMetodo);
            try
            {
                return new DB.tabvett()
                {

                    codditt = codditt,
                    tb_codvett = tb_codvett,
                    tb_desvett = tb_desvett,
                    tb_desvet2 = tb_desvet2,
                    tb_ntelef = tb_ntelef,
                    tb_nfax = tb_nfax,
                    tb_vettemail = tb_vettemail,
                    tb_codforn = tb_codforn,
                    tb_iscralb = tb_iscralb
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// Returns true with the account only when the row exists and tb_codforn has a value;
        /// otherwise it returns false with conto at -1 and a message. The codditt parameter shadows
        /// the instance property, so the lookup uses the argument, not this object's codditt.
        /// </summary>
        public bool Vettori_Fornitore(string codditt, int codVettore, out int conto, ref string msgErrore)
        {
            msgErrore = string.Empty;
            conto = -1;
            string aziendaBusiness = ClsFramework.AziendaBusiness;

            // An empty company database name stops the method before any query. The message names
            // ClsFramework.CodiceDitta.
            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            tabvett clsColl = tabvett.GetByPk(codditt, codVettore, aziendaBusiness);

            if (clsColl == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            // A row found without a supplier account is reported with the same not-found message,
            // and conto stays -1.
            if (clsColl.tb_codforn.HasValue)
            {
                conto = clsColl.tb_codforn.Value;
                return true;
            }
            else
            {
                msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
                return false;
            }


        }

        /// <summary>
        /// Exceptions from the DB lookup propagate to the caller. A missing row reaches GetDB as
        /// null, which ends in a reported error and a null result.
        /// </summary>
        public ClsTabvett GetByPk(string _codditt, short tb_codvett, string idDb)
        {
            try
            {
                return GetDB(DB.tabvett.GetByPk(_codditt, tb_codvett, idDb));
            }
            catch
            {
                throw;
            }
        }


    }

    /// <summary>
    /// A list of ClsTabvett with a separately stored total-row figure that the list does not
    /// maintain itself.
    /// </summary>
    [global::System.Serializable]
    public class ClsTabvett_Collection : List<ClsTabvett>
    {
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }
}
