using AccessoDB;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using Utility;

namespace GestoreFramework
{
    #region Classe "ClsBarcodeTranscodifiche"
    public class ClsBarcodeTranscodifiche : Cls_Base
    {
        /// <summary>
        /// Nome Classe (uso interno)
        /// </summary>
        private const string NomeClasse = "ClsBarcodeTranscodifiche";/// <summary>
        /// Enumerazione delle varie tipologie di transcodifiche
        /// </summary>
        public enum enumTipologieTranscodifiche
        {
            TRANSCODIFICA_TIPORK = 0,
            TRANSCODIFICA_SERIE,
        }
        #region Dichiarazioni

        int _Id;
        string _Tipo;
        string _StringaDaSostituire;
        string _StringaSostitutiva;
        #endregion

        #region inizializzazione

        public ClsBarcodeTranscodifiche()
            : base()
        {
        }
        public ClsBarcodeTranscodifiche(object sender)
            : base(sender)
        {
        }

        #endregion

        #region Proprietà

        public int Id
        {
            get { return _Id; }
            set { _Id = value; }
        }
        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }
		public string StringaDaSostituire
        {
            get { return _StringaDaSostituire; }
            set { _StringaDaSostituire = value; }
        }
		public string StringaSostitutiva
        {
            get { return _StringaSostitutiva; }
            set { _StringaSostitutiva = value; }
        }

        #endregion

        /// <summary>
        /// <para>Metodo che permette, data la stringa che sta all'interno di un barcode, e il tipo di oggetto a cui
        ///       la stringa fa riferimento, di fare le eventuali trasformazioni, in letture/scritture, per effettuare
        ///       le associazioni/caricamenti/... sui codici "normalizzati". </para>
        /// <para>Ad esempio, nella numerazione degli ordini, la serie di alcuni oggetti può essere formata da più di un carattere:
        ///       l'indicazione nel barcode della serie potrebbe quindi essere: A1 … C1 (cioè mappo la serie lettere con numeri) e quando devo
        ///       recuperare il dato per le successive operazioni trasformo i numeri in serie di lettere (reale serie ordini)</para>
        /// </summary>
        /// <param name="bDecodifica">Se volgio recuperare le numerazioni a seconda dell'oggetto</param>
        /// <param name="tipoTranscodifica">Indico il tipo di transcodifica da applicare</param>
        /// <param name="partialStringBarcode_Input">Stringa da elaborare</param>
        /// <param name="bSostituzioniEffettuate">TRUE: ci sono sostituzioni nella stringa data</param>
        /// <param name="partialStringBarcode_Output">Stringa restituita con le trovate sostituzioni</param>
        /// <returns></returns>
        public bool StringaSostitutivaInBarcode(
            bool bDecodifica, 
            enumTipologieTranscodifiche tipoTranscodifica, 
            string partialStringBarcode_Input, 
            ref bool bSostituzioniEffettuate, 
            ref string partialStringBarcode_Output)
        {
            String sTipoTranscodifica = "";

            //Inizializzo
            string Metodo = "StringaSostitutivaInBarcode_Codifica";
            string strRisultato = GetChiamante(NomeClasse, Metodo);

            try
            {
                partialStringBarcode_Output = partialStringBarcode_Input;
                bSostituzioniEffettuate = false;

                switch (tipoTranscodifica)
                {
                    case enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK:
                        sTipoTranscodifica = "T";
                        break;
                    case enumTipologieTranscodifiche.TRANSCODIFICA_SERIE:
                        sTipoTranscodifica = "S";
                        break;
                    default:
                        break;
                }

                //Recupero le sostituzioni da effettuare (a partire dal codice che mi dicono di effettuare) 
                DB.Barcode_Transcodifiche_Collection collection = DB.Barcode_Transcodifiche.GetByTipo(sTipoTranscodifica);

                //Se ci sono sostituzioni
                if (collection != null)
                {
                    //Le faccio
                    foreach (DB.Barcode_Transcodifiche elemento in collection)
                    {
                        //Controllo se devo codificare o se posso decodificare
                        if (bDecodifica == false)
                        {
                            partialStringBarcode_Output =
                                partialStringBarcode_Output.Replace(elemento.StringaDaSostituire, elemento.StringaSostitutiva);
                        }
                        else
                        {
                            partialStringBarcode_Output =
                                partialStringBarcode_Output.Replace(elemento.StringaSostitutiva, elemento.StringaDaSostituire);
                        }
                    }
                    
                    //Se ho effettuato operazioni segnalo il fatto (mi torna utile in qualche altra funzione)
                    if (partialStringBarcode_Output != partialStringBarcode_Input)
                    {
                        bSostituzioniEffettuate = true;
                    }
                }

               return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strRisultato, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return false;
            }
        }


        #region Struttura Per La gestione della collezione in ricerca

        /// <summary>
        /// Nome struttura "Barcode_Transcodifiche_Collection" :
        ///  Struttura (collection) della classe "ClsBarcodeTranscodifiche"
        ///  Con l'aggiunta di:
        ///     int _totaleRighePerPaginazione: totale record da utilizzare per le pagine
        /// </summary>
        [Serializable]
        public class Barcode_Transcodifiche_Collection : List<ClsBarcodeTranscodifiche>
        {
            int _totaleRighePerPaginazione;
            public Barcode_Transcodifiche_Collection()
                : base()
            {
            }
            public int TotaleRighePerPaginazione
            {
                get { return this._totaleRighePerPaginazione; }
                set { this._totaleRighePerPaginazione = value; }
            }
        }

        #endregion
    }
    #endregion
}
