/*
 * Builds a distribution package (PdD) for conserved documents, and queries their metadata.
 * GetMetadatiFiltrati brings the conservation index table up to date and then returns filtered
 * metadata rows for the current company. CreaPacchettoDistribuzione groups the selected documents
 * by lot. For each lot it copies the signed deposit index (IPdA), the original lot index if there
 * is one, the XSD files and the documents into App\PdD_tmp, and records their signers, closing
 * dates and hashes in a PdD object. That object is serialized to IPdD.xml, signed, registered as a
 * package index, and the folder is zipped to the requested path and then removed. Both methods
 * report failure by returning false and use Errore for the message.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using System.Xml.Linq;
using System.IO;
using Utility;
using GestoreFiles;
using System.Runtime.InteropServices;
namespace GestoreFramework
{
    public class ClsPacchettoDistribuzione : ClsPacchettoConservazione
    {
        /// <summary>
        /// Restituisce i metadati di tutti i documenti posseduti dalla ditta firmataria e che rispettano il filtro passato come parametro.
        /// </summary>
        /// <param name="CodiceTipoDocumento">Codice Tipo documento per il quale si vogliono recuperare i metadati</param>
        /// <param name="_filtri">Filtri sull'archivio dei metadati (A_AllegatiTesta)</param>
        /// <param name="numRecTop">Numero di documenti da restituire</param>
        /// <param name="dtValoriFiltrati">outBound: Datatable contenente i metadati recuperati</param>
        /// <param name="Errore">outbound: stringa contenente l'eventuale errore</param>
        /// <returns></returns>
        public static bool GetMetadatiFiltrati(Int32 CodiceTipoDocumento, List<Utility.ClsFiltroGenerico> _filtri, Int32 numRecTop, ref System.Data.DataTable dtValoriFiltrati, ref string Errore)
        {
            // Any exception becomes a false result with the exception's full text in Errore, so
            // callers only need to check the return value.
            try
            {
                // The index table structure for the document type is updated before querying. If
                // the update fails, its message is already in Errore and the query is skipped.
                if (!AggiornaStruturaTabellaIndiciConservazione(CodiceTipoDocumento, ref Errore))
                    return false;
                //Verifico se l'utente è verificatore o conservatore.
                bool bUtenteVisualizzaIndiciDiAltri = !ClsASLottiTestata.IsUtenteConservatore() && ClsASLottiTestata.IsUtenteVerificatore(out Errore);
                // IsUtenteVerificatore writes its out message into Errore. Clearing it here keeps
                // the later check from mistaking that message for a query failure. The flag is
                // true only for a verifier who is not also a conservator.
                Errore = "";
                // The query is limited to ClsFramework.CodiceDitta. The filters, numRecTop and the
                // flag computed above are passed on unchanged.
                dtValoriFiltrati = DB.AS_IndiciConser.GetMetadatiFiltrati(CodiceTipoDocumento, ClsFramework.CodiceDitta, _filtri, numRecTop, bUtenteVisualizzaIndiciDiAltri, ref Errore);
                // A null table counts as failure only when Errore has a message. A null table with
                // an empty Errore still returns true, so callers must allow for a null
                // dtValoriFiltrati.
                if (dtValoriFiltrati == null && Errore != string.Empty)
                    return false;
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }


       /// <summary>
       /// Metodo che consente di distribuire documenti selezionati tramite un unico pacchetto, in caso di multipli lotti di riferimento, verrano generati dei sottopacchetti per ogni lotto contenente i documenti.
       /// </summary>
       /// <param name="lstDcoumentiSelezionati">Lista dei documenti da inserire nel pacchetto</param>
       /// <param name="_objDigitalSign">Istanza della classe firma</param>
       /// <param name="idCertificatoFirma">Id del certificato di firma utilizzato</param>
       /// <param name="bApplicaMarcheTemporali">Flag di inserimento marche temporali</param>
       /// <param name="PathFilePdD">Path del file zip contenente il pacchetto di distribuzione</param>
       /// <param name="Motivazione">Motivazione della redistribuzione</param>
       /// <param name="Errore">Messaggio d'errore</param>
       /// <returns>True or false</returns>
        public static bool CreaPacchettoDistribuzione(List<DocumentoConservazione> lstDcoumentiSelezionati, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, bool bApplicaMarcheTemporali, string PathFilePdD, string Motivazione, ref string Errore)
        {

            // Declared outside the try so the catch can delete the temporary folder. It stays
            // empty until that folder exists, which is what every cleanup check tests.
            string PathAppoggio = string.Empty;
            try
            {
                string PathApp = ClsFramework.PATH_APPLICAZIONE + @"\App";
                // The request is logged before any check, so even a run that fails at once leaves
                // a log entry.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_RichiestaCreazione, RisultatoOperazione.Richiesta, "",
                        clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.PDD_MSG012), "");

                // A missing App folder only fills Errore. The run carries on, and the folder
                // creation below decides whether it stops.
                if (!ClsGestoreFiles.EsistenzaCartella(PathApp))
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.PDD_EX005, new string[] { PathApp });

                //Nome cartella di Appoggio
                string NomeCartellaAppoggio = @"PdD_tmp";
                // Any PdD_tmp left by an earlier run, including one that returned early without
                // cleaning up, is removed so the zip holds only this run's files.
                if (ClsGestoreFiles.EsistenzaCartella(Path.Combine(PathApp, NomeCartellaAppoggio)))
                    ClsGestoreFiles.DeleteDirectory(Path.Combine(PathApp, NomeCartellaAppoggio));

                // If the temporary folder cannot be created, the run is logged as not created and
                // returns false.
                if (!ClsGestoreFiles.CreaCartellaSeInesistente(PathApp, NomeCartellaAppoggio))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.PDD_MSG019, new string[] { NomeCartellaAppoggio });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato, "",
                        Errore, "");
                    return false;
                }
                PathAppoggio = Path.Combine(PathApp, NomeCartellaAppoggio);

                //Path Pacchetti
                ClsRALVENIAParametri parametri = ClsRALVENIAParametri.GetRecordParametri();
                // The lots are read from the deposit-package folder set in the parameters. An
                // empty setting or a missing folder ends the run, logs it as not created and
                // removes the temporary folder.
                if (string.IsNullOrEmpty(parametri.PathPacchettiVersamento))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.PDD_MSG015, new string[] { });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato, "",
                       Errore, "");
                    if (PathAppoggio != string.Empty)
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory(PathAppoggio);
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaCartella(parametri.PathPacchettiVersamento, true))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.PDD_MSG016, new string[] { parametri.PathPacchettiVersamento });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato, "",
                      Errore, "");
                    if (PathAppoggio != string.Empty)
                      GestoreFiles.ClsGestoreFiles.DeleteDirectory(PathAppoggio);
                    return false;
                }

                // Gives the distinct lot ids in first-seen order, because grouping by IdLotto and
                // taking each group's first element yields one id per lot. For example, documents
                // in lots 7, 3, 7 give 7, 3. Each id becomes one PdA section of the package.
                IEnumerable<int> IdLotti = lstDcoumentiSelezionati.GroupBy(i => i.IdLotto).Select(group => group.First()).Select(y => y.IdLotto);

                // Preparo il Path dei lotti
                string PathDaZippare = parametri.PathPacchettiVersamento;

                // The package index records the distribution time, the name and tax code read from
                // the signing object, and the reason the caller gave.
                PdD PdDIndex = new PdD();
                PdDIndex.DataDistribuzione = DateTime.Now;
                PdDIndex.SoggettoProduttoreDistribuzione = new PdDSoggettoProduttoreDistribuzione();
                bool blnErrore = false;
                PdDIndex.SoggettoProduttoreDistribuzione.NomeCognome = _objDigitalSign.GetProprietario(out blnErrore);
                PdDIndex.SoggettoProduttoreDistribuzione.CodiceFiscale = _objDigitalSign.GetCodiceFiscale();
                PdDIndex.MotivoDistribuzione = Motivazione;
                List<PdDPdA> LstPDA = new List<PdDPdA>();
                foreach (int IdLotto in IdLotti)
                {
                    PdDPdA PdA = new PdDPdA();
                    ClsASLottiTestata lotto = ClsASLottiTestata.GetByPk(IdLotto);
                    bool IsLottoClassico = false;
                    // A lot whose PDA state is null, empty or blank is treated as classic. Its
                    // files come from the signed-lots folder, and it gets no plain index, XSD list
                    // or original lot index.
                    if (string.IsNullOrEmpty(lotto.PDA_Stato) || string.IsNullOrEmpty(lotto.PDA_Stato.Trim()))
                        IsLottoClassico = true;
                    // Non-classic lots sit two levels down, with the code padded to nine digits.
                    // For example, year 2021 and code 42 give
                    // <PathPacchettiVersamento>\2021_PDA\2021_PDA_000000042.
                    string FolderLotto = lotto.AnnoImpostaImprontaInf.ToString() + @"_PDA";
                    string PathLotto = Path.Combine(PathDaZippare, FolderLotto);
                    FolderLotto = lotto.AnnoImpostaImprontaInf.ToString() + @"_PDA_" + string.Format("{0:000000000}", lotto.Codice);
                    PathLotto = Path.Combine(PathLotto, FolderLotto);
                    ClsASImprontaInfAnagrafiDitte ditta = ClsASImprontaInfAnagrafiDitte.GetByPk(lotto.CodiceAnagraficaDittaImprontaInf);
                    PdA.Ditta = ditta.Descrizione;
                    PdA.CodicePdA = lotto.PDA_Codice;
                    PdA.FileIPdA = new PdDPdAFileIPdA();
                    if (!IsLottoClassico)
                    {
                        PdA.FileIPdA.PathFile = GetNomeIndicePdA((int)lotto.Codice) + @".tsd";
                    }
                    else
                    {
                        // Classic lots use the lot code as the PdA code and switch PathLotto to
                        // Lotto_<CodDescrittivo> under the signed-lots base folder. The IPdA name
                        // is set only when FileImpronte.xml.p7m.tsd exists there.
                        string _Errore = string.Empty;
                        PdA.CodicePdA = lotto.Codice.ToString();
                        string PathLottiFirmati = ClsRALVENIAParametri.getCartellaBaseLottiFirmati(out _Errore);
                        if (_Errore == string.Empty)
                        {
                            string PathDaCopiare2 = @"Lotto_" + lotto.CodDescrittivo;
                            PathDaCopiare2 = Path.Combine(PathLottiFirmati, PathDaCopiare2);
                            if (ClsGestoreFiles.EsistenzaFile(Path.Combine(PathDaCopiare2, @"FileImpronte.xml.p7m.tsd"), true))
                                PdA.FileIPdA.PathFile = @"FileImpronte.xml.p7m.tsd";
                            PathLotto = PathDaCopiare2;
                        }
                    }
                    string PathIPdAVersamento = Path.Combine(PathLotto, PdA.FileIPdA.PathFile);
                    // A missing IPdA ends the run with false, because the lot cannot be described
                    // without it.
                    if (!ClsGestoreFiles.EsistenzaFile(PathIPdAVersamento, true))
                    {
                        Errore = @"File indice di versamento non trovato. File : '" + Path.Combine(PathLotto, PdA.FileIPdA.PathFile) + "'";
                        return false;
                    }
                    string PathIPdAVersamentoDestinazione = Path.Combine(PathAppoggio, PdA.FileIPdA.PathFile);
                    // Every classic IPdA is named FileImpronte.xml.p7m.tsd, so the nine-digit lot
                    // code is added in front, for example 000000042_FileImpronte.xml.p7m.tsd. This
                    // keeps several lots from overwriting each other in the flat temporary folder,
                    // and the index records the prefixed name.
                    if (IsLottoClassico)
                    {
                        PathIPdAVersamentoDestinazione = Path.Combine(PathAppoggio, string.Format("{0:000000000}", lotto.Codice) + @"_" + PdA.FileIPdA.PathFile);
                        PdA.FileIPdA.PathFile = string.Format("{0:000000000}", lotto.Codice) + @"_" + PdA.FileIPdA.PathFile;
                    }
                    ClsGestoreFiles.CopiaFile(PathIPdAVersamento, PathIPdAVersamentoDestinazione);
                    string Formato = "";
                    string Estensione = Path.GetExtension(PathIPdAVersamentoDestinazione);
                    // Only non-classic IPdA copies are unwrapped to their plain content. The
                    // Formato returned here is what LoadIndiceChiaroPDV later reads to build the
                    // plain index tree.
                    if (!IsLottoClassico)
                    {

                        if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(PathIPdAVersamentoDestinazione, out Formato, Estensione, true))
                        {
                            Errore += "Errore in fase di estrazione file in chiaro da file firmato.";

                            return false;
                        }
                    }
                    // These variables receive the signer, date and hash from each EstraiInfoFile
                    // call. They are reused without reset for the original index and for every
                    // document of the lot.
                    string ImpronteMarcate = null;
                    string CodiceFiscale = "";
                    string NomeCognome = "";
                    string Ruolo = "";
                    string Riserva = "";
                    DateTime DataMarca = default(DateTime);
                    // The IPdA signer and time-stamp date become the lot's producer and closing
                    // date, and its hash is labelled SHA-256.
                    if (!EstraiInfoFile(PathIPdAVersamentoDestinazione, false, ref CodiceFiscale, ref NomeCognome, ref Ruolo, ref Riserva, ref DataMarca, ref ImpronteMarcate, ref Errore))
                        return false;
                    PdA.FileIPdA.SoggettoProduttore = new PdDPdAFileIPdASoggettoProduttore();
                    PdA.FileIPdA.SoggettoProduttore.CodiceFiscale = CodiceFiscale;
                    PdA.FileIPdA.SoggettoProduttore.NomeCognome = NomeCognome;
                    PdA.FileIPdA.DataChiusura = DataMarca;
                    PdA.FileIPdA.Hash = new PdDPdAFileIPdAHash();
                    PdA.FileIPdA.Hash.Value = ImpronteMarcate;
                    PdA.FileIPdA.Hash.function = "SHA-256";

                    // The original lot index is looked for only in non-classic lots, named with
                    // the nine-digit code followed directly by FileImpronte.xml.p7m.tsd, with no
                    // underscore. When it is absent, the PdA simply has no
                    // FileIndiceLottoOriginale.
                    string PathIndiceLottoOriginale = string.Format("{0:000000000}", lotto.Codice) + @"FileImpronte.xml.p7m.tsd";
                    if (!IsLottoClassico)
                    {
                        PathIndiceLottoOriginale = Path.Combine(PathLotto, PathIndiceLottoOriginale);
                        if (ClsGestoreFiles.EsistenzaFile(PathIndiceLottoOriginale, true))
                        {
                            PdA.FileIndiceLottoOriginale = new PdDPdAFileIndiceLottoOriginale();
                            PdA.FileIndiceLottoOriginale.PathFile = Path.GetFileName(PathIndiceLottoOriginale);
                            string Destinazione = Path.Combine(PathAppoggio, Path.GetFileName(PathIndiceLottoOriginale));
                            Errore = string.Empty;
                            GestoreFiles.ClsGestoreFiles.CopiaFile(PathIndiceLottoOriginale, Destinazione);
                            if (Errore != string.Empty)
                                return false;
                            // The signer data is read from the file in the lot folder, not from
                            // the copy.
                            if (!EstraiInfoFile(PathIndiceLottoOriginale, true, ref CodiceFiscale, ref NomeCognome, ref Ruolo, ref Riserva, ref DataMarca, ref ImpronteMarcate, ref Errore))
                                return false;
                            PdA.FileIndiceLottoOriginale.SoggettoProduttore = new PdDPdAFileIndiceLottoOriginaleSoggettoProduttore();
                            PdA.FileIndiceLottoOriginale.SoggettoProduttore.CodiceFiscale = CodiceFiscale;
                            PdA.FileIndiceLottoOriginale.SoggettoProduttore.NomeCognome = NomeCognome;
                            PdA.FileIndiceLottoOriginale.DataChiusura = DataMarca;
                            PdA.FileIndiceLottoOriginale.Hash = ImpronteMarcate;
                        }
                    }
                    XElement _IndiceChiaroPDV = null;
                    XNamespace xmlns = null;
                    if (!IsLottoClassico)
                    {
                        // Each .xsd in the lot folder is copied into the package and listed with
                        // the hash from TrovaImprontaFile, labelled SHA-256.
                        List<String> FileXSD = ClsGestoreFiles.GetFilesFromPathImpersonate(PathLotto, ".xsd", true);
                        List<PdDPdAXsdFiles> LstXsdFiles = new List<PdDPdAXsdFiles>();

                        // Loaded before the document loop, which needs _IndiceChiaroPDV and xmlns
                        // to find each document's entry.
                        LoadIndiceChiaroPDV(Formato, out xmlns, out _IndiceChiaroPDV);
                        foreach (string Xsd in FileXSD)
                        {
                            string PathXsd = Path.Combine(PathAppoggio, Path.GetFileName(Xsd));
                            ClsGestoreFiles.CopiaFile(Xsd, PathXsd);
                            PdDPdAXsdFiles PdDPdAXml = new PdDPdAXsdFiles();
                            PdDPdAXml.xsdFile = Path.GetFileName(PathXsd);
                            PdDPdAXml.Hash = new PdDPdAXsdFilesHash();
                            PdDPdAXml.Hash.function = "SHA-256";
                            ClsDocumento objDoc = new ClsDocumento();

                            Object Hash = objDoc.TrovaImprontaFile(PathXsd, out Errore);
                            if (Errore != string.Empty)
                                return false;
                            else
                            {
                                // The hash bytes become uppercase hex with no separators. For
                                // example, bytes 0xAB, 0x01 give AB-01 and then AB01.
                                string Impronta = BitConverter.ToString((byte[])Hash).Replace("-", "").Replace(" ", "");
                                PdDPdAXml.Hash.Value = Impronta;
                                LstXsdFiles.Add(PdDPdAXml);

                            }
                        }
                        PdA.xsdFiles = LstXsdFiles.ToArray();
                    }
                    // Documents belong to this PdA when their IdLotto equals the lot's Codice.
                    IEnumerable<DocumentoConservazione> DocumentiLotto = lstDcoumentiSelezionati.Where(y => y.IdLotto == lotto.Codice);
                    List<PdDPdAFilePdD> lstFilePdD = new List<PdDPdAFilePdD>();
                    foreach (DocumentoConservazione Documento in DocumentiLotto)
                    {
                        string FilePath = Documento.nomeFile;
                        // Copies go flat into the temporary folder under their file name alone.
                        string PathFileCopia = Path.Combine(PathAppoggio, Path.GetFileName(FilePath));
                        string FilePathOrigine = Path.Combine(PathLotto, FilePath);
                        // Classic lots may keep documents in the VersFirmataFiles subfolder, which
                        // is tried when the file is not in the lot folder itself.
                        if (IsLottoClassico && !ClsGestoreFiles.EsistenzaFile(FilePathOrigine, true))
                            FilePathOrigine = Path.Combine(Path.Combine(PathLotto, "VersFirmataFiles"), FilePath);

                        ClsGestoreFiles.CopiaFile(FilePathOrigine, PathFileCopia);
                        // A failed read ends the run for non-classic lots. Classic lots continue,
                        // and when CodiceFiscale is empty at that point the IPdA signer is used as
                        // producer.
                        if (!EstraiInfoFile(Path.Combine(PathAppoggio, Path.GetFileName(FilePath)), true, ref CodiceFiscale, ref NomeCognome, ref Ruolo, ref Riserva, ref DataMarca, ref ImpronteMarcate, ref Errore))
                        {
                            if (!IsLottoClassico)
                                return false;
                            else
                            {
                                if (CodiceFiscale == string.Empty)
                                {
                                    CodiceFiscale = PdA.FileIPdA.SoggettoProduttore.CodiceFiscale;
                                    NomeCognome = PdA.FileIPdA.SoggettoProduttore.NomeCognome;
                                }
                            }
                        }
                        PdDPdAFilePdD FilePdD = new PdDPdAFilePdD();
                        FilePdD.PathFile = Path.GetFileName(FilePath);
                        if (!IsLottoClassico)
                        {
                            XElement ElementFile;
                            // The document's entry in the plain IPdA is found by the key
                            // CodiceDitta_idCategoria_idDocumento, for example 12_3_4501. A
                            // missing entry ends the run.
                            if (!GetElementFile(_IndiceChiaroPDV, Documento.CodiceDitta + "_" + Documento.idCategoria + "_" + Documento.idDocumento, xmlns, out ElementFile, ref Errore))
                                return false;
                            XElement Hash = ElementFile.Element(xmlns + "Hash");
                            // MetadatiIndici is looked up without the namespace, unlike its
                            // parents. Its XML text is stored as the file's embedded metadata.
                            XElement MetadatiEmbedded = ElementFile.Element(xmlns + "MoreInfo").Element(xmlns + "EmbeddedMetadata").Element("MetadatiIndici");
                            FilePdD.EmbeddedMetadata = MetadatiEmbedded.ToString();
                            // The hash EstraiInfoFile read for the copied document must match the
                            // one recorded in the IPdA, compared case-insensitively. Any mismatch
                            // stops the package.
                            if (Hash.Value.ToString().ToUpper() != ImpronteMarcate.ToString().ToUpper())
                            {
                                Errore = @"Attenzione nel file: '" + FilePdD.PathFile + "' hash calcolato non coincide con l'hash del file IPdA. Hash calcolato:" + ImpronteMarcate.ToString().ToUpper() + "' hash archiviato: '" + Hash.Value.ToString().ToUpper() + "'.";
                                return false;
                            }
                        }
                        else
                        {
                            //Nel PdD di lotti precedenti all'Improntinf dobbiamo creare un MetadatiIndici con il Descrittivo del lotto, il Soggetto Produttore del file Firmato e gli Indici di archiviazione del documento se ci sono.
                            string IndiciArchiviazioneDocumento = "";
                            // The lot metadata takes the document's own signer and date, the IPdA
                            // signer as recipient, and the description of the lot's document type
                            // as subject.
                            XElement IndiceDataChiusura = new XElement("DataChiusura", DataMarca);
                            XElement IndiceSoggetotoProduttore = new XElement("SoggettoProduttore",
                                                            new XElement("NomeCognome", NomeCognome),
                                                            new XElement("CodiceFiscale", CodiceFiscale)
                                                          );
                            XElement IndiceDestinatario = new XElement("Destinatario",
                                                            new XElement("NomeCognome", PdA.FileIPdA.SoggettoProduttore.NomeCognome),
                                                            new XElement("CodiceFiscale", PdA.FileIPdA.SoggettoProduttore.CodiceFiscale)
                                                          );
                            ClsTipoDocumento TipoDoc = new ClsTipoDocumento();
                            TipoDoc.ValorizzaClasseTipoDocumentoByCodice(lotto.TipoDocumento);
                            XElement IndiceOggetto = new XElement("Oggetto", TipoDoc.TestaTipoDocumento.Descrizione);
                            XElement IndiceMetadatiLotto = new XElement("Metadati", IndiceDataChiusura, IndiceSoggetotoProduttore, IndiceDestinatario, IndiceOggetto);
                            //Reperisco gli indici di archiviazione del documento.
                            if (!DB.AS_IndiciConser.GetIndiciRicerca(lotto.Codice, Documento.CodiceDitta, Documento.idCategoria, Documento.idDocumento, ref IndiciArchiviazioneDocumento, ref Errore))
                                return false;
                            // XElement.Parse throws on an empty or malformed index string. The
                            // catch below then logs the exception and the run fails.
                            XElement IndiceMetadatiDocumento = XElement.Parse(IndiciArchiviazioneDocumento);
                            XElement IndiceComposito = new XElement("MetadatiIndici", IndiceMetadatiLotto, IndiceMetadatiDocumento);
                            FilePdD.EmbeddedMetadata = IndiceComposito.ToString();
                        }
                        // Both branches end with the hash, date and producer currently held in the
                        // shared variables for this document.
                        FilePdD.Hash = new PdDPdAFilePdDHash();
                        FilePdD.Hash.Value = ImpronteMarcate;
                        FilePdD.Hash.function = "SHA-256";
                        FilePdD.DataChiusura = DataMarca;
                        FilePdD.SoggettoProduttore = new PdDPdAFilePdDSoggettoProduttore();
                        FilePdD.SoggettoProduttore.NomeCognome = NomeCognome;
                        FilePdD.SoggettoProduttore.CodiceFiscale = CodiceFiscale;
                        lstFilePdD.Add(FilePdD);
                    }
                    PdA.ElencoFilePdA = lstFilePdD.ToArray();
                    LstPDA.Add(PdA);
                }
                // After all lots, the index is serialized to IPdD.xml and signed as IPdD.xml.p7m,
                // or as IPdD.xml.p7m.tsd when time stamps are applied.
                PdDIndex.PdA = LstPDA.ToArray();
                string PathIPdD = Path.Combine(PathAppoggio, "IPdD.xml");
                XmlSerializer serializer = new XmlSerializer(typeof(PdD));
                ClsGestoreFiles.SerializeStreamWrite(PathIPdD, PdDIndex, serializer);
                string PathIPDDFirmato = PathIPdD + ".p7m";

                if (bApplicaMarcheTemporali)
                    PathIPDDFirmato = PathIPDDFirmato + ".tsd";

                if (!_objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, PathIPdD, PathIPDDFirmato, bApplicaMarcheTemporali))
                {
                    Errore = "Inizializza Firma File  non effettuata";
                    return false;
                }
                // The unsigned XML is deleted before zipping, so the package carries only the
                // signed index.
                ClsGestoreFiles.DeleteFile(PathIPdD);

                ClsAS_IndiciPacchetti indicePacchetto = new ClsAS_IndiciPacchetti();
                // The signed index is registered before compression. A failure here or in zipping
                // returns false and leaves the temporary folder for the next run to clear.
                if (!ClsAS_IndiciPacchetti.InsertIndice(PathIPDDFirmato, null, ClsAS_IndiciPacchetti.TipoDoc.IPdD, ref indicePacchetto, ref Errore))
                    return false;
                // The whole temporary folder becomes the zip at PathFilePdD: IPdA copies, original
                // indices, XSDs, documents and the signed IPdD.
                if (!ClsZip.ComprimiPath(PathAppoggio, PathFilePdD, 0, ref Errore))
                    return false;
                
                GestoreFiles.ClsGestoreFiles.DeleteDirectory(PathAppoggio);
                return true;
            }
            catch (Exception ex)
            {
                // Unexpected exceptions are logged and returned in Errore, and they trigger
                // removal of the temporary folder when it had been created.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaPacchettoVersamento", ex.ToString(), "");

                Errore = ex.ToString();
                if (PathAppoggio != string.Empty)
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory(PathAppoggio);
                return false;
            }
        }
    }
}
