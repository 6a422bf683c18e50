/*
 * Maps the data-layer record XMLGest_LinkOggettiCategorie_Corpo to a plain object. The record
 * links an object code, a document type, a category, a category field and an XML tag. The static
 * GetCorpo overloads query the data layer through GetByTag and copy a hit through GetFromDB; on a
 * miss they return an empty instance. ValorizzaRecordByDB converts in the other direction.
 * Failures are reported through ClsGestioneMessaggi and turned into a null result. The collection
 * type adds a paging total to a list of these objects.
 */
using System;
using System.Collections.Generic;
using Utility;
using DB;
using GestoreMessaggi;

namespace GestoreFramework
{
    /// <summary>
    /// OGGETTO: ClsXMLGestLinkOggettiCategorie_Corpo
    /// </summary>
    public class ClsXMLGestLinkOggettiCategorieCorpo : Cls_Base
    {
        #region " Variabili Statiche
        /// <summary>
        /// Static, so one value is shared by every caller in the process and stays null until
        /// someone assigns it. Static methods pass it to GeneraErrore as the error source because
        /// they have no instance to use.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Combined by GetChiamante with each method's NomeFunzione to label the errors that are
        /// reported.
        /// </summary>
        private const string NomeClasse = "ClsXMLGestLinkOggettiCategorieCorpo";
        #endregion

        #region " Variabili Locali "
        private string _CodOggetto;
        private string _CodTipoDocumento;
        /// <summary>
        /// Nullable: an instance built by the parameterless constructor and never filled, as
        /// GetCorpo returns on a miss, holds null here rather than 0.
        /// </summary>
        private int? _CodCategoria;
        private int? _CodCampoCategoria;
        private string _TagXml;        
        #endregion
        
        #region " Costruttore "
        public ClsXMLGestLinkOggettiCategorieCorpo()
        {
        }

        /// <summary>
        /// Forwards sender to Cls_Base, which supplies senderPerGestore for the instance methods'
        /// error reports.
        /// </summary>
        public ClsXMLGestLinkOggettiCategorieCorpo(Object sender) : base(sender)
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

        #region " CodCampoCategoria "
        public int? CodCampoCategoria
        {
            get
            {
                return _CodCampoCategoria;
            }
            set
            {
                _CodCampoCategoria = value;
            }
        }
        #endregion

        #region " TagXml "
        public string TagXml
        {
            get
            {
                return _TagXml;
            }
            set
            {
                _TagXml = value;
            }
        }
        #endregion
        #endregion

        #region " Funzioni Private "
        /// <summary>
        /// Crea un ClsXMLGestLinkOggettiCategorie_Corpo da un XMLGest_LinkOggettiCategorie_Corpo
        /// </summary>
        /// <param name="t"> oggetto XMLGest_LinkOggettiCategorie_Corpo da utilizzare</param>
        /// <returns>restituisce un ClsXMLGestLinkOggettiCategorie_Corpo</returns>
        static private ClsXMLGestLinkOggettiCategorieCorpo GetFromDB(XMLGest_LinkOggettiCategorie_Corpo t)
        {
            string NomeFunzione = "GetDB";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsXMLGestLinkOggettiCategorieCorpo dbValue = new ClsXMLGestLinkOggettiCategorieCorpo();
                // Copies all five columns one to one with no conversion, so a null in the record
                // stays null here.
                dbValue.CodOggetto = t.CodOggetto;
                dbValue.CodTipoDocumento = t.CodTipoDocumento;
                dbValue.CodCategoria = t.CodCategoria;
                dbValue.CodCampoCategoria = t.CodCampoCategoria;
                dbValue.TagXml = t.TagXml;
                return dbValue;
            }
            catch (Exception Err)
            {
                // Reports with senderStatico because a static method has no senderPerGestore; the
                // caller then receives null.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzioneChiamante, Err.ToString(), ClsStrutture.enumTipoErrore.FormalmenteCorretto);
                return null;
            }
        }

