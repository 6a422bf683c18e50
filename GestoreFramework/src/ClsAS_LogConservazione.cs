/*
 * Records conservation events as log rows and lets them be read, changed and deleted. The static
 * Insert builds a new row from the current company code, login and time. It stores the operation
 * type and result as enum names and returns false instead of throwing on any error. The remaining
 * methods copy fields between this object and a DB.AS_LogConservazione record, as in the index
 * class.
 */
using System;
using System.Collections.Generic;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Entity for one conservation log row; the nullable fields map one to one onto
    /// DB.AS_LogConservazione.
    /// </summary>
    public class ClsAS_LogConservazione : Cls_Base
    {
        /// <summary>
        /// Combined with each method name by GetChiamante to label errors that GeneraErrore reports
        /// in the read methods.
        /// </summary>
        private const string NomeClasse = "ClsAS_LogConservazione";

        #region Proprieta' dell'Entità

        private Int32? _LogConservazioneID;
        public Int32? LogConservazioneID
        {
            get { return _LogConservazioneID; }
            set { _LogConservazioneID = value; }
        }

        private string _Utente;
        public string Utente
        {
            get { return _Utente; }
            set { _Utente = value; }
        }

        private string _Ditta;
        public string Ditta
        {
            get { return _Ditta; }
            set { _Ditta = value; }
        }

        private string _DittaImprontaInformatica;
        public string DittaImprontaInformatica
        {
            get { return _DittaImprontaInformatica; }
            set { _DittaImprontaInformatica = value; }
        }

        private DateTime? _Data;
        public DateTime? Data
        {
            get { return _Data; }
            set { _Data = value; }
        }

        /// <summary>
        /// String view of Data through TnetConvert. Setting it replaces Data with the value parsed
        /// by ToDatetimeOrNull.
        /// </summary>
        public string Data_Str
        {
            get { return TnetConvert.ToDataString(_Data); }
            set { _Data = TnetConvert.ToDatetimeOrNull(value); }
        }

        private string _Parametri;
        public string Parametri
        {
            get { return _Parametri; }
            set { _Parametri = value; }
        }

        private string _Descrizione;
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        private string _Risultato;
        public string Risultato
        {
            get { return _Risultato; }
            set { _Risultato = value; }
        }

        private string _TipoElaborazione;
        public string TipoElaborazione
        {
            get { return _TipoElaborazione; }
            set { _TipoElaborazione = value; }
        }


        #endregion

        #region Costruttori

        public ClsAS_LogConservazione() : base()
        { }

        public ClsAS_LogConservazione(Object senderPerGestore) : base(senderPerGestore)
        { }

        #endregion

        #region geststione db

        /// <summary>
        /// Copies all nine fields, LogConservazioneID included, into a new DB record for Update and
        /// Delete.
        /// </summary>
        private DB.AS_LogConservazione ValorizzaRecord()
        {
            DB.AS_LogConservazione Item = new DB.AS_LogConservazione();

            Item.LogConservazioneID = this.LogConservazioneID;
            Item.Utente = this.Utente;
            Item.Ditta = this.Ditta;
            Item.DittaImprontaInformatica = this.DittaImprontaInformatica;
            Item.Data = this.Data;
            Item.Parametri = this.Parametri;
            Item.Descrizione = this.Descrizione;
            Item.Risultato = this.Risultato;
            Item.TipoElaborazione = this.TipoElaborazione;
            return Item;
        }

        /// <summary>
        /// Builds a new entity from a loaded record with the parameterless constructor.
        /// </summary>
        private static ClsAS_LogConservazione ValorizzaClasseByDB(DB.AS_LogConservazione objDb)
        {
            ClsAS_LogConservazione Item = new ClsAS_LogConservazione();

            Item.LogConservazioneID = objDb.LogConservazioneID;
            Item.Utente = objDb.Utente;
            Item.Ditta = objDb.Ditta;
            Item.DittaImprontaInformatica = objDb.DittaImprontaInformatica;
            Item.Data = objDb.Data;
            Item.Parametri = objDb.Parametri;
            Item.Descrizione = objDb.Descrizione;
            Item.Risultato = objDb.Risultato;
            Item.TipoElaborazione = objDb.TipoElaborazione;

            return Item;
        }

        /// <summary>
        /// Company, user and time come from ClsFramework and the clock, not from the caller.
        /// TipoElaborazione and Risultato are stored as their enum names.
        /// </summary>
        public static Boolean Insert(TipoOperazioneConservazione TipoElaborazione, RisultatoOperazione Risultato, string Parametri, string Descrizione, string DittaImprontaInformatica = null)
        {
            string MetodoCorrente = "Insert";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);

            try
            {
                DB.AS_LogConservazione Item = new DB.AS_LogConservazione();
                Item.Ditta = ClsFramework.CodiceDitta;
                Item.Utente = ClsFramework.Login;
                Item.TipoElaborazione = TipoElaborazione.ToString();
                Item.Data = DateTime.Now;
                Item.Risultato = Risultato.ToString();
                Item.Parametri = Parametri;
                // Descrizione is cut to its first 500 characters; for example, a 730-character
                // text is stored as 500 characters. A null Descrizione throws here, and the catch
                // turns that into false.
                if (Descrizione.Length >= 500)
                {
                    Descrizione = Descrizione.Substring(0, 500);
                }
                Item.Descrizione = Descrizione;
                Item.DittaImprontaInformatica = DittaImprontaInformatica;
                // The return value of Item.Insert() is not checked, and the new LogConservazioneID
                // is not read back.
                Item.Insert();
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// On failure erroreRet is overwritten with the full exception text rather than appended
        /// to.
        /// </summary>
        public Boolean Update(ref String erroreRet)
        {
            string MetodoCorrente = "Update";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                DB.AS_LogConservazione Item = this.ValorizzaRecord();
                Item.Update();
                return true;
            }
            catch (Exception e)
            {
                erroreRet = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Deletes the row built from the current fields and returns false with the exception text
        /// if the delete throws.
        /// </summary>
        public Boolean Delete(ref String erroreRet)
        {
            string MetodoCorrente = "Delete";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                DB.AS_LogConservazione Item = this.ValorizzaRecord();
                Item.Delete();
                return true;
            }
            catch (Exception e)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + e.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns null when no row matches or when an exception occurs; only the exception is
        /// reported.
        /// </summary>
        public static ClsAS_LogConservazione GetByPk(int codice)
        {
            string MetodoCorrente = "GetByPk";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                DB.AS_LogConservazione objDb = DB.AS_LogConservazione.GetByPk(codice);
                if (objDb != null)
                    return ValorizzaClasseByDB(objDb);
                else
                    return null;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Metodo, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// A null result from the DB layer gives an empty collection, while an exception gives
        /// null.
        /// </summary>
        public static ClsAS_LogConservazione_Collection GetAllCollection()
        {
            string MetodoCorrente = "GetAllCollection";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                DB.AS_LogConservazione_Collection col = DB.AS_LogConservazione.GetAllCollection();
                ClsAS_LogConservazione_Collection Collection = new ClsAS_LogConservazione_Collection();
                if (col != null)
                {
                    foreach (DB.AS_LogConservazione objDb in col)
                        Collection.Add(ClsAS_LogConservazione.ValorizzaClasseByDB(objDb));
                }
                return Collection;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Metodo, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }  
        #endregion
    }

    /// <summary>
    /// A list of log entities with an extra TotaleRighePerPaginazione value for paging.
    /// </summary>
    [Serializable()]
    public class ClsAS_LogConservazione_Collection : List<ClsAS_LogConservazione>
    {
        #region Constructors

        public ClsAS_LogConservazione_Collection() : base() { }

        #endregion

        #region Virtual Properties

        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

        #endregion

    }
}
