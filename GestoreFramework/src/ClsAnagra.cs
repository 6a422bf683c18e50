/*
 * Looks up anagra records in the database of the business company set in
 * ClsFramework.AziendaBusiness. One static method queries by email addresses, and another reports
 * a record's an_tipo. Both check that setting first, and when it is the empty string they return
 * an empty result or an error message instead of querying.
 */
using System;
using System.Collections.Generic;
using Utility;


namespace GestoreFramework
{
  public  class ClsAnagra : Cls_Base
    {
        private const string NomeClasse = "ClsAnagra";

        private static Object senderStatico;
       
        #region Constructors

        public ClsAnagra()
        {
        }
        public ClsAnagra(Object sender)
            : base(sender)
        {

        }
        #endregion
        /// <summary>
        /// Metodo statico che esegue la query nel DB dell'azienda business associata
        /// </summary>
        /// <param name="lstEmail">lista di indirizzi email</param>
        /// <returns>Restituisce una lista con gli indirizzi email trovati</returns>
        public static List<string> GetAnagraficaByIndirizzoEmail(List<string> lstEmail)
        {
            
                String AziendaBusiness = ClsFramework.AziendaBusiness;
                List<string> lstEmailTrovate = new List<string>();
                // Only the exact empty string skips the query and returns the empty list; any
                // other value, null included, is handed to
                // DB.anagra.GetAnagraficaByIndirizzoEmail.
                if (AziendaBusiness != string.Empty)
                {
                    
                    lstEmailTrovate =
                        DB.anagra.GetAnagraficaByIndirizzoEmail(lstEmail,AziendaBusiness);
                }
                return lstEmailTrovate;
           
        }

        /// <summary>
        /// Returns true and writes the record's an_tipo into tipoOggetto, or returns false with a
        /// message in msgErrore. On failure tipoOggetto keeps its incoming value, and on success
        /// msgErrore is left as the caller passed it.
        /// </summary>
        public bool TipologiaOggettoAnagrafeClientiFornitori(string codditt, int conto, ref string tipoOggetto, ref string msgErrore)
        {
            String AziendaBusiness = ClsFramework.AziendaBusiness;
            if (AziendaBusiness == string.Empty)
            {

                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            DB.anagra recanagra = DB.anagra.GetByPk(codditt, conto, AziendaBusiness);

            if (recanagra == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            tipoOggetto = recanagra.an_tipo;
            return true;
        }

        #region Classe di tipo collection

        /// <summary>
        /// Classe di tipo collection, eredita tutto dalla classe List
        /// </summary>
        [Serializable()]
        public class ClsAnagra_Collection : System.Collections.Generic.List<ClsAnagra>
        {
            private int _totaleRighePerPaginazione;
            public ClsAnagra_Collection()
            {

            }
            public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
}
