/*
 * Represents the link between an object code, a document type and a category, with a flag for
 * automatic archiving. GetDB and ValorizzaRecordByDB translate between this object and the record
 * XMLGest_LinkOggettiCategorie_Testa, converting the flag between bool and "S"/"N".
 * chkCategorieArchiviazione and GetCategorieArchiviazione both read the data layer first. They
 * then filter with ClsUtenteVisibilita.GetPermessoUtenteCategoria, accepting any permission other
 * than NESSUNO. Errors are appended to a caller's string or reported through ClsGestioneMessaggi
 * with senderStatico.
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using DB;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// OGGETTO: Link fra le categorie e gli oggetti operabili dal servizio
    /// </summary>
    public class ClsXMLGestLinkOggettiCategorieTesta : Cls_Base
    {
        #region " Variabili Statiche
        /// <summary>
        /// Shared by every caller and null until assigned; it is the error source for the static
        /// methods.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsXMLGestLinkOggettiCategorieTesta";
        #endregion

        #region " Variabili Locali "
        private string _CodOggetto;
        private string _CodTipoDocumento;
        private int? _CodCategoria;
        /// <summary>
        /// Starts false, which ValorizzaRecordByDB writes as "N" for a fresh instance.
        /// </summary>
        private bool _ArchiviazioneAutomatica = false;
      
        #endregion

        #region " Costruttore "
        public ClsXMLGestLinkOggettiCategorieTesta()
        {
        }

        public ClsXMLGestLinkOggettiCategorieTesta(Object sender) : base(sender)
        {
        }

        #endregion

        #region " Proprietà "
        #region " CodOggetto "
        public string CodOggetto
        {
            get
            {
                return _CodOggetto;
            }
            set
            {
                _CodOggetto = value;
            }
        }
        #endregion

        #region " CodTipoDocumento "
        public string CodTipoDocumento
        {
            get
            {
                return _CodTipoDocumento;
            }
            set
            {
                _CodTipoDocumento = value;
            }
        }
        #endregion

        #region " CodCategoria "
        public int? CodCategoria
        {
            get
            {
                return _CodCategoria;
            }
            set
            {
                _CodCategoria = value;
            }
        }
        #endregion

        #region " ArchiviazioneAutomatica "
        public bool ArchiviazioneAutomatica
        {
            get
            {
                return _ArchiviazioneAutomatica;
            }
            set
            {
                _ArchiviazioneAutomatica = value;
            }
        }

        #endregion
       
        #endregion

        #region " Funzioni Private "
        /// <summary>
        /// Crea un ClsXMLGestLinkOggettiCategorie_Testata da un XMLGest_LinkOggettiCategorie_Testata
        /// </summary>
        /// <param name="t"> oggetto XMLGest_LinkOggettiCategorie_Testata da utilizzare</param>
        /// <returns>restituisce un ClsXMLGestLinkOggettiCategorie_Testata</returns>
        static private ClsXMLGestLinkOggettiCategorieTesta GetDB(XMLGest_LinkOggettiCategorie_Testa t)
        {
            string NomeFunzione = "GetDB";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsXMLGestLinkOggettiCategorieTesta dbValue = new ClsXMLGestLinkOggettiCategorieTesta();
                // Only the exact string "S" gives true; "s", "N", null or any other value gives
                // false.
                dbValue.ArchiviazioneAutomatica = t.ArchiviazioneAutomatica == "S" ? true : false; 
                dbValue.CodOggetto = t.CodOggetto;
                dbValue.CodCategoria = t.CodCategoria; 
                dbValue.CodTipoDocumento = t.CodTipoDocumento; 
                return dbValue;
            }
            catch (Exception Err)
            {
                // Reported with senderStatico because the method is static; the caller receives
                // null.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzioneChiamante, Err.ToString(), ClsStrutture.enumTipoErrore.FormalmenteCorretto);
                return null;
            }
        }

        /// <summary>
        /// Questa funzione crea un oggetto DB.XMLGest_LinkOggettiCategorie_Testata da un ClsXMLGestLinkOggettiCategorie_Testata
        /// </summary>
        /// <returns>restituisce l'oggetto XMLGest_LinkOggettiCategorie_Testata</returns>
        private XMLGest_LinkOggettiCategorie_Testa ValorizzaRecordByDB()
        {
            string NomeFunzione = "ValorizzaRecordByDB";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                XMLGest_LinkOggettiCategorie_Testa dbValue = new XMLGest_LinkOggettiCategorie_Testa();

                // Writes "S" for true and "N" for false, so a round trip through GetDB restores
                // the flag.
                dbValue.ArchiviazioneAutomatica = ArchiviazioneAutomatica  ?"S": "N" ;
                dbValue.CodOggetto = CodOggetto;
                dbValue.CodCategoria = CodCategoria;
                dbValue.CodTipoDocumento = CodTipoDocumento;


                return dbValue;
            }
            catch (Exception Err)
            {
                // Instance method, so it reports through senderPerGestore from Cls_Base.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzioneChiamante, Err.ToString(), ClsStrutture.enumTipoErrore.FormalmenteCorretto);
                return null;
            }
        }
       
        #endregion

        #region " Funzioni Pubbliche "
        /// <summary>
        /// Returns true only when a link row exists for the three keys and the category's
        /// permission is not NESSUNO. Otherwise the reason is appended to strError, which is never
        /// cleared here; each message starts with a space so repeated calls concatenate readably.
        /// </summary>
        public static bool chkCategorieArchiviazione(object par_CodOggetto, object par_CodTipoDocumento, int codcategoria, ref string strError)
        {
            string NomeFunzione = "GetCategorieArchiviazione";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {                
                // Existence is tested before permission, so a category missing from the mapping
                // yields the mapping message even if the user also lacks permission.
                if (XMLGest_LinkOggettiCategorie_Testa.GetByPk(par_CodOggetto, par_CodTipoDocumento, codcategoria) != null)
                {
                    if (ClsUtenteVisibilita.GetPermessoUtenteCategoria(codcategoria) != ClsStrutture.enumPermessi.NESSUNO)
                    {
                        return true;
                    }
                    else 
                    {
                        strError += " Categoria non visibile all'utente corrente";
                        return false;
                    }
                }
                else 
                {
                    strError += " Categoria inesistentein mappatura xml.";
                    return false;
                }
            }
            catch (Exception Err)
            {
                // Here exceptions are not passed to ClsGestioneMessaggi. The exception's ToString
                // text is appended to strError and false is returned.
                strError += Err;
                return false;
            }
        }

        /// <summary>
        /// Returns a new dictionary holding only the categories whose permission is not NESSUNO.
        /// For example, if the data layer returns categories 3 and 5 and the permission on 5 is
        /// NESSUNO, the result holds only 3. A null list from the data layer gives an empty
        /// dictionary; an exception gives null.
        /// </summary>
        public static Dictionary<int, string> GetCategorieArchiviazione(object par_CodOggetto, object par_CodTipoDocumento)
        {
            string NomeFunzione = "GetCategorieArchiviazione";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                Dictionary<int, string> list = XMLGest_LinkOggettiCategorie_Testa.GetCategorieArchiviazione(par_CodOggetto, par_CodTipoDocumento);
                Dictionary<int, string> dictAbilitato = new Dictionary<int, string>();
                if (list != null)
                {
                    foreach (KeyValuePair<int,string> item in list)
                    {
                        if (ClsUtenteVisibilita.GetPermessoUtenteCategoria(item.Key) != ClsStrutture.enumPermessi.NESSUNO)
                        {
                            // Add cannot meet a duplicate key, because keys come from another
                            // dictionary and each is visited once.
                            dictAbilitato.Add(item.Key, item.Value);
                        }
                    }
                }
                return dictAbilitato;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzioneChiamante, Err.ToString(), ClsStrutture.enumTipoErrore.FormalmenteCorretto);
                return null;
            }
        }
        #endregion
    }

    /// <summary>
    /// List of link objects plus a paging total that the caller sets; it is not derived from Count.
    /// </summary>
    [global::System.SerializableAttribute()]
    public class ClsXMLGestLinkOggettiCategorieTesta_Collection : List<ClsXMLGestLinkOggettiCategorieTesta>
    {
        #region " Variabili Locali "
        private int _totaleRighePerPaginazione = 0;
        #endregion

        #region " Costruttore "
        public ClsXMLGestLinkOggettiCategorieTesta_Collection()
        {
        }

        #endregion

        #region " Proprietà "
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
        #endregion
    }
}
