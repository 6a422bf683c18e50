using System;
using GestoreMessaggi;
using Utility;
using AccessoDB;

namespace GestoreFramework
{
    #region Classe "ClsBarcodeUtility"

    public class ClsBarcodeUtility:Cls_Base
    {
        /// <summary>
        /// Nome Classe (uso interno)
        /// </summary>
        private const string NomeClasse = "ClsBarcodeUtility";
        
        #region Inizializzazioni

        public ClsBarcodeUtility() : base() { }
        public ClsBarcodeUtility(object sender) : base(sender) { }

        #endregion


        private enum enumOggettiGestionaleBarcode 
        {
            ANAGRAFE_CLIENTI = 0,
            ANAGRAFE_MAGAZZINO,
            COMMESSE,
            DOCUMENTI_MAGAZZINO,
            ORDINI,
            PRIMA_NOTA,
            ANAGRAFE_AGENTI,
            CENTRI,
            ANAGRAFE_CESPITI,
            VETTORI,
            CRM_OFFERTE,
            CRM_LEADS,
            CRM_OPPORTUNITA,
            CRM_ATTIVITA,
            CS_CONTRATTI
        }

        private static bool GetStringaBarcode(enumOggettiGestionaleBarcode oggetto, string [] dati, ref string stringaPerBarcode, ref string strErrori)
        {
            //Inizializzo
            string Metodo = "GetStringaBarcode";
            string strRisultato = GetChiamante(NomeClasse, Metodo);

            strErrori = "";

            //Devo ricavare il codice all'oggetto del gestionale che mi interessa
            string sCodOggetto = "";
            switch (oggetto)
            {
                case enumOggettiGestionaleBarcode.ANAGRAFE_CLIENTI:
                    sCodOggetto = "ANAGRAFE_CLIENTI";
                    break;
                case enumOggettiGestionaleBarcode.ANAGRAFE_MAGAZZINO:
                    sCodOggetto = "ANAGRAFE_MAG";
                    break;
                case enumOggettiGestionaleBarcode.COMMESSE:
                    sCodOggetto = "COMMESSE";
                    break;
                case enumOggettiGestionaleBarcode.DOCUMENTI_MAGAZZINO:
                    sCodOggetto = "DOC_MAG";
                    break;
                case enumOggettiGestionaleBarcode.ORDINI:
                    sCodOggetto = "ORDINI";
                    break;
                case enumOggettiGestionaleBarcode.PRIMA_NOTA:
                    sCodOggetto = "PRIMA_NOTA";
                    break;
                case enumOggettiGestionaleBarcode.ANAGRAFE_AGENTI:
                    sCodOggetto = "AGENTI";
                    break;
                case enumOggettiGestionaleBarcode.CENTRI:
                    sCodOggetto = "CENTRO_DI_COSTO";
                    break;
                case enumOggettiGestionaleBarcode.ANAGRAFE_CESPITI:
                    sCodOggetto = "ANAGRAFE_CESPITI";
                    break;
                case enumOggettiGestionaleBarcode.VETTORI:
                    sCodOggetto = "VETTORI";
                    break;
                case enumOggettiGestionaleBarcode.CRM_OFFERTE:
                    sCodOggetto = "CRM_OFFERTE";
                    break;
                case enumOggettiGestionaleBarcode.CRM_LEADS:
                    sCodOggetto = "CRM_LEADS";
                    break;
                case enumOggettiGestionaleBarcode.CRM_OPPORTUNITA:
                    sCodOggetto = "CRM_OPPORT";
                    break;
                case enumOggettiGestionaleBarcode.CRM_ATTIVITA:
                    sCodOggetto = "CRM_ATTIVITA";
                    break;
                case enumOggettiGestionaleBarcode.CS_CONTRATTI:
                    sCodOggetto = "CS_CONTRATTI";
                    break;
                default:
                    break;
            }

            string sCodStringaBarcode = "";
            //Prima di tutto cerco di vedere se ci sono delle personalizzazioni per l'oggetto che mi interessa 
            DB.Barcode_CodificaOggetti trovato = DB.Barcode_CodificaOggetti.GetByPk(sCodOggetto);
            if (trovato != null)
            {
                sCodStringaBarcode = trovato.CodicePerBarcode;
            }

            //Controllo il fatto che riesco ad aver trovato qualcosa di utile
            if (sCodStringaBarcode.Trim() == "")
            {
                strErrori = "Non trovata la stringa barcode che identifica l'oggetto";
                return false;
            }


            // composizione del risultato :
            string sDati = "";
            for (int i = 0; i < dati.Length; i++)
            {
                sDati += dati[i];
            }

            stringaPerBarcode = "NTSP" + sCodStringaBarcode + sDati;

            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un cliente / fornitore specifico.</para>
        /// </summary>
        /// <param name="codClienteFornitore">Codice cliente/fornitore</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_CliForn(
            int codClienteFornitore,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string numeroFormattato = "";


            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_CliForn";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = codClienteFornitore.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il codice cliente/fornitore: " + codClienteFornitore.ToString() + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.ANAGRAFE_CLIENTI,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }



        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un articolo specifico.</para>
        /// </summary>
        /// <param name="codArticolo">Codice dell'articolo</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_Articoli(
            string codArticolo,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string codArticoloFormattato = "";


            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_Articoli";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            codArticoloFormattato = codArticolo;
            if (codArticoloFormattato.Length > 18)
            {
                strErrori = "Il codice articolo: " + codArticolo + " è più lungo di 18 caratteri";
                return false;
            }

