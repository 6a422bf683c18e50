/*
 * Updates a document's digital-signature fields and its protocol, and reads its descriptive
 * protocol. AggiornaFirmato copies a signed file to a "Cartella Firmati" path ending in .p7m. It
 * then writes FirmaDigitale, the certificate expiry date and a log event to the document's dynamic
 * table, working on a copy of ValoriCorpo built by GetListaFiltriValori. AggiornaProtocollo runs a
 * fixed chain of permission, licence, type and uniqueness checks before it writes the protocol to
 * the database and then to ValoriCorpo. Failures return false, with the cause either raised
 * through ClsGestioneMessaggi or placed in the Errore reference.
 */
using System;
using System.IO;
using System.Xml.Serialization;
using System.Collections.Generic;
using System.ComponentModel.Design.Serialization;

using ChilkatWrapper;
using Utility;
using GestoreFiles;
using GestoreMessaggi;
using DB;
using Newtonsoft.Json;

namespace GestoreFramework
{
    /// <summary>
    /// Gestisce i documenti
    /// </summary>
    public partial class ClsDocumento : GestoreFramework.Cls_Base, IDisposable ,ICloneable
    { 
        #region Metodi 
        
        /// <summary>
        /// Aggiorna i campi del documento relativi alla firma digitale  
        /// </summary>
        /// <param name="PathfileFirmato"></param>
        /// <param name="bImpersonator"></param>
        public bool AggiornaFirmato(string PathfileFirmato, bool bImpersonator = false)
        {

            // The method returns false with no message when
            // ArchiviazioneSostitutivaFirmaDigitaleConsentita is false, and the same happens for
            // the isFirmato check below.
            if (!ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita())
                return false;
            
            // The document must already be flagged as signed; otherwise no file is copied and no
            // field is written.
            if (!isFirmato)
                return false;

            try
            {
                string NewPathPerDbRelativo = "";
                string NewPathPerDbAssoluto = "";

                // GetNewPathRelativo must succeed for this category and signed file. If it fails,
                // ERR838 is raised and the method stops before any file is read or written.
                if (!ClsGestoreFiles.GetNewPathRelativo(Convert.ToInt32(idCategoria), PathfileFirmato, true, ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita(), out NewPathPerDbRelativo, out NewPathPerDbAssoluto))
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, "", Utility.clsErrori.enumTipoErrore.ERR838);
                    return false;
                }
                // IsDocumentoCriptato is passed here when reading the signed source and again to
                // SalvaFileByPathAssoluto when writing the copy.
                Stream x = ClsGestoreFiles.GetStreamDaPathAbs(PathfileFirmato, IsDocumentoCriptato, bImpersonator);

                string NewPathPerStream = "";
                
                //prendo il parametro della path dove salvare i file firmati
                ClsRALVENIAParametri Param = ClsRALVENIAParametri.GetRecordParametri();
                // The preferred target is the configured PathBaseFileFirmati plus the document's
                // relative path, with "Cartella Indicizzati" swapped for "Cartella Firmati" and
                // ".p7m" appended. For example, "Cartella Indicizzati\5\120" becomes base +
                // "\Cartella Firmati\5\120.p7m".
                if ((Param != null) && (!string.IsNullOrEmpty(Param.PathBaseFileFirmati)))
                {
                    string PathRel = ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(idCategoria), Convert.ToInt32(idDocumento), ClsFramework.CodiceDitta);
                    if (!string.IsNullOrEmpty(PathRel))
                    {
                        PathRel = PathRel.Replace("Cartella Indicizzati", "Cartella Firmati") + ".p7m";
                        NewPathPerStream = Param.PathBaseFileFirmati + @"\" + PathRel;
                        ClsGestoreFiles.CreaCartelle(NewPathPerStream, true);
                    }
                }
                // The fallback derives the target from the document's own full path with the same
                // folder swap. For example, "D:\Arch\Cartella Indicizzati\a.pdf" becomes
                // "D:\Arch\Cartella Firmati\a.pdf.p7m".
                if (string.IsNullOrEmpty(NewPathPerStream)) //non ho configurato il parametro per la path dei file firmati  o non è stato possibile costruirla
                {
                    NewPathPerStream = this.pathCompletoFile.Replace("Cartella Indicizzati", "Cartella Firmati") + ".p7m";
                }

