/*
 * Maps DB.FE_TipoDocumento records to ClsFE_TipoDocumento objects and back. It offers lookups by
 * id and by code plus serie, a check for series, and extraction of a serie from an invoice XML.
 * Lookups convert through GetFE_TipoDocumentoByDb, report exceptions through ClsGestioneMessaggi
 * and return null or false. EstraiSerie reads the document Numero, chooses an extraction rule from
 * Cls_FE_SoggettiEmittenti, loads its Cls_FE_Campi_Import settings and trims the number by
 * separator or by length. Update writes the current instance back through ValorizzaRecord.
 */
using System;
using AccessoDB;
using GestoreMessaggi;
using Utility;
using System.Xml;

namespace GestoreFramework
{
    public class ClsFE_TipoDocumento : Cls_Base
    {
        #region ATTRIBUTI Property
        private string _CodGestionale;
        private string _CodFE;
        private int _CodiceCategoria;
        /// <summary>
        /// Defaults to "" so a new instance has an empty serie rather than null until it is
        /// assigned.
        /// </summary>
        private string _Serie = "";
        /// <summary>
        /// The NumCampoDoc* values are nullable and copied unchanged by both mapping methods; null
        /// means not set.
        /// </summary>
        private Nullable<int> _NumCampoDocData;
        private Nullable<int> _NumCampoDocNum;
        private Nullable<int> _NumCampoDocTipo;
        private Nullable<int> _NumCampoDocCliente;
        private Nullable<int> _NumCampoDocClienteRagioneSociale;
        private Nullable<int> _NumCampoDocSerie;
        /// <summary>
        /// Defaults to "" rather than null, like Serie.
        /// </summary>
        private string _idCartellaDocEasy = "";

        public string CodGestionale { get { return _CodGestionale; } set { _CodGestionale = value; } }
        public string CodFE { get { return _CodFE; } set { _CodFE = value; } }
        public int CodiceCategoria { get { return _CodiceCategoria; } set { _CodiceCategoria = value; } }
        public string Serie { get { return _Serie; } set { _Serie = value; } }
        public Nullable<int> NumCampoDocData { get { return _NumCampoDocData; } set { _NumCampoDocData = value; } }
        public Nullable<int> NumCampoDocNum { get { return _NumCampoDocNum; } set { _NumCampoDocNum = value; } }
        public Nullable<int> NumCampoDocTipo { get { return _NumCampoDocTipo; } set { _NumCampoDocTipo = value; } }
        public Nullable<int> NumCampoDocCliente { get { return _NumCampoDocCliente; } set { _NumCampoDocCliente = value; } }
        public Nullable<int> NumCampoDocClienteRagioneSociale { get { return _NumCampoDocClienteRagioneSociale; } set { _NumCampoDocClienteRagioneSociale = value; } }
        public Nullable<int> NumCampoDocSerie { get { return _NumCampoDocSerie; } set { _NumCampoDocSerie = value; } }
        public string idCartellaDocEasy { get { return _idCartellaDocEasy; } set { _idCartellaDocEasy = value; } }
        
        #endregion

        const string NomeClasse = "ClsFE_TipoDocumento";

        #region COSTRUTTORI
        public ClsFE_TipoDocumento() : base() { }

        public ClsFE_TipoDocumento(Object senderPerGestore) : base(senderPerGestore)
        { }
        #endregion

        #region METODI PRIVATI
        /// <summary>
        /// CodiceCategoria is read through .Value, so a record without a category throws here, and
        /// the calling lookup reports the exception and returns null.
        /// </summary>
        private static ClsFE_TipoDocumento GetFE_TipoDocumentoByDb(DB.FE_TipoDocumento param)
        {
            return new ClsFE_TipoDocumento()
            {
                CodFE = param.CodFE,
                CodiceCategoria = param.CodiceCategoria.Value,
                Serie = param.Serie,
                NumCampoDocData = param.NumCampoDocData,
                NumCampoDocNum = param.NumCampoDocNum,
                NumCampoDocTipo = param.NumCampoDocTipo,
                NumCampoDocCliente = param.NumCampoDocCliente,
                NumCampoDocClienteRagioneSociale = param.NumCampoDocClienteRagioneSociale,
                NumCampoDocSerie = param.NumCampoDocSerie,
                idCartellaDocEasy = param.idCartellaDocEasy
            };
        }
        /// <summary>
        /// Builds the DB record from the current properties; Update depends on it, so a property
        /// left out here is not written.
        /// </summary>
        private DB.FE_TipoDocumento ValorizzaRecord()
        {
            return new DB.FE_TipoDocumento()
            {
                CodFE = CodFE,
                CodiceCategoria = CodiceCategoria,
                Serie = Serie,
                NumCampoDocData = NumCampoDocData,
                NumCampoDocNum = NumCampoDocNum,
                NumCampoDocTipo = NumCampoDocTipo,
                NumCampoDocCliente = NumCampoDocCliente,
                NumCampoDocClienteRagioneSociale = NumCampoDocClienteRagioneSociale,
                NumCampoDocSerie = NumCampoDocSerie,
                idCartellaDocEasy = idCartellaDocEasy

            };
        }
        #endregion