        /// <summary>
        /// Questa funzione crea un oggetto DB.XMLGest_LinkOggettiCategorie_Corpo da un ClsXMLGestLinkOggettiCategorie_Corpo
        /// </summary>
        /// <returns>restituisce l'oggetto XMLGest_LinkOggettiCategorie_Corpo</returns>
        private XMLGest_LinkOggettiCategorie_Corpo ValorizzaRecordByDB()
        {
            string NomeFunzione = "ValorizzaRecordByDB";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Reverse of GetFromDB: builds a new record from this instance's current property
                // values.
                XMLGest_LinkOggettiCategorie_Corpo dbValue = new XMLGest_LinkOggettiCategorie_Corpo();
                dbValue.CodOggetto = CodOggetto;
                dbValue.CodTipoDocumento = CodTipoDocumento;
                dbValue.CodCategoria = CodCategoria;
                dbValue.CodCampoCategoria = CodCampoCategoria;
                dbValue.TagXml = TagXml;
                return dbValue;
            }
            catch (Exception Err)
            {
                // As an instance method it reports through senderPerGestore from Cls_Base, unlike
                // the static methods.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzioneChiamante, Err.ToString(), ClsStrutture.enumTipoErrore.FormalmenteCorretto);
                return null;
            }
        }
        #endregion

        #region " Funzioni Pubbliche "
        /// <summary>
        /// Matches on object, document type, category and tag. The arguments are typed object and
        /// forwarded unchanged to GetByTag, so any conversion or validation of them rests with the
        /// data layer.
        /// </summary>
        public static ClsXMLGestLinkOggettiCategorieCorpo GetCorpo(object par_CodOggetto, object par_CodTipoDocumento, object par_CodCategoria, object par_TagXml)
        {
            string NomeFunzione = "GetCategorieArchiviazione";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Created up front so a lookup that finds nothing returns an instance with every
                // property null instead of null. A null result comes only from a catch block, here
                // or in GetFromDB.
                ClsXMLGestLinkOggettiCategorieCorpo dbValue = new ClsXMLGestLinkOggettiCategorieCorpo();
                XMLGest_LinkOggettiCategorie_Corpo dbX = XMLGest_LinkOggettiCategorie_Corpo.GetByTag(par_CodOggetto, par_CodTipoDocumento, par_CodCategoria, par_TagXml);
                if (dbX != null)
                {
                    dbValue = GetFromDB(dbX);
                }
                return dbValue;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzioneChiamante, Err.ToString(), ClsStrutture.enumTipoErrore.FormalmenteCorretto);
                return null;
            }
        }
        /// <summary>
        /// Questa funzione restituisce il ClsXMLGestLinkOggettiCategorie_Corpo per categoria e tag XML
        /// </summary>
        ///  /// <param name="par_TagXml">Tag XML: vedere documentazione</param>
        ///  /// <param name="par_CodCategoria">Codide categoria interno.</param>
        /// <returns> restituisce un oggetto ClsXMLGestLinkOggettiCategorie_Corpo </returns>
        public static ClsXMLGestLinkOggettiCategorieCorpo GetCorpo(object par_CodCategoria, object par_TagXml)
        {
            // Same flow as the four-argument overload, but the lookup uses only category and tag,
            // through the two-argument GetByTag.
            string NomeFunzione = "GetCategorieArchiviazione";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsXMLGestLinkOggettiCategorieCorpo dbValue = new ClsXMLGestLinkOggettiCategorieCorpo();
                XMLGest_LinkOggettiCategorie_Corpo dbX = XMLGest_LinkOggettiCategorie_Corpo.GetByTag(par_CodCategoria, par_TagXml);
                if (dbX != null)
                {
                    dbValue = GetFromDB(dbX);
                }
                return dbValue;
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
    /// List of link objects that also carries a paging total set by whoever fills it.
    /// </summary>
    [global::System.SerializableAttribute()]
    public class ClsXMLGestLinkOggettiCategorieCorpo_Collection : List<ClsXMLGestLinkOggettiCategorieCorpo>
    {
        #region " Variabili Locali "
        /// <summary>
        /// Kept separately from Count and never derived from it: it starts at 0 and holds whatever
        /// the caller assigns, so it can describe a larger result than the list holds.
        /// </summary>
        private int _totaleRighePerPaginazione = 0;
        #endregion

        #region " Costruttore "
        public ClsXMLGestLinkOggettiCategorieCorpo_Collection()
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