                // The target directory is created when missing, which covers the fallback path,
                // since only the configured branch calls CreaCartelle above.
                if (!ClsGestoreFiles.EsistenzaCartella(Path.GetDirectoryName(NewPathPerStream), true))
                {
                    ClsGestoreFiles.CreaCartelle(ClsGestoreFiles.PathGetDirectoryName(NewPathPerStream, true), true);
                }

                // A failed copy raises ERR839 and returns before any database field is changed.
                if (!ClsGestoreFiles.SalvaFileByPathAssoluto(x, NewPathPerStream, true, IsDocumentoCriptato))
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, null, Utility.clsErrori.enumTipoErrore.ERR839);
                    return false;
                }

                // GetListaFiltriValori gives fresh value objects, so the edits below do not touch
                // this.ValoriCorpo.
                List<ClsFiltroGenerico> filtri = GetFiltri();
                List<ValoriCorpoDocumento> ValoriCorpoTmp = new List<ValoriCorpoDocumento>();
                List<ValoriCorpoDocumento> valoriCorpoForDB = GetListaFiltriValori();

                // If a named field is missing, Find returns null, the assignment throws, and the
                // catch turns it into false.
                valoriCorpoForDB.Find(c => c.CorpoCat.Nome.Equals("FirmaDigitale")).Valore = "S";
                ValoriCorpoDocumento currentScad = valoriCorpoForDB.Find(c => c.CorpoCat.Nome.Equals("Data scadenza certificato"));
                DateTime temp = new DateTime();
                DateTime? DataScadCertificato = temp; 
                string tipoErrore = "";
                // When the expiry can be read, it is stored as a short date and passed to the
                // expiry check for the category. Otherwise the field is reset to its category
                // default.
                if (GetDataScadenzaCertificato(PathfileFirmato, bImpersonator, out DataScadCertificato, out tipoErrore))
                {
                    currentScad.Valore = DataScadCertificato.Value.ToShortDateString();
                    ClsAS_CheckScadenzaCertificato.ChekScadenzaValorizzata(this.idCategoria.Value, DataScadCertificato);
                }
                else
                {
                    currentScad.Valore = currentScad.CorpoCat.ValDefault;
                }
 
                // CodiceDitta and IdCampo are removed before the update. If either is missing,
                // Remove(null) just returns false.
                ValoriCorpoDocumento valoreCorpoTemp = valoriCorpoForDB.Find(c => c.CorpoCat.Nome.Equals("CodiceDitta"));
                ValoriCorpoDocumento valoreCorpoTemp1 = valoriCorpoForDB.Find(c => c.CorpoCat.Nome.Equals("IdCampo"));
                valoriCorpoForDB.Remove(valoreCorpoTemp);
                valoriCorpoForDB.Remove(valoreCorpoTemp1);

                List<DB.ClsValoriCorpoCategoria> listValoriCorpo = GetListValoriCorpoCategoria(valoriCorpoForDB);
                
                // The database update happens only after the signed copy has been saved, using the
                // filters from GetFiltri.
                EntityDinamica.UpdateTabDinamica(Convert.ToInt32(IdCategoria), listValoriCorpo, filtri);
                  
                // The FIRMA event is logged only after the table update has returned.
                ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.FIRMA, IdCategoria.Value, idDocumento.Value, ClsStrutture.enumEventoLogNote.FileFirmato);
                 
                return true;
            }
            catch (Exception ex)
            { 
                // Any exception ends here and is reported only as false, with no message raised.
                return false;
            }
        }

        /// <summary>
        /// Recupera il protocollo descrittivo
        /// </summary>
        /// <param name="idcata"></param>
        /// <param name="Protocollo"></param>
        /// <param name="Errore"></param>
        public bool GetProtocolloDescrittivoByFunction(int idcata,int idDoc, ref string Protocollo, ref string Errore)
        {
            string NomeFunziona = "GetProtocolloDescrittivoByFunction";
            GetChiamante(NomeClasse, NomeFunziona);

            try
            {
                // Reads the text for the current CodiceDitta, category and document. On an
                // exception Protocollo is left as it was and Errore receives the full exception
                // text.
                Protocollo = DB.EntityDinamica.GetProtocolloDescrittivoByFunction(ClsFramework.CodiceDitta, idcata, idDoc);

                return true;
            }
            catch (Exception e)
            {
                Errore = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Aggiorna i campi del prodocollo
        /// </summary>
        /// <param name="_TipoProtocollo"></param>
        /// <param name="_serieProtocollo"></param>
        /// <param name="_AnnoProtocollo"></param>
        /// <param name="numeroProtocollo"></param>
        /// <param name="Errore"></param>
        public bool AggiornaProtocollo(string _TipoProtocollo, string _serieProtocollo, int _AnnoProtocollo, int numeroProtocollo, ref string Errore)
        {
            string NomeFunziona = "SalvaDocumento";
            GetChiamante(NomeClasse, NomeFunziona);
            try
            {
                bool permessoUtenteTipoDocumento = false;
                // Access is denied only when the permission is not Scrittura and the group flag is
                // also false. For example, Lettura with the flag false gives ERR841 naming the
                // login and category.
                if (ClsDocumento.GetPermessoDocumento(Convert.ToInt32(IdCategoria), this, ref permessoUtenteTipoDocumento) != Utility.ClsStrutture.enumPermessi.Scrittura && !permessoUtenteTipoDocumento)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR841, ClsFramework.Login, ClsCategoria.TrovaNomeCategoria(idCategoria.Value));
                    return false;
                }
                
                // The checks run in a fixed order and each returns its own error: user enabled for
                // protocol, type set, year set, module licensed, protocol type found.
                if (!ClsUtenti.IsUtenteAbilitatoProtocollo())
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR1049);
                    return false;
                }
                
                // Type and year must be present: an empty TipoProtocollo gives ERR1050, and a year
                // of 0 gives ERR1051.
                if (string.IsNullOrEmpty(TipoProtocollo))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR1050);
                    return false;
                }
                if (_AnnoProtocollo == 0)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR1051);
                    return false;
                }

                ClsSecurity security = new ClsSecurity(this);
                // The Protocollo module must be present on the licence, checked through a
                // ClsSecurity built for this document.
                if (!security.IsModuloPresenteSuLic(ClsStrutture.enumModuli.Protocollo))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR1052);
                    return false;
                }

                int idType = 0;
                // ChekEsistenzaInsertNew must both succeed and yield a non-zero idType; either
                // failure gives ERR1053.
                if (!ClsProtocollo.ChekEsistenzaInsertNew(_TipoProtocollo, _serieProtocollo, _AnnoProtocollo, ref idType))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR1053);
                    return false;

                }
                else if (idType == 0)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR1053);
                    return false;
                }

                bool esiste = false;
                // When the uniqueness check itself fails, Errore is already filled by the callee
                // and is returned unchanged.
                if (!DB.EntityDinamica.ControlloUnivocitaProtocollo(idType, ClsFramework.CodiceDitta, idCategoria.Value, idDocumento.Value, true, ref esiste, numeroProtocollo, ref Errore))
                {
                    return false;
                }

                // A number already used for this protocol type gives ERR1054.
                if (esiste)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR1054);
                    return false;
                }

                // An existing document (idDocumento not 0) has its row updated; otherwise the
                // number is only assigned for the type and ditta.
                if (idDocumento.Value != 0)
                    DB.EntityDinamica.UpdateProtocollo(idDocumento.Value, idCategoria.Value, idType, numeroProtocollo, _TipoProtocollo, _serieProtocollo, ClsFramework.CodiceDitta, ClsFramework.Login);
                else
                    DB.EntityDinamica.AssegnaProtocolloProtocollo(idType, numeroProtocollo, _TipoProtocollo, _serieProtocollo, ClsFramework.CodiceDitta, ClsFramework.Login);

                // These in-memory updates run after the database write, so a missing field name
                // throws into the catch with the write already done.
                ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore = _TipoProtocollo;
                ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore = _serieProtocollo;
                ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Protocollo")).Valore = numeroProtocollo.ToString();

                return true;
            }
            catch (Exception e)
            {
                // Errore receives the whole exception text, stack trace included.
                Errore = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Salva il  documento 
        /// </summary>
        private bool SalvaDocumento(bool bAssociazioneDifferita, bool FromFE)
        {
            string msgerr = "";
            // The message from the three-argument overload is discarded; only the outcome is
            // returned.
            return this.SalvaDocumento(bAssociazioneDifferita, FromFE, out msgerr);

        }
        #endregion
    }
}
