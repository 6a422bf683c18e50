/*
 * Holds one mapping between a category, one of its fields and an XML tag, copied from the record
 * XMLGest_MappaturaTagFiltri_CampiCategorie. GetCorpo queries by category and tag through
 * GetByCodCat_tag and copies a hit through GetFromDB; otherwise it returns an instance whose three
 * properties are null. Null comes back only from a catch block after the exception has been
 * reported with senderStatico. ValorizzaRecordByDB builds the record from an instance, and the
 * collection type adds a paging total to a list of mappings.
 */
using System;
using System.Collections.Generic;
using Utility;
using DB;
using GestoreMessaggi;
namespace GestoreFramework
{
    /// <summary>
    /// OGGETTO: ClsXMLGestMappaturaTagFiltriCampiCategorie
    /// </summary>
    public class ClsXMLGestMappaturaTagFiltriCampiCategorie : Cls_Base
    {
        #region " Variabili Statiche
        /// <summary>
        /// Shared by every caller and null until assigned; static methods report errors against it.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsXMLGestMappaturaTagFiltriCampiCategorie";
        #endregion

        #region " Variabili Locali "
        /// <summary>
        /// Nullable, so an instance GetCorpo returns on a miss reads null here rather than 0.
        /// </summary>
        private int? _CodCategoria;               
        private int? _CodCampoCategoria;
        private string _TagXml;
        
        #endregion
        #region " Proprietà "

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

        #region " Costruttore "
        public ClsXMLGestMappaturaTagFiltriCampiCategorie()
        {
        }

        /// <summary>
        /// Forwards sender to Cls_Base, the source of senderPerGestore used by ValorizzaRecordByDB.
        /// </summary>
        public ClsXMLGestMappaturaTagFiltriCampiCategorie(Object sender) : base(sender)
        {
        }
        #endregion

        #region " Funzioni Private "
        /// <summary>
        /// Crea un ClsXMLGestMappaturaTagFiltriCampiCategorie da un XMLGest_MappaturaTagFiltri_CampiCategorie
        /// </summary>
        /// <param name="t"> oggetto XMLGest_MappaturaTagFiltri_CampiCategorie da utilizzare</param>
        /// <returns>restituisce un ClsXMLGestMappaturaTagFiltriCampiCategorie</returns>
        static private ClsXMLGestMappaturaTagFiltriCampiCategorie GetFromDB(XMLGest_MappaturaTagFiltri_CampiCategorie t)
        {
            string NomeFunzione = "GetFromDB";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsXMLGestMappaturaTagFiltriCampiCategorie dbValue = new ClsXMLGestMappaturaTagFiltriCampiCategorie();
                
                // Straight copy of the three columns with no conversion; order of assignment does
                // not matter.
                dbValue.CodCampoCategoria = t.CodCampoCategoria;
                dbValue.CodCategoria = t.CodCategoria;
                dbValue.TagXml = t.TagXml;
                return dbValue;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzioneChiamante, Err.ToString(), ClsStrutture.enumTipoErrore.FormalmenteCorretto);
                return null;
            }
        }

        /// <summary>
        /// Questa funzione crea un oggetto DB.XMLGest_MappaturaTagFiltri_CampiCategorie da un ClsXMLGestMappaturaTagFiltriCampiCategorie
        /// </summary>
        /// <returns>restituisce l'oggetto XMLGest_MappaturaTagFiltri_CampiCategorie</returns>
        private XMLGest_MappaturaTagFiltri_CampiCategorie ValorizzaRecordByDB()
        {
            string NomeFunzione = "ValorizzaRecordByDB";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Reverse of GetFromDB, built from this instance's current values.
                XMLGest_MappaturaTagFiltri_CampiCategorie dbValue = new XMLGest_MappaturaTagFiltri_CampiCategorie();
                dbValue.CodCampoCategoria = CodCampoCategoria;
                dbValue.CodCategoria = CodCategoria;
                dbValue.TagXml = TagXml;
                return dbValue;
            }
            catch (Exception Err)
            {
                // Instance method, so the error goes through senderPerGestore rather than
                // senderStatico.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzioneChiamante, Err.ToString(), ClsStrutture.enumTipoErrore.FormalmenteCorretto);
                return null;
            }
        }
        #endregion
        #region " Funzioni Pubbliche "
        public static ClsXMLGestMappaturaTagFiltriCampiCategorie GetCorpo(object par_CodCategoria, object par_TagXml)
        {
            string NomeFunzione = "GetCategorieArchiviazione";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Pre-created so a miss returns an empty instance; callers tell a miss from a
                // failure by null only coming from a catch block.
                ClsXMLGestMappaturaTagFiltriCampiCategorie dbValue = new ClsXMLGestMappaturaTagFiltriCampiCategorie();
                // Both keys are typed object and passed unchanged, so their conversion and
                // matching rules belong to GetByCodCat_tag.
                XMLGest_MappaturaTagFiltri_CampiCategorie dbX = XMLGest_MappaturaTagFiltri_CampiCategorie.GetByCodCat_tag(par_CodCategoria, par_TagXml);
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
    /// List of mappings plus a paging total, independent of Count, that starts at 0 and holds
    /// whatever the caller sets.
    /// </summary>
    [global::System.SerializableAttribute()]
    public class ClsXMLGestMappaturaTagFiltriCampiCategorie_Collection : List<ClsXMLGestMappaturaTagFiltriCampiCategorie>
    {
        #region " Variabili Locali "
        private int _totaleRighePerPaginazione = 0;
        #endregion

        #region " Costruttore "
        public ClsXMLGestMappaturaTagFiltriCampiCategorie_Collection()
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