        #region METODI PUBBLICI

        /// <summary>
        /// Returns null when no record has that id, and also after a reported exception.
        /// </summary>
        public static ClsFE_TipoDocumento GetByIdTipoDocumento(int param)
        {
            string NomeMetodo = "GetByIdTipoDocumento";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FE_TipoDocumento objDb = DB.FE_TipoDocumento.GetByIdTipoDocumento(param);
                if (objDb != null)
                {
                    return GetFE_TipoDocumentoByDb(objDb);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);
                return null;
            }
        }
        /// <summary>
        /// Delegates to GetByCodiceTipoDocSerie; it returns null for no match and after a reported
        /// exception.
        /// </summary>
        public static ClsFE_TipoDocumento GetByTipoDocumentoSerie(string codiceTipoDocumento, string serie)
        {
            string NomeMetodo = "GetByTipoDocumentoSerie";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FE_TipoDocumento objDb = DB.FE_TipoDocumento.GetByCodiceTipoDocSerie(codiceTipoDocumento, serie);
                if (objDb != null)
                {
                    return GetFE_TipoDocumentoByDb(objDb);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);
                return null;
            }
        }

        /// <summary>
        /// True only when the DB returns a non-null, non-empty collection for the code; a null or
        /// empty result, or an exception, gives false.
        /// </summary>
        public static bool IsPresenteSerieNoAsterisco(string codiceTipoDocumento)
        {
            string NomeMetodo = "IsPresenteSerieNoAsterisco";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FE_TipoDocumento_Collection colDb = DB.FE_TipoDocumento.GetByCodiceTipoDocSerieNoAsperisco(codiceTipoDocumento);
                if (colDb != null && colDb.Count > 0)
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);
                return false;
            }
        }
        /// <summary>
        /// Returns true with the extracted text in serie, or false with a message in error. Both
        /// outs start as "", and serie is assigned only on success. Exceptions are not sent to
        /// GeneraErrore; only ex.Message is returned.
        /// </summary>
        public static bool EstraiSerie(string fileXML, bool bPath, out string serie, out string error)
        {
            serie = "";
            error = "";

            XmlDocument doc = new XmlDocument();
            // With no resolver, external resources referenced by the document are not fetched
            // while loading.
            doc.XmlResolver = null;
            string CF = "";
            string numeroDocumento = "";
            TipoSoggettoEmittente tipoSoggetto = TipoSoggettoEmittente.CP;
            Cls_FE_SoggettiEmittenti objCls = null;
            Cls_FE_Campi_Import objClsCampiImport = null;

            try
            {
                // bPath true means fileXML is a file path; false means it holds the XML text
                // itself.
                if (bPath == true)
                {
                    XmlTextReader xtrFile = new XmlTextReader(fileXML);
                    xtrFile.XmlResolver = null;
                    doc.Load(xtrFile);
                    xtrFile.Close();
                }
                else
                {
                    doc.LoadXml(fileXML);
                }

                if (doc == null)
                {
                    error = "Non è stato possibile caricare il file XML";
                    return false;
                }
                // The leading "//" finds the first matching Numero anywhere in the document. The
                // names have no namespace prefix, so only elements in no namespace match.
                XmlNode numDoc = doc.SelectSingleNode("//FatturaElettronicaBody/DatiGenerali/DatiGeneraliDocumento/Numero");

                if (numDoc != null)
                {
                    numeroDocumento = numDoc.InnerText;
                }
                else
                {
                    error = "Non è stato possibile leggere numero e serie documento";
                    return false;
                }

                // If the intermediary's IdCodice is present, the TS rule for that code is tried
                // first; when none is found, the code falls back to the CP rule.
                XmlNode node = doc.SelectSingleNode("//FatturaElettronicaHeader/TerzoIntermediarioOSoggettoEmittente/DatiAnagrafici/IdFiscaleIVA/IdCodice");

                if (node != null)
                {
                    CF = node.InnerText;
                    tipoSoggetto = TipoSoggettoEmittente.TS;
                    objCls = Cls_FE_SoggettiEmittenti.GetAllCollectionBySoggetto(tipoSoggetto, CF);
                    if (objCls == null) tipoSoggetto = TipoSoggettoEmittente.CP;
                }

                if (tipoSoggetto == TipoSoggettoEmittente.CP)
                {
                    // The CP rule is looked up without a subject code.
                    objCls = Cls_FE_SoggettiEmittenti.GetAllCollectionBySoggetto(tipoSoggetto, null);
                }

                if (objCls != null)
                {
                    // If GetByPk finds no import settings, the next access to objClsCampiImport
                    // throws, and the catch returns false with the exception message.
                    objClsCampiImport = Cls_FE_Campi_Import.GetByPk(objCls.FE_Codice_Campo);

                }
                else
                {
                    error = "Non è stato possibile determinare la regola per l'estrazione della serie";
                    return false;
                }

                // Any separator other than "I" or "F" is a split character, and only its first
                // character is used. For example, "/" with IndiceSeparatore 1 turns "123/A" into
                // "A". A number without the separator becomes a single space, and an index past
                // the last piece throws.
                if (objClsCampiImport.Separatore != null && objClsCampiImport.Separatore != "" && objClsCampiImport.Separatore != "I" && objClsCampiImport.Separatore != "F")
                {
                    char cSeparatore = objClsCampiImport.Separatore.ToCharArray()[0];
                    if (numeroDocumento.IndexOf(cSeparatore) != -1)
                    {
                        numeroDocumento = numeroDocumento.Split(cSeparatore)[objClsCampiImport.IndiceSeparatore];
                    }
                    else
                    {
                        numeroDocumento = " ";
                    }
                }

                // "I" works from the start. With LunghezzaCampo 4, "2024ABC" keeps its first four
                // characters, "2024". With -4 it drops them, leaving "ABC". The number is changed
                // only when it is longer than the absolute length, and 0 changes nothing.
                if (objClsCampiImport.Separatore != null && objClsCampiImport.Separatore == "I")
                {
                    if ((objClsCampiImport.LunghezzaCampo > 0) && (numeroDocumento.Length > objClsCampiImport.LunghezzaCampo))
                        numeroDocumento = numeroDocumento.Substring(0, objClsCampiImport.LunghezzaCampo);
                    if (objClsCampiImport.LunghezzaCampo < 0 && numeroDocumento.Length > Math.Abs(objClsCampiImport.LunghezzaCampo))
                        numeroDocumento = numeroDocumento.Substring(Math.Abs(objClsCampiImport.LunghezzaCampo));
                }

                // "F" works from the end. With LunghezzaCampo 3, "2024ABC" keeps its last three
                // characters, "ABC". With -3 it drops them, leaving "2024". The number is changed
                // only when it is strictly longer than the absolute length.
                if (objClsCampiImport.Separatore != null && objClsCampiImport.Separatore == "F")
                {
                    if ((objClsCampiImport.LunghezzaCampo > 0) && (numeroDocumento.Length - objClsCampiImport.LunghezzaCampo) > 0)
                        numeroDocumento = numeroDocumento.Substring(numeroDocumento.Length - objClsCampiImport.LunghezzaCampo);
                    if (objClsCampiImport.LunghezzaCampo < 0 && (numeroDocumento.Length - Math.Abs(objClsCampiImport.LunghezzaCampo)) > 0)
                        numeroDocumento = numeroDocumento.Substring(0, numeroDocumento.Length - Math.Abs(objClsCampiImport.LunghezzaCampo));
                }

                // When Separatore is null or empty, no branch applies and the whole document
                // number becomes the serie.
                serie = numeroDocumento;
                return true;
            }
            catch (Exception ex)
            {
                error = ex.Message;
                return false;
            }
            finally
            {
                doc = null;

            }
        }

        /// <summary>
        /// Returns true unless the DB Update returns -1. Unlike the static lookups, exceptions are
        /// reported with this instance's senderPerGestore.
        /// </summary>
        public bool Update()
        {
            string NomeMetodo = "Update";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);


            try
            {

                DB.FE_TipoDocumento objDb = ValorizzaRecord();
                int i = objDb.Update();
                return (i != -1);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);
                return false;
            }
        }

        #endregion
    }
}