            // gestione riempimento: a dx con " ":

            string[] dati = new string[1];

            dati[0] = new string(' ', 18 - codArticoloFormattato.Length) + codArticoloFormattato;

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.ANAGRAFE_MAGAZZINO,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }
            return true;
        }


        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un contratti specifico.</para>
        /// </summary>
        /// <param name="numero">Numero contratto</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_Cs_Contratti(
            int numero,
            ref string stringaPerBarcode,
            ref string strErrori)

        {
            string numeroFormattato = "";


            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_Ordini";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = numero.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il numero contatto: " + numero + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.CS_CONTRATTI,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }



        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un ordine specifico.</para>
        /// </summary>
        /// <param name="tipork">Tipo autonumerazzione</param>
        /// <param name="anno">Anno documento</param>
        /// <param name="serie">Serie documento</param>
        /// <param name="numero">Numero documento</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_Ordini(
            string tipork,
            int anno,
            string serie,
            int numero,
            ref string stringaPerBarcode,
            ref string strErrori)

        {
			
			 string numeroFormattato = "";
			
			           
            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_Ordini";
            string strRisultato = GetChiamante(NomeClasse, Metodo);
            

            //Mapping del TIPORK e SERIE per eventuali personalizzazioni (devo utilizzare i codici da mettere nel barcode)
            bool SostEffettuata = false;
            ClsBarcodeTranscodifiche mapping = new ClsBarcodeTranscodifiche();
            if (mapping.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, 
                                                    tipork, ref SostEffettuata, ref tipork) == false)
            {
                return false;
            }
            if (mapping.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, 
                                                    serie, ref SostEffettuata, ref serie) == false)
            {
                return false;
            }

			
			//Formatto il numero
            numeroFormattato = numero.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il numero ordine: " + numero + " è più lungo di 9 caratteri";
                return false;
            }

            //Controllo se l'utente ha utilizzato serie a tre caratteri: in tal caso non devo utilizzare
            //                                                           i primi due caratteri dell'anno (riduco di 2 la stampa per riga di barcode)
            short numCaratteriAnno = 4;
            if (ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri)
            {
                numCaratteriAnno = 2;
                //Devo tagliare (se ci sono) le prime due cifre dell'anno
                anno = Convert.ToInt16(anno.ToString().Substring(2, 2));
                serie = serie.PadRight(3, ' ');
            }
            
            
            // gestione riempimento: a dx con 0, altrimenti: tranne serie... (a sx con " ")

            string[] dati = new string[4];

            dati[0] = tipork;
            dati[1] = anno.ToString().PadLeft(numCaratteriAnno, '0');
            dati[2] = serie;
            dati[3] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;



            // composizione del risultato :  
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.ORDINI,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un documento di magazzino specifico.</para>
        /// </summary>
        /// <param name="tipork">Tipo autonumerazzione</param>
        /// <param name="anno">Anno documento</param>
        /// <param name="serie">Serie documento</param>
        /// <param name="numero">Numero documento</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_DocMag(
            string tipork,
            int anno,
            string serie,
            int numero,
            ref string stringaPerBarcode,
            ref string strErrori)
        
        {
			
			 string numeroFormattato = "";
			
			           
            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_DocMag";
            string strRisultato = GetChiamante(NomeClasse, Metodo);
            

            //Mapping del TIPORK e SERIE per eventuali personalizzazioni (devo utilizzare i codici da mettere nel barcode)
            bool SostEffettuata = false;
            ClsBarcodeTranscodifiche mapping = new ClsBarcodeTranscodifiche();
            if (mapping.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK, 
                                                    tipork, ref SostEffettuata, ref tipork) == false)
            {
                return false;
            }
            if (mapping.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE, 
                                                    serie, ref SostEffettuata, ref serie) == false)
            {
                return false;
            }

            
            //Formatto il numero
            numeroFormattato = numero.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il numero documento di magazzino: " + numero + " è più lungo di 9 caratteri";
                return false;
            }

            //Controllo se l'utente ha utilizzato serie a tre caratteri: in tal caso non devo utilizzare
            //                                                           i primi due caratteri dell'anno (riduco di 2 la stampa per riga di barcode)
            short numCaratteriAnno = 4;
            if (ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri)
            {
                numCaratteriAnno = 2;
                //Devo tagliare (se ci sono) le prime due cifre dell'anno
                anno = Convert.ToInt16(anno.ToString().Substring(2, 2));
                serie = serie.PadRight(3, ' ');
            }

            // gestione riempimento: a dx con 0, altrimenti: tranne serie... (a sx con " ")
            string[] dati = new string[4];
            dati[0] = tipork;
            dati[1] = anno.ToString().PadLeft(numCaratteriAnno, '0');
            dati[2] = serie;
            dati[3] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;


            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.DOCUMENTI_MAGAZZINO,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per una prima nota specifica.</para>
        /// </summary>
        /// <param name="data">Data registrazione</param>
        /// <param name="numero">Numero documento</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_PrimaNota(
            DateTime data,
            int numero,
            ref string stringaPerBarcode,
            ref string strErrori)

        {
            string numeroFormattato = "";


            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_PrimaNota";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = numero.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il numero registrazione: " + numero + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[2];
            dati[0] = data.ToString("ddMMyyyy");
            dati[1] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;


            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.PRIMA_NOTA,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per una commessa specifico.</para>
        /// </summary>
        /// <param name="codCommessa">Codice commessa</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_Commesse(
            int codCommessa,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string numeroFormattato = "";

            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_Commesse";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = codCommessa.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il numero commessa: " + codCommessa.ToString() + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;

            // composizione del risultato :
  

            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.COMMESSE,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un agente specifico.</para>
        /// </summary>
        /// <param name="codAgente">Codice dell'agente</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_Agenti(
            int codAgente,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string numeroFormattato = "";


            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_Agenti";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = codAgente.ToString();
            if (numeroFormattato.Length > 5)
            {
                strErrori = "Il numero agente: " + codAgente.ToString() + " è più lungo di 5 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 5 - numeroFormattato.Length) + numeroFormattato;

            // composizione del risultato :

            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.ANAGRAFE_AGENTI,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }


        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un centro di costo specifico.</para>
        /// </summary>
        /// <param name="codCentro">Codice del centro</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_Centri(
            int codCentro,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string numeroFormattato = "";


            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_Centri";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = codCentro.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il codice centro: " + codCentro.ToString() + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.CENTRI,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un cespite specifico.</para>
        /// </summary>
        /// <param name="codCespite">Codice del cespite</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_Cespiti(
            int codCespite,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string numeroFormattato = "";


            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_Cespiti";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = codCespite.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il codice cespite: " + codCespite.ToString() + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.ANAGRAFE_CESPITI,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un vettore specifico.</para>
        /// </summary>
        /// <param name="codVettore">Codice del vettore</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_Vettori(
            int codVettore,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string numeroFormattato = "";


            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_Vettori";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = codVettore.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il codice vettore: " + codVettore.ToString() + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.VETTORI,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }





        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per una offerta specifica.</para>
        /// </summary>
        /// <param name="tipork">Tipo autonumerazzione</param>
        /// <param name="anno">Anno documento</param>
        /// <param name="serie">Serie documento</param>
        /// <param name="numero">Numero documento</param>
        /// <param name="versione">Versione offerta</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_CRM_Offerte(
            string tipork,
            int anno,
            string serie,
            int numero,
            int versione,
            ref string stringaPerBarcode,
            ref string strErrori)

        {
            string numeroFormattato = "";
            string versioneFormattato = "";


            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_CRM_Offerte";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Mapping del TIPORK e SERIE per eventuali personalizzazioni (devo utilizzare i codici da mettere nel barcode)
            bool SostEffettuata = false;
            ClsBarcodeTranscodifiche mapping = new ClsBarcodeTranscodifiche();
            if (mapping.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK,
                                                    tipork, ref SostEffettuata, ref tipork) == false)
            {
                return false;
            }
            if (mapping.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE,
                                                    serie, ref SostEffettuata, ref serie) == false)
            {
                return false;
            }

            //Formatto il numero e la versione
            if (Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia() == false)
            {
                numeroFormattato = numero.ToString();
                if (numeroFormattato.Length > 6)
                {
                    strErrori = "Il numero offerta: " + numero + " è più lungo di 6 caratteri";
                    return false;
                }

                versioneFormattato = versione.ToString();
                if (versioneFormattato.Length > 3)
                {
                    strErrori = "Il numero versione offerta: " + versione + " è più lungo di 3 caratteri";
                    return false;
                }
            }
            else
            {
                numeroFormattato = numero.ToString();
                if (numeroFormattato.Length > 7)
                {
                    strErrori = "Il numero offerta: " + numero + " è più lungo di 7 caratteri";
                    return false;
                }

                versioneFormattato = versione.ToString();
                if (versioneFormattato.Length > 2)
                {
                    strErrori = "Il numero versione offerta: " + versione + " è più lungo di 2 caratteri";
                    return false;
                }
            }

            //Controllo se l'utente ha utilizzato serie a tre caratteri: in tal caso non devo utilizzare
            //                                                           i primi due caratteri dell'anno (riduco di 2 la stampa per riga di barcode)
            short numCaratteriAnno = 4;
            if (ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri)
            {
                numCaratteriAnno = 2;
                //Devo tagliare (se ci sono) le prime due cifre dell'anno
                anno = Convert.ToInt16(anno.ToString().Substring(2, 2));
                serie = serie.PadRight(3, ' ');
            }

            // gestione riempimento: a dx con 0, altrimenti: tranne serie... (a sx con " ")
            string[] dati = new string[5];
            dati[0] = tipork;
            dati[1] = anno.ToString().PadLeft(numCaratteriAnno, '0');
            dati[2] = serie;
            if (Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia() == false)
            {
                dati[3] = new string('0', 6 - numeroFormattato.Length) + numeroFormattato;
                dati[4] = new string('0', 3 - versioneFormattato.Length) + versioneFormattato;
            }
            else
            {
                dati[3] = new string('0', 7 - numeroFormattato.Length) + numeroFormattato;
                dati[4] = new string('0', 2 - versioneFormattato.Length) + versioneFormattato;
            }

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.CRM_OFFERTE,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un lead specifico.</para>
        /// </summary>
        /// <param name="lead">Lead da inserire nel barcode</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_CRM_Leads(
            int lead,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string stringaLead = "";

            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_CRM_Leads";
            string strRisultato = GetChiamante(NomeClasse, Metodo);

            //Formatto il numero
            stringaLead = lead.ToString();
            if (stringaLead.Length > 9)
            {
                strErrori = "Il codice lead: " + lead.ToString() + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 9 - stringaLead.Length) + stringaLead;

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.CRM_LEADS,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }


        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un opportunità specifica.</para>
        /// </summary>
        /// <param name="codOpportunita">Codice opportunità</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_CRM_Opportunita(
            int codOpportunita,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string numeroFormattato = "";

            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_CRM_Opportunita";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = codOpportunita.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il codice opportunità: " + codOpportunita.ToString() + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.CRM_OPPORTUNITA,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un attività specifica.</para>
        /// </summary>
        /// <param name="codAttivita">Codice attività</param>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_CRM_Attivita(
            int codAttivita,
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            string numeroFormattato = "";

            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_CRM_Attivita";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Formatto il numero
            numeroFormattato = codAttivita.ToString();
            if (numeroFormattato.Length > 9)
            {
                strErrori = "Il codice attività: " + codAttivita.ToString() + " è più lungo di 9 caratteri";
                return false;
            }

            // gestione riempimento: a dx con 0:
            string[] dati = new string[1];
            dati[0] = new string('0', 9 - numeroFormattato.Length) + numeroFormattato;

            // composizione del risultato :
            if (!GetStringaBarcode(
                enumOggettiGestionaleBarcode.CRM_ATTIVITA,
                dati,
                ref stringaPerBarcode, ref strErrori))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che costruisce la stringa per il barcode cui bisogna far riferimento quando si deve stampare un codice a barre
        ///       per un oggetto "nuovo"</para>
        /// </summary>
        /// <param name="stringaPerBarcode">Stringa generata per il barcode</param>
        /// <param name="strErrori">Eventuali errori riscontrati nello svolgimento della funzione</param>
        /// <returns></returns>
        public static bool CosruisciStringaPerBarcode_Generica(
            ref string stringaPerBarcode,
            ref string strErrori)
        {
            //Inizializzo
            string Metodo = "CosruisciStringaPerBarcode_Generica";
            string strRisultato = GetChiamante(NomeClasse, Metodo);

            //variabili di comodo
            int nextBarcodeIdx = 000000000;

            // composizione del risultato :

            // per prima cosa, recupero il successivo indice barcode gen.
            if (!DB.Barcode_Parametri.GetProgressivoBarcodeGenerico(ref nextBarcodeIdx)) { return false; }

            // riempimento: a dx con 0 (9 car):
            string numeroFormattato = new string('0', 9 - nextBarcodeIdx.ToString().Length) + nextBarcodeIdx.ToString();
            stringaPerBarcode = "NTSP#" + numeroFormattato;

            
            return true;
        }


        /// <summary>
        /// <para>Metodo che restituisce la percentuale di tollerenza che bisogna utilizzare quando dopo il calcolo del numero di copie da fare, il
        ///       numero risulterebbe non intero (5 pagine al 35% = 1.75 pagine(cioè 2 facce di fogli - troppo. E' una tollerenza)</para>
        ///       ATTENZIONE: si può facoltativamente utilizzare questa funzione dato che se noi effettuiamo un arrotondamento per eccesso potremmo stampare
        ///       troppe "facciate di foglio" (vedi esempio prima). Questa è un'assunzione - la validità / o meno è demandata al lettore / utilizzatore. 
        /// </summary>
        /// <param name="percTolleranza">Percentuale di tolleranza</param>
        /// <param name="strErrori">Eventuali errori</param>
        /// <returns></returns>
        public static bool GetPercentualeTolleranza(
            ref double percTolleranza,
            ref string strErrori)
        {

            //Inizializzo
            string Metodo = "GetPercentualeTolleranza";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            //Prima di tutto cerco di vedere se ci sono personalizzazioni (utilizzo una costante - memorizzata nel db - teorica; deve essere impostata in fase di prima
            //         installazione pacchetto). Se il numero non è settato significa che non c'è limitazione. (0 - 99%)
            DB.Barcode_Parametri trovato = DB.Barcode_Parametri.GetByPk(1);
            if (trovato != null)
            {
                percTolleranza = (double)trovato.PercentualeTolleranza.Value;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che restituisce il numero massimo di pagine da indicare quando si richiede la stampa del barcode secondario.</para>
        /// </summary>
        /// <param name="numeroMaxPagine">Massimo numero pagine</param>
        /// <param name="strErrori">Eventuali errori</param>
        /// <returns></returns>
        public static bool GetNumeroMassimoPagine(
            ref Int16 numeroMaxPagine,
            ref string strErrori)
        {

            //Inizializzo
            string Metodo = "GetNumeroMassimoPagine";
            string strRisultato = GetChiamante(NomeClasse, Metodo);


            // prima di tutto cerco di vedere se ci sono personalizzazioni (utilizzo una costante - memorizzata nel db - teorica; deve essere impostata in fase di prima
            // installazione pacchetto). Se il numero non è settato significa che non c'è limitazione. ( [nn indicato] pagine)
            DB.Barcode_Parametri trovato = DB.Barcode_Parametri.GetByPk(1);
            if (trovato != null)
            {
                numeroMaxPagine = trovato.NN_NumeroMassimoPagine;
            }

            return true;
        }

        /// <summary>
        /// <para>Metodo che recupera il codice dell'oggetto racchiuso nel codice a barre (partendo dal codice racchiuso nel codice a barre)</para>
        /// </summary>
        /// <param name="codiceBarcode">Codice del barcode</param>
        /// <param name="codiceOggettoBus">Codice dell'oggetto recuperato (se trovato)</param>
        /// <param name="bTrovato">TRUE: oggetto trovato</param>
        /// <returns></returns>
        public bool GetCodiceOggettoGestionaleDatoCodiceBarcode(string codiceBarcode, ref string codiceOggettoBus, ref bool bTrovato)
        {
            //Inizializzo
            string Metodo = "GetCodiceOggettoGestionaleDatoCodiceBarcode";
            string strRisultato = GetChiamante(NomeClasse, Metodo);

            try
            {
                return new DB.Barcode_CodificaOggetti().GetCodiceOggettoGestionaleDatoCodiceBarcode(codiceBarcode, ref codiceOggettoBus, ref bTrovato);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strRisultato, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                return false;
            }
        }
    }

    #endregion
}
