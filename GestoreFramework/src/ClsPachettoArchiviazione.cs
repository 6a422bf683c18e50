/*
 * Builds archival packages (PdA) from a lot's versamento package and later re-checks their
 * integrity. Crea runs a fixed chain: initial checks, creation of the package folder, extraction
 * and schema validation of the signed versamento index, a file-by-file comparison of that index
 * with the versamento folder, metadata validation, a copy of the files, and generation and signing
 * of the PdA index. The checks in that chain pass two things between them: the lowercase path
 * lists of data files and XSD files, and a shared report list that holds one outcome per file
 * name. Error strings accumulate through ref parameters. After the package folder exists, a check
 * that returns false ends in TerminaConErrore, which removes the folder and the clear-text index.
 * ControllaIntegrita works on an existing PdA: it samples a percentage of its files, recomputes
 * their hashes, writes a signed report, registers it and stamps the lot with the verification
 * time.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Security.Cryptography;
using System.IO;
using System.Xml.Serialization;
using sincro;
using System.Xml;
using Utility;
using GestoreFiles;
using System.Xml.Linq;
using System.Xml.XPath;
using System.Diagnostics;
using File = sincro.File;

namespace GestoreFramework
{
    /// <summary>
    /// All members are static and lean on the base class for folder naming, index loading, signing
    /// and the outcome constants, so the class carries no instance state between calls.
    /// </summary>
    public class ClsPachettoArchiviazione : ClsPacchettoConservazione
    {

        #region Metodi Pubblici

        /// <summary>
        /// Runs the shared base checks first, then requires the lot's versamento package folder to
        /// exist, because the archival package is built entirely from its contents. A missing
        /// folder is logged as PDA_NonCreato with the path. An exception is logged as
        /// ErroreProcedura, its text is placed in Errore and the method returns false.
        /// </summary>
        private static bool ControlliInizialiPDA(int CodLotto, ref string Errore)
        {
            if (!ControlliIniziali(CodLotto, ref Errore))
            {
                return false;
            }

            try
            {
                // The PacchettoVersamento folder is checked here, before Crea creates anything, so
                // an early failure leaves nothing to clean up.
                string sPathPacchetto = GetCartellaPacchetto(CodLotto, TipoPacchetto.PacchettoVersamento);

                if (!ClsGestoreFiles.EsistenzaCartella(sPathPacchetto))
                {

                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.PercorsoPDANonEsistente, new string[] { sPathPacchetto });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }
                else
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ControlliIniziali. Lotto: " + CodLotto.ToString(), ex.ToString());
                Errore = ex.ToString();
                return false;
            }

        }

        /// <summary>
        /// Verifies an existing PdA for CodLotto by sampling. It copies the signed index to a
        /// working folder and reads its signer data. It then extracts the clear XML, flattens every
        /// listed file into one list and picks PercentualeControllo percent of them at random. For
        /// each picked file it recomputes the hash and tests that the file can be read. The results
        /// become an XML report that is signed with idCertificatoFirma, registered as an IPdCHECK
        /// index for the lot and then deleted locally. Returns false with Errore filled on any
        /// blocking failure.
        /// </summary>
        public static bool ControllaIntegrita(int CodLotto, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, bool bApplicaMarcheTemporali, int PercentualeControllo, ref string Errore)
        {
            try
            {
                // The request is logged before any check, so every call leaves a trace even when
                // it stops early.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.CONTROLLO_INTEGRITA_Richiesta, RisultatoOperazione.Richiesta, CodLotto.ToString(), Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.CONTROLLO_INTEGRITA_Richiesta, new string[] { CodLotto.ToString() }));
                ClsRALVENIAParametri ObjParam = ClsRALVENIAParametri.GetRecordParametri();

                // Both an empty setting and a missing folder stop the check with a
                // CONTROLLO_INTEGRITA_Non_Effettuato log and an empty lot reference.
                if (string.IsNullOrEmpty(ObjParam.PathPacchettiVersamento))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.PercorsoPacchettiVersamentoNonImpostatoNegliParametri);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.CONTROLLO_INTEGRITA_Non_Effettuato, RisultatoOperazione.NonEffettuato, "", Errore);
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaCartella(ObjParam.PathPacchettiVersamento))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.PercorsoPacchettiVersamentoNonEsistente, new string[] { ObjParam.PathPacchettiVersamento });
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.CONTROLLO_INTEGRITA_Non_Effettuato, RisultatoOperazione.NonEffettuato, "", Errore);
                    return false;
                }

                // This working folder receives temporary copies of the index, the sampled files
                // and the report. Each is deleted after use, so the package itself is never opened
                // directly.
                string PathTSROFirmo = ClsFramework.PATH_APPLICAZIONE + "\\" + "App";
                // A missing working folder only puts a message into Errore; the method does not
                // return here.
                if (!ClsGestoreFiles.EsistenzaCartella(PathTSROFirmo, false))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.errore_con_eccezione, new string[] { PathTSROFirmo });
                }

                string PathRootPacchetti = ObjParam.PathPacchettiVersamento;
                ClsASLottiTestata ObjLotto = ClsASLottiTestata.GetByPk(CodLotto);
                // The package folder nests two levels. With AnnoImpostaImprontaInf N and Codice 42
                // the result is root\N_PDA\N_PDA_000000042, because the code is zero-padded to
                // nine digits.
                string nomeCartella = ObjLotto.AnnoImpostaImprontaInf.ToString() + "_PDA";
                string folder = System.IO.Path.Combine(PathRootPacchetti, nomeCartella);

                nomeCartella = ObjLotto.AnnoImpostaImprontaInf.ToString() + "_PDA" + "_" + string.Format("{0:000000000}", ObjLotto.Codice);
                folder = System.IO.Path.Combine(folder, nomeCartella);

                // The signed index is the .tsd file named by GetNomeIndicePdA. If it is missing,
                // the method returns false without writing a log entry.
                string nome_file_indice = ClsPacchettoConservazione.GetNomeIndicePdA(ObjLotto.Codice.Value) + ".tsd";
                nome_file_indice = System.IO.Path.Combine(folder, nome_file_indice);

                if (!ClsGestoreFiles.EsistenzaFile(nome_file_indice))
                {
                    Errore = "File indice di versamento non trovato. File : '" + nome_file_indice + "'";
                    return false;
                }

                // The index is copied before extraction, so extracting and deleting act on the
                // copy and leave the package untouched.
                string Destinazione_nome_file_indice = System.IO.Path.Combine(PathTSROFirmo, System.IO.Path.GetFileName(nome_file_indice));
                GestoreFiles.ClsGestoreFiles.CopiaFile(nome_file_indice, Destinazione_nome_file_indice, TipoImpersonator.ServiceImpronta);

                string personalCode = null;
                string CodiceFiscale = "";
                string Cognome = "";
                string Nome = "";
                string XmlSchema = "";
                DateTime dtChiusura = new DateTime();
                // EstraiInfoFile supplies the signer's fiscal code and names, the schema, the
                // closing date and personalCode; the report header below uses these.
                if (!ClsPacchettoConservazione.EstraiInfoFile(Destinazione_nome_file_indice, false, ref CodiceFiscale, ref Cognome, ref Nome, ref XmlSchema, ref dtChiusura, ref personalCode, ref Errore))
                {
                    return false;
                }

                string s_out = System.IO.Path.GetExtension(nome_file_indice);
                string PathPdAUnivocoin_chiaro = "";

                // The extension is passed so the extractor knows which signed wrapper it is
                // handling. The clear XML path comes back in PathPdAUnivocoin_chiaro, and the
                // signed copy is deleted right after.
                if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(Destinazione_nome_file_indice, out PathPdAUnivocoin_chiaro, s_out, true, false))
                {
                    Errore += "Errore in fase di estrazione file in chiaro da file firmato.";
                    return false;
                }
                ClsGestoreFiles.DeleteFile(Destinazione_nome_file_indice, false);

                IdC Obj_Idc = null;
                // The clear index is needed only long enough to deserialize it into IdC, then it
                // is removed.
                DeserirializerSincro(ref Obj_Idc, PathPdAUnivocoin_chiaro);
                ClsGestoreFiles.DeleteFile(PathPdAUnivocoin_chiaro, false);


                int TotFileInPda = 0;
                List<File> ElencoFile = null;

                // Concatenates the files of every FileGroup in group order. A random index drawn
                // later therefore addresses one flat list, and TotFileInPda equals its length.
                foreach (FileGroup item in Obj_Idc.FileGroup)
                {
                    TotFileInPda += item.File.Count();
                    if (ElencoFile == null)
                    {
                        ElencoFile = item.File.ToList();
                    }
                    else
                    {
                        foreach (File item1 in item.File)
                        {
                            ElencoFile.Add(item1);
                        }
                    }
                }

                //Calcolo Numero di File da controllare in funzione di PercentualeControllo
                decimal FileDaControllare = (Math.Round(decimal.Divide(PercentualeControllo, 100) * TotFileInPda));
                // With PercentualeControllo 10 and 25 files, 0.1 × 25 = 2.5, and decimal
                // Math.Round rounds half to even, giving 2; 35 files give 3.5, which becomes 4.
                // The rounded value has no fraction, so int.TryParse reads it into iNumCheck. The
                // result must not exceed TotFileInPda, because GetRandomNumbers draws distinct
                // indices.
                int iNumCheck = 0;
                int.TryParse(FileDaControllare.ToString(), out iNumCheck);
                //-----------------------------------------------------------------------------------
                //Generazione di un elenco random di file da controllare
                List<int> ElencoDocRandom = GetRandomNumbers(iNumCheck, TotFileInPda);
                //-----------------------------------------------------------------------------------
                RapportoVerificaIntegrita rapportoFirmaUnivoca = new RapportoVerificaIntegrita();
                // The header identifies the lot, the time of the check and the company. The
                // FileIPdA block describes the index itself using the data extracted above.
                rapportoFirmaUnivoca.CodicePdA = CodLotto.ToString();
                rapportoFirmaUnivoca.DataVerifica = DateTime.Now;
                rapportoFirmaUnivoca.Ditta = ObjLotto.CodiceDitta;

                rapportoFirmaUnivoca.FileIPdA = new RapportoVerificaIntegritaFileIPdA();
                rapportoFirmaUnivoca.FileIPdA.PathFile = System.IO.Path.GetFileName(nome_file_indice);
                rapportoFirmaUnivoca.FileIPdA.Hash = new RapportoVerificaIntegritaFileIPdAHash();
                // personalCode from the signed index is stored as the index hash value and
                // labelled SHA-256.
                rapportoFirmaUnivoca.FileIPdA.Hash.Value = personalCode;
                rapportoFirmaUnivoca.FileIPdA.SoggettoProduttore = new RapportoVerificaIntegritaFileIPdASoggettoProduttore();
                rapportoFirmaUnivoca.FileIPdA.SoggettoProduttore.CodiceFiscale = CodiceFiscale;
                rapportoFirmaUnivoca.FileIPdA.SoggettoProduttore.NomeCognome = Cognome;
                rapportoFirmaUnivoca.FileIPdA.DataChiusura = dtChiusura;
                rapportoFirmaUnivoca.FileIPdA.Hash.function = "SHA-256";
                rapportoFirmaUnivoca.NumeroTotaleFileInPDA = TotFileInPda;
                // NumeroTotaleFileControllati is the sample size, not the count of passed files;
                // per-file outcomes are in ElencoFileControllati.
                rapportoFirmaUnivoca.NumeroTotaleFileControllati = iNumCheck;

                List<RapportoVerificaIntegritaFileControllato> lstRapportoFile = new List<RapportoVerificaIntegritaFileControllato>();


                // Each sampled index produces exactly one report entry. Exceptions are caught per
                // file, so one bad file is recorded as failed and the loop moves on to the next.
                foreach (int i in ElencoDocRandom)
                {
                    RapportoVerificaIntegritaFileControllato item = new RapportoVerificaIntegritaFileControllato();
                    // Index paths are relative to the package folder. The copy in the working
                    // folder keeps only the file name.
                    string PathFullFile = System.IO.Path.Combine(folder, ElencoFile[i].Path);
                    string DestinazionefilePdAUnivoco = System.IO.Path.Combine(PathTSROFirmo, System.IO.Path.GetFileName(PathFullFile));
                    item.PathFile = ElencoFile[i].Path;
                    item.Esito = new RapportoVerificaIntegritaFileControllatoEsito();
                    try
                    {
                        // Rejects index paths that resolve outside the package folder, such as a
                        // path starting with ..\. The thrown exception is caught below and marks
                        // both outcomes as failed.
                        if (!PercorsoInCartella(folder, PathFullFile))
                        {
                            throw new FileNotFoundException("File non presente nella cartella del pacchetto: " + ElencoFile[i].Path);
                        }

                        GestoreFiles.ClsGestoreFiles.CopiaFile(PathFullFile, DestinazionefilePdAUnivoco, TipoImpersonator.ServiceImpronta);

                        ClsDocumento ObjDoc = new ClsDocumento();
                        // Errore is reused as the out parameter and rewritten for each file. A
                        // non-empty value means the hash could not be computed, so both outcomes
                        // fail with that message.
                        Object objImpronta = ObjDoc.TrovaImprontaFile(DestinazionefilePdAUnivoco, out Errore, false);
                        if (Errore != string.Empty)
                        {
                            item.Esito.Integrita = "CONTROLLO_NON_SUPERATO " + Errore;
                            item.Esito.Leggibilta = "CONTROLLO_NON_SUPERATO " + Errore;
                        }
                        else
                        {
                            // BitConverter gives uppercase pairs joined by dashes, so bytes 0x0A,
                            // 0xFF become "0A-FF" and then "0AFF". The comparison below is ordinal
                            // and case-sensitive, so the index must hold uppercase hex.
                            string hash1 = BitConverter.ToString((byte[])objImpronta).Replace("-", "").Replace(" ", "");
                            item.Hash = new RapportoVerificaIntegritaFileControllatoHash();
                            item.Hash.function = "SHA-256";
                            item.Hash.Value = hash1;


                            if (hash1 != ElencoFile[i].Hash.Value)
                            {
                                item.Esito.Integrita = "CONTROLLO_NON_SUPERATO hash ricalcolato: '" + hash1 + "' non coincidente con hash presente nel file indice: '" + ElencoFile[i].Hash.Value + "'"; ;
                            }
                            else
                            {
                                item.Esito.Integrita = C_ESITO_CONTROLLO_OK;
                            }
                            
                            try
                            {
                                // Readability here only means that reading the whole copy returns
                                // a non-null array; a read exception is recorded as a failed
                                // readability check.
                                if (ClsGestoreFiles.FileReadAllBytes(DestinazionefilePdAUnivoco, false) != null)
                                {
                                    item.Esito.Leggibilta = C_ESITO_CONTROLLO_OK;
                                }
                                else
                                {
                                    item.Esito.Leggibilta = "CONTROLLO_NON_SUPERATO File vuoto o non leggibile.";
                                }
                               
                            }
                            catch (Exception ex)
                            {
                                item.Esito.Leggibilta = "CONTROLLO_NON_SUPERATO " + ex.ToString();
                            }
                        }
                        // The copy is deleted on the normal path. The check after the catch
                        // removes it when an exception interrupted the work.
                        GestoreFiles.ClsGestoreFiles.DeleteFile(DestinazionefilePdAUnivoco, false);
                    }
                    catch (Exception ex)
                    {
                        item.Esito.Integrita = "CONTROLLO_NON_SUPERATO " + ex.ToString();
                        item.Esito.Leggibilta = "CONTROLLO_NON_SUPERATO " + ex.ToString();
                    }
                    lstRapportoFile.Add(item);
                    if (ClsGestoreFiles.EsistenzaFile(DestinazionefilePdAUnivoco, false))
                    {
                        ClsGestoreFiles.DeleteFile(DestinazionefilePdAUnivoco, false);
                    }
                }
                rapportoFirmaUnivoca.ElencoFileControllati = lstRapportoFile.ToArray();

                // The report is written under a fixed name in the working folder, serialized with
                // XmlSerializer and then signed into a .p7m beside it.
                string PathRapportoVerificaIntegrita = System.IO.Path.Combine(PathTSROFirmo, "RapportoDiIntegrita.xml");

                XmlSerializer xmlSrz = new XmlSerializer(typeof(RapportoVerificaIntegrita));

                GestoreFiles.ClsGestoreFiles.SerializeStreamWrite(PathRapportoVerificaIntegrita, rapportoFirmaUnivoca, xmlSrz, false);

                string destinazioneFileXMLTSD = PathRapportoVerificaIntegrita + ".p7m";

                if (!_objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, PathRapportoVerificaIntegrita, destinazioneFileXMLTSD, false, false))
                {
                    Errore = "Inizializza Firma File  non effettuata";
                    return false;
                }

                ClsAS_IndiciPacchetti objIndice = new ClsAS_IndiciPacchetti();
                // Registration must happen before the local .p7m is deleted, because InsertIndice
                // receives that path.
                if (!ClsAS_IndiciPacchetti.InsertIndice(destinazioneFileXMLTSD, ObjLotto, ClsAS_IndiciPacchetti.TipoDoc.IPdCHECK, ref objIndice, ref Errore))
                {
                    return false;
                }

                // The lot's last-verification time is updated only after the signed report has
                // been registered.
                ObjLotto.DataUltimaVerificaIntegrita = DateTime.Now;
                ObjLotto.Update();

                GestoreFiles.ClsGestoreFiles.DeleteFile(destinazioneFileXMLTSD, false);
                GestoreFiles.ClsGestoreFiles.DeleteFile(PathRapportoVerificaIntegrita, false);

                return true;
            }
            catch (Exception ex)
            {
                // Errore is appended to rather than replaced, so any message set earlier, such as
                // the working-folder message, is kept in front of the exception text.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "Controllo integrita  ", ex.ToString());
                Errore += ex.ToString();
                return false;
            }
        }

               
        /// <summary>
        /// Returns true when percorso resolves to a location strictly under cartellaBase. The base
        /// is normalized to a full path ending in exactly one separator. That way C:\pkg does not
        /// count as containing C:\pkg2\a, and the base folder itself does not match. An empty base
        /// stands for the current directory. The comparison ignores case.
        /// </summary>
        private static bool PercorsoInCartella(string cartellaBase, string percorso)
        {
            string baseFull = Path.GetFullPath(string.IsNullOrEmpty(cartellaBase) ? "." : cartellaBase)
                .TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            string full = Path.GetFullPath(percorso);
            return full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Returns count distinct integers in the range 0 to MaxArray − 1, in draw order, by
        /// redrawing any value already taken. For example, count 3 and MaxArray 5 can give 4, 0, 2.
        /// Count 0 gives an empty list. count must not exceed MaxArray, or the redraw loop cannot
        /// finish. Contains scans the list, so cost grows with the square of count.
        /// </summary>
        public static List<int> GetRandomNumbers(int count, int MaxArray)
        {
            // A new Random seeded from the clock is created on each call.
            Random rand = new Random();
            List<int> generated = new List<int>();

            for (int i = 0; i < count; i++)
            {
                int value;
                do
                {
                    value = rand.Next(MaxArray);
                } while (generated.Contains(value));

                generated.Add(value);
            }

            return generated;
        }


        /// <summary>
        /// Builds the PdA for CodLotto from the versamento folder sPathVersamento and its signed
        /// index sPathVersamentoIndice. PathPacchetto returns the new package folder. Returns false
        /// with Errore filled when a step fails, and in that case removes the folder and the clear
        /// index.
        /// </summary>
        public static bool Crea(int CodLotto, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, string sPathVersamento, string sPathVersamentoIndice, ClsASLottiTestata lotto, List<string> ElencofileXsd, ref string PathPacchetto, ref string Errore)
        {
            // SaveElaborazioneStato publishes progress text; the 0, 0 pair marks a step with no
            // item counts.
            SaveElaborazioneStato(0, 0, "Creazione pacchetto ");
            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_RichiestaCreazione, RisultatoOperazione.Richiesta, CodLotto.ToString(), Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.PDA_RichiestaCreazione, new string[] { CodLotto.ToString() }));

            SaveElaborazioneStato(0, 0, "Controlli Iniziali PDA ");
            // Failures before CreaCartellaPacchetto return directly, because no folder or
            // extracted file exists yet.
            if (!ControlliInizialiPDA(CodLotto, ref Errore))
            {
                return false;
            }
            SaveElaborazioneStato(0, 0, "Crea Cartella Pacchetto ");
            // CreaCartellaPacchetto returns the archival package folder through PathPacchetto;
            // every later step writes into that folder.
            if (!CreaCartellaPacchetto(CodLotto, TipoPacchetto.PacchettoArchiviazione, ref PathPacchetto, ref Errore))
            {
                return false;
            }

            try
            {
                //CREA DEL FILE DI VERSAMENTO
                ClsTipoDocumento tipoDoc = new ClsTipoDocumento();
                // The document type's description is needed later as tipoDocumento for the PdA
                // index metadata.
                tipoDoc.ValorizzaClasseTipoDocumentoByCodice(lotto.TipoDocumento);

                List<RapportoDiVersamentoFile> lstVersamentoFile = new List<RapportoDiVersamentoFile>();
                //Eseguo il check se l'indice di versamento è conforme sincro, nel caso di file firmato
                //lo estraggo e lo salvo in chiaro
                IdC Obj_Idc = null;
                string sPathVersamentoIndiceChiaro = "";
                SaveElaborazioneStato(0, 0, "Controllo indice conforme standart sincro ");
                // Yields both the deserialized IdC and the path of the clear index. The checks
                // below reuse both, and the clear file is deleted at the end or by
                // TerminaConErrore.
                if (!ChekIndiceConformeSincro(_objDigitalSign, ref Errore, PathPacchetto, sPathVersamentoIndice, ref Obj_Idc, out sPathVersamentoIndiceChiaro))
                {
                    Errore = TerminaConErrore(Errore, PathPacchetto, null, sPathVersamentoIndiceChiaro);
                    return false;
                }

                // Controllo dei file presenti in File indice di versamento
                List<string> elencofile = new List<string>();
                // The incoming ElencofileXsd is replaced by a fresh list. The checks fill this
                // local list, and the caller's list object is left as it was passed.
                ElencofileXsd = new List<string>();
                // Fills elencofile and ElencofileXsd with lowercase full paths. ChekFileInPDV
                // relies on both lists, so this step must run first.
                if (!ChekFileInFileIndice(sPathVersamento, Obj_Idc, CodLotto, ref ElencofileXsd, ref elencofile, ref lstVersamentoFile, ref Errore))
                {
                    Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                    return false;
                }
                // Controllo dei file presenti posiziona sullo share di versamento
                SaveElaborazioneStato(0, 0, " Controllo presenza file nel PdV ");
                // Flags any entry in the versamento folder that the index does not reference,
                // either as a data file or as an XSD.
                if (!ChekFileInPDV(sPathVersamento, sPathVersamentoIndice, ElencofileXsd, elencofile, ref lstVersamentoFile, ref Errore))
                {
                    Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                    return false;
                }

                SaveElaborazioneStato(0, 0, " Check Metadati in PdV ");
                // Validates each file's embedded metadata and queues the search-index rows for the
                // lot.
                if (!ChekMetadati(sPathVersamento, sPathVersamentoIndiceChiaro, CodLotto, Obj_Idc, ref lstVersamentoFile, ref Errore))
                {
                    Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                    return false;
                }
                // Files are copied only after all checks pass, so a rejected package never holds
                // data files.
                if (!CopiaFileInPDA(sPathVersamento, PathPacchetto, sPathVersamentoIndice, ref Errore))
                {
                    Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                    return false;
                }
                // The company record supplies the preservation manager written into the agent of
                // the new index.
                ClsASImprontaInfAnagrafiDitte objAnagraficaDitta = ClsASImprontaInfAnagrafiDitte.GetByPk(lotto.CodiceAnagraficaDittaImprontaInf);
                // With GetIdPacchetto(CodLotto) returning P, the unsigned index is written to
                // PathPacchetto\P_IPdA.xml.
                string pathXmlGenerato = System.IO.Path.Combine(PathPacchetto, GetIdPacchetto(CodLotto) + "_IPdA.xml");
                SaveElaborazioneStato(0, 0, " Genera File Indice PDA  ");

                string RespConserv_Cognome = objAnagraficaDitta.RespConserv_Cognome;
                // When the subject type is not "F", the denomination takes the surname's place and
                // the first name is passed unchanged.
                if (objAnagraficaDitta.RespConserv_TipoSoggetto != "F")
                {
                    RespConserv_Cognome = objAnagraficaDitta.RespConserv_Denominazione;
                }

                if (!GeneraFileIndicePDA(sPathVersamentoIndiceChiaro, tipoDoc.TestaTipoDocumento.Descrizione, sPathVersamentoIndice, PathPacchetto, lotto, objAnagraficaDitta.RespConserv_CodFiscale
                    , RespConserv_Cognome, objAnagraficaDitta.RespConserv_Nome, pathXmlGenerato, ref Errore))
                {
                    Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                    return false;
                }

                SaveElaborazioneStato(0, 0, "Firma File Indice PDA  ");
                // The signed index is named by GetNomeIndicePdA, the same name ControllaIntegrita
                // later rebuilds with a .tsd extension.
                string nomefilePdAUnivoco = System.IO.Path.Combine(PathPacchetto, GetNomeIndicePdA(CodLotto));
                if (!ClsPacchettoConservazione.FirmaFileIndice(PathPacchetto, _objDigitalSign, idCertificatoFirma, true, CodLotto, pathXmlGenerato, nomefilePdAUnivoco, ref Errore))
                {
                    Errore = TerminaConErrore(Errore, PathPacchetto, lstVersamentoFile, sPathVersamentoIndiceChiaro);
                    return false;
                }
                    
                // On success only the clear index is removed; the package folder and its contents
                // stay.
                ClsGestoreFiles.DeleteFile(sPathVersamentoIndiceChiaro, false);
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "Crea PDA  ", ex.ToString());
                Errore += ex.ToString();
                return false;
            }

        }

        public static System.Array lstArray { get; set; }

        /// <summary>
        /// Cleanup for a failed Crea: deletes the package folder recursively and the clear index,
        /// then returns Errore unchanged so callers can write Errore = TerminaConErrore(...).
        /// </summary>
        private static string TerminaConErrore(string Errore, string PathPacchetto, List<RapportoDiVersamentoFile> lstVersamentoFile, string sPathVersamentoIndiceChiaro)
        {
            GestoreFiles.ClsGestoreFiles.DeleteDirectory(PathPacchetto, true);
            GestoreFiles.ClsGestoreFiles.DeleteFile(sPathVersamentoIndiceChiaro, false);
            return Errore;
        }

        /// <summary>
        /// Builds the PdA index from the clear versamento index. It rewrites the Process agent as
        /// the preservation manager, with fiscal code and name. When the lot state is "F", it also
        /// inserts a FileGroup describing the lot's signed impronte file before Process. The result
        /// is saved to PathXmlGenerato. Returns false on a failed step and logs exceptions.
        /// </summary>
        private static bool GeneraFileIndicePDA(string sPathVersamentoIndiceChiaro
            , string tipoDocumento
            , string sPathVersamentoIndiceFirmato
            , string sPathArchiviazione
            , ClsASLottiTestata lotto
            , string RespConserv_CodFiscale
            , string RespConserv_Cognome
            , string RespConserv_Nome
            , string PathXmlGenerato
            , ref string error)
        {
            try
            {
                bool b_ret = true;
                //Carico file indice chiaro
                XNamespace ns;
                XElement root;

                ClsPacchettoConservazione.LoadIndiceChiaroPDV(sPathVersamentoIndiceChiaro, out ns, out root);

                //Estraggo il processo
                XElement xeProcess = root.Element(ns + "Process");
                //Estraggo l'agente
                XElement xeAgent = xeProcess.Element(ns + "Agent");

                // The existing agent attributes are overwritten, so whatever agent the versamento
                // index declared is replaced.
                xeAgent.Attribute(ns + "type").SetValue(AgentType.person);
                xeAgent.Attribute(ns + "role").SetValue(AgentRole.PreservationManager);

                XElement agentId = xeAgent.Element(ns + "Agent_ID");

                agentId.Attribute(ns + "scheme").SetValue(Agent_IDScheme.NationalHealthCareAuthority);
                //se il codice fiscale non ha il prefisso IT lo aggiungo
                if (RespConserv_CodFiscale.Substring(0, 2).ToUpper() != "IT")
                {
                    // The prefix is added unless the value already starts with IT in any case:
                    // ABC123 becomes IT:ABC123, and it:ABC stays as it is. A value shorter than
                    // two characters makes Substring throw, and the outer catch turns that into
                    // false. The prefixed value is also the one later passed to GetInfoFile.
                    RespConserv_CodFiscale = "IT:" + RespConserv_CodFiscale;
                }
                agentId.SetValue(RespConserv_CodFiscale);
                XElement agentName = xeAgent.Element(ns + "AgentName");

                // RemoveAll clears the element's child nodes and attributes before the serialized
                // name is added.
                agentName.RemoveAll();
                NameAndSurname obj_NameAndSurName = new NameAndSurname();
                obj_NameAndSurName.FirstName = RespConserv_Nome;
                obj_NameAndSurName.LastName = RespConserv_Cognome;

                string serializedCntr = "";
                b_ret = SerializizerObjectToString(obj_NameAndSurName, typeof(NameAndSurname), ref serializedCntr, ref error);
                if (!b_ret)
                {
                    return false;
                }

                //Carico il nodo AgentName normalizzato con prefisso
                XElement nodeAgentName = XElement.Parse(serializedCntr, LoadOptions.SetBaseUri);

                // Drops every attribute on the parsed root, such as the namespace declarations
                // XmlSerializer writes, so only the element content is added to the document.
                foreach (var attr in nodeAgentName.Attributes())
                {
                    attr.Remove();
                }

                // Only the root is moved into the index namespace; its children keep the names the
                // serializer gave them.
                nodeAgentName.Name = ns + nodeAgentName.Name.LocalName;

                agentName.Add(nodeAgentName);
                //se il lotto è definitivo 
                //aggiungo file group con informazioni sul file indice di versamento firmato (FileImpronte.xml.p7m)

                if (lotto.Stato == "F")
                {
                    // The extra FileGroup holds a single File entry for the lot's signed impronte
                    // index.
                    FileGroup obj_FileGroup = new FileGroup();
                    List<File> lstFile = new List<File>();
                    // The base metadata schema from the application's Xsd folder is copied into
                    // the package under the package id plus _baseMoreInfoMetadati.xsd, and the
                    // File entry refers to it by that name.
                    string nomeFile = ClsPacchettoConservazione.GetIdPacchetto(lotto.Codice.Value) + "_baseMoreInfoMetadati.xsd";
                    string PathXsdBase = System.IO.Path.Combine(ClsFramework.PathApplicazione, System.IO.Path.Combine("Xsd", ClsPacchettoConservazione.NOME_FILE_SCHEMA_BASE));
                    string FileDestinazioneXsd = System.IO.Path.Combine(sPathArchiviazione, nomeFile);

                    ClsGestoreFiles.CopiaFile(PathXsdBase, FileDestinazioneXsd, TipoImpersonator.PdaSincro);

                    File objFileIndice = null;
                    // A non-empty error from reading the base folder setting stops generation.
                    string s_PathDirFileImpronte = ClsRALVENIAParametri.getCartellaBaseLottiFirmati(out error);
                    if (error != string.Empty)
                    {
                        return false;
                    }

                    // The source is base\Lotto_<CodDescrittivo>\FileImpronte.xml.p7m.tsd.
                    string s_folder = "Lotto_" + lotto.CodDescrittivo;
                    s_folder = System.IO.Path.Combine(s_PathDirFileImpronte, s_folder);
                    string sPathIndiceImpronteFirmato = s_folder + "\\" + "FileImpronte.xml.p7m.tsd";

                    // The copy is prefixed with the nine-digit lot code, so Codice 42 gives
                    // 000000042_FileImpronte.xml.p7m.tsd in the package folder.
                    string FileDestinazione = System.IO.Path.Combine(sPathArchiviazione, string.Format("{0:000000000}", lotto.Codice) + "_" + Path.GetFileName(sPathIndiceImpronteFirmato));

                    ClsGestoreFiles.CopiaFile(sPathIndiceImpronteFirmato, FileDestinazione, TipoImpersonator.SistemaUtentiTest);
                    // The File entry describes the copy inside the package, so its hash and name
                    // match what is actually archived.
                    if (!GetInfoFile(FileDestinazione, lotto.Codice.Value, tipoDocumento, RespConserv_CodFiscale, RespConserv_Cognome, nomeFile, false, ref error, ref b_ret, ref objFileIndice))
                    {
                        return false;
                    }

                    lstFile.Add(objFileIndice);

                    obj_FileGroup.File = lstFile.ToArray();
                    string serialized = "";
                    // The FileGroup goes through the same serialize, strip-attributes and rename
                    // steps as the agent name.
                    b_ret = SerializizerObjectToString(obj_FileGroup, typeof(FileGroup), ref serialized, ref error);
                    if (!b_ret)
                    {
                        return false;
                    }

                    XElement node = XElement.Parse(serialized, LoadOptions.SetBaseUri);

                    foreach (var attr in node.Attributes())
                    {
                        attr.Remove();
                    }

                    node.Name = ns + node.Name.LocalName;

                    // Inserted as a sibling placed before Process, so the new group precedes the
                    // process element in document order.
                    xeProcess.AddBeforeSelf(node);
                }

                // With security enabled, the file is written under an Impersonator. If the
                // impersonated user is not valid, nothing is saved and b_ret is still returned.
                if (!ClsFramework.SicurezzaAbilitata)
                {
                    root.Save(PathXmlGenerato);
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            root.Save(PathXmlGenerato);
                        }
                    }
                }
                return b_ret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", ex.ToString());
                error += ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Builds a sincro File entry for one file. The hash is uppercase hex without separators,
        /// the ID is PDA_ followed by codLotto (42 gives PDA_42), Path is the bare file name and
        /// the format is xml. MoreInfo names nomeXsd and carries the essential metadata from
        /// CreaMetadatiEssenziali. bret mirrors the metadata result. Returns false if the hash or
        /// the metadata fails.
        /// </summary>
        private static bool GetInfoFile
            (string sPathVersamentoIndiceFirmato
            , int codLotto
            , string tipoDocumento
            , string RespConserv_CodFiscale
            , string RespConserv_Cognome
            , string nomeXsd
            , bool bNotifica
            , ref string error
            , ref bool bret
            , ref File objFile)
        {
            string s_errore = "";
            ClsDocumento obj_ClsDocumento = new ClsDocumento();
            Object objImpronta = obj_ClsDocumento.TrovaImprontaFile(sPathVersamentoIndiceFirmato, out s_errore);
            // A hash error is appended to error, and objFile is left as it was passed.
            if (s_errore != string.Empty)
            {
                error += s_errore + Environment.NewLine;
                return false;
            }

            string hash1 = BitConverter.ToString((byte[])objImpronta).Replace("-", "").Replace(" ", "");
            objFile = new File();
            objFile.format = "xml";
            objFile.ID = new Identifier();
            objFile.ID.Value = "PDA_" + codLotto;
            objFile.Path = Path.GetFileName(sPathVersamentoIndiceFirmato);
            objFile.Hash = new Hash();
            objFile.Hash.Value = hash1;
            objFile.Hash.function = "SHA-256";
            objFile.MoreInfo = new MoreInfo();
            objFile.MoreInfo.XMLScheme = nomeXsd;
            MoreInfoBase obj = new MoreInfoBase();
            bret = CreaMetadatiEssenziali(obj_ClsDocumento
                , tipoDocumento
                , sPathVersamentoIndiceFirmato
                , RespConserv_CodFiscale
                , RespConserv_Cognome
                , obj
                , bNotifica
                , ref error);
            if (!bret)
            {
                return false;
            }

            objFile.MoreInfo.Item = obj;
            return true;
        }

        /// <summary>
        /// Copies every entry returned for the versamento folder into the archive folder, except
        /// the versamento index itself, which is compared case-insensitively after trimming.
        /// Progress is reported per entry. An exception stops the copy, is logged and makes the
        /// method return false.
        /// </summary>
        private static bool CopiaFileInPDA(string sPathVersamento, string sPathArchiviazione, string sPathVersamentoIndice, ref string error)
        {
            try
            {
                bool b_ret = true;

                string[] ElencoPath = ClsGestoreFiles.GetFilesDirectories(sPathVersamento);
                int count = ElencoPath.Count();
                int i = 0;
                SaveElaborazioneStato(count, i, " Copia File  ");
                foreach (string item in ElencoPath)
                {
                    i++;
                    SaveElaborazioneStato(count, i, " Copia File  ");
                    string file = "";
                    if (item.Trim().ToLower() != sPathVersamentoIndice.Trim().ToLower())
                    {
                        // The destination is a folder; the copied file's resulting path comes back
                        // through the out parameter.
                        GestoreFiles.ClsGestoreFiles.CopiaFile(item, sPathArchiviazione, out file, TipoImpersonator.SistemaUtentiTest);
                    }
                }




                return b_ret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", ex.ToString());
                error += ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// For every File in the index, finds its element in the clear XML and validates
        /// MetadatiIndici against the schema named in MoreInfo. It reads the IndiciRicerca
        /// name–value pairs, splits the ID into company, category and field, and queues an insert
        /// for DB.AS_IndiciConser. Errors are collected and the loop goes on, so a single run
        /// reports every bad file.
        /// </summary>
        private static bool ChekMetadati(string sPathVersamento, string sPathVersamentoIndiceChiaro, int CodLotto, IdC obj_Idc, ref List<RapportoDiVersamentoFile> lstVersamentoFile, ref string error)
        {
            try
            {
                XNamespace ns;
                XElement root;
                ClsPacchettoConservazione.LoadIndiceChiaroPDV(sPathVersamentoIndiceChiaro, out ns, out root);
                bool b_ret = true;
                // Clears queued inserts for the lot first, so a repeated run does not add rows a
                // second time.
                DB.AS_IndiciConser.ResetInsert(CodLotto);
                foreach (FileGroup itemfileGrup in obj_Idc.FileGroup)
                {
                    int count = obj_Idc.FileGroup.Count();
                    int i = 0;
                    SaveElaborazioneStato(count, i, " Chek Metadati in PdV ");
                    foreach (File _file in itemfileGrup.File)
                    {
                        i++;
                        SaveElaborazioneStato(count, i, " Chek Metadati in PdV ");
                        bool b_errori = false;
                        string s_error = "";
                        XElement nodeToCheck;
                        //Metodo che estrae il nodo dall'indice
                        string sCategoria = "";
                        string sidCampo = "";
                        string sDitta = "";
                        if (!GetElementFile(root, _file.ID.Value, ns, out nodeToCheck, ref s_error))
                        {
                            error += s_error + Environment.NewLine;
                            b_errori = true;
                            b_ret = false;
                        }
                        else
                        {
                            XElement moreInfo = nodeToCheck.Element(ns + "MoreInfo");


                            string XmlScheme = moreInfo.Attribute(ns + "XMLScheme").Value.ToString();
                            // MetadatiIndici and IndiciRicerca are looked up without a namespace,
                            // unlike the sincro elements around them.
                            XElement EmbeddedMetadata = moreInfo.Element(ns + "EmbeddedMetadata").Element("MetadatiIndici");

                            // The schema path must stay inside the versamento folder; only then is
                            // validation against that XSD attempted.
                            if (!PercorsoInCartella(sPathVersamento, Path.Combine(sPathVersamento, XmlScheme))
                                || !ClsPacchettoConservazione.IsValid(EmbeddedMetadata, true, ref error, Path.Combine(sPathVersamento, XmlScheme)))
                            {
                                s_error = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ValidazioneXmlMoreInfoConMetadatiIndice, new string[] { _file.ID.Value, XmlScheme }) + Environment.NewLine;
                                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", s_error);
                                error += s_error + Environment.NewLine;
                                b_errori = true;
                                b_ret = false;
                            }
                            else
                            {
                                XElement xeIndiciRicerca = EmbeddedMetadata.Element("IndiciRicerca");


                                Dictionary<string, string> dicIndiciRicerca = new Dictionary<string, string>();
                                foreach (XElement itemxeIndiciRicerca in xeIndiciRicerca.Nodes())
                                {
                                    // Dictionary.Add throws on a repeated element name; the outer
                                    // catch then ends the whole check with false.
                                    dicIndiciRicerca.Add(itemxeIndiciRicerca.Name.ToString(), itemxeIndiciRicerca.Value.ToString());
                                }
                                string idvalue = _file.ID.Value;
                                // The ID is split on underscores from the right. A_B_CAT_7 gives
                                // idCampo 7, categoria CAT and ditta A_B, with the leading parts
                                // joined back with underscores. An ID with fewer than three parts
                                // is rejected.
                                string[] ArrayId = idvalue.Split('_');

                                if (ArrayId.Length < 3)
                                {
                                    s_error = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.IDNonValidoNelFileVersamento, new string[] { idvalue }) + Environment.NewLine;
                                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", s_error);
                                    error += s_error + Environment.NewLine;
                                    b_errori = true;
                                    b_ret = false;
                                }
                                else
                                {
                                    sidCampo = ArrayId[ArrayId.Length - 1];
                                    sCategoria = ArrayId[ArrayId.Length - 2];
                                    sDitta = "";
                                    for (int a = 0; a < ArrayId.Length - 2; a++)
                                    {
                                        if (a > 0)
                                        {
                                            sDitta += "_";
                                        }
                                        sDitta += ArrayId[a];
                                    }

                                    if (!DB.AS_IndiciConser.AddCmdInsert(CodLotto, dicIndiciRicerca, _file.Path, sCategoria, sidCampo, sDitta, ref error))
                                    {
                                        s_error = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErroreInAggiornamentoTabelleIndexDiRicerca, new string[] { error }) + Environment.NewLine;
                                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", s_error);
                                        error += s_error + Environment.NewLine;
                                        b_errori = true;
                                        b_ret = false;
                                    }
                                }
                            }
                        }

                        // A report entry is built for every file, whatever its outcome. A failed
                        // file keeps the message of its last error as the note.
                        RapportoDiVersamentoFile RapVersamFile = new RapportoDiVersamentoFile();
                        RapVersamFile.ID = _file.ID.Value;
                        RapVersamFile.ditta = sDitta;
                        RapVersamFile.Categoria = sCategoria;
                        RapVersamFile.idCampo = sidCampo;
                        RapVersamFile.NomeFile = _file.Path;
                        if (b_errori)
                        {
                            RapVersamFile.EsitoVersamento = C_ESITO_ARCHIVIATO_KO;
                            RapVersamFile.NoteVersamento = s_error;
                        }
                        else
                        {
                            RapVersamFile.EsitoVersamento = C_ESITO_ARCHIVIATO_OK;
                        }

                        // An earlier entry is removed when its trimmed, lowercased NomeFile equals
                        // the Path exactly as written in the index; the new entry is then
                        // appended.
                        int i_pos = lstVersamentoFile.FindIndex(x => x.NomeFile.Trim().ToLower() == _file.Path);
                        if (i_pos >= 0)
                        {
                            lstVersamentoFile.RemoveAt(i_pos);
                        }
                        lstVersamentoFile.Add(RapVersamFile);
                    }
                }
                return b_ret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekMetadati.  ", ex.ToString());
                error += ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Finds entries in the versamento folder that are neither the index, nor a listed data
        /// file, nor a referenced XSD. Each one is logged and makes the result false. The
        /// comparison uses lowercase full paths, so the entries from GetFilesDirectories must match
        /// the Path.Combine form stored by ChekFileInFileIndice.
        /// </summary>
        private static bool ChekFileInPDV(string sPathVersamento, string sPathVersamentoIndice, List<string> ElencofileXsd, List<string> Elencofile, ref List<RapportoDiVersamentoFile> lstVersamentoFile, ref string error)
        {
            try
            {
                bool b_ret = true;

                string[] ElencoPath = ClsGestoreFiles.GetFilesDirectories(sPathVersamento);
                int count = ElencoPath.Count();
                int i = 0;
                SaveElaborazioneStato(count, i, " Chek file in PdV ");
                foreach (string item in ElencoPath)
                {
                    i++;
                    SaveElaborazioneStato(count, i, " Chek file in PdV ");

                    string sNomeMinuscolo = item.Trim().ToLower();
                    if (sNomeMinuscolo != sPathVersamentoIndice.Trim().ToLower() && !Elencofile.Contains(sNomeMinuscolo) && !ElencofileXsd.Contains(sNomeMinuscolo))
                    {
                        string s_error = Utility.clsErrori.GetErrorDescription(Utility.clsErrori
                            .enumTipoErrore.FileNonPresenteNelPdA, new string[] { item }) + Environment.NewLine;
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", s_error);
                        error += s_error;
                        b_ret = false;

                        RapportoDiVersamentoFile RapVersamFile = new RapportoDiVersamentoFile();
                        RapVersamFile.NomeFile = Path.GetFileName(sNomeMinuscolo);
                        RapVersamFile.EsitoVersamento = C_ESITO_ARCHIVIATO_KO;
                        RapVersamFile.NoteVersamento = s_error;

                        // The report changes only when an entry with the same name already exists;
                        // an unlisted file with no prior entry gets a log line and an error but no
                        // report entry.
                        int iPosFile = lstVersamentoFile.FindIndex(x => x.NomeFile.Trim().ToLower() == RapVersamFile.NomeFile);

                        if (iPosFile >= 0)
                        {
                            lstVersamentoFile.RemoveAt(iPosFile);
                            lstVersamentoFile.Add(RapVersamFile);
                        }
                    }
                }

                return b_ret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", ex.ToString());
                error += ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Checks each File of each group against the versamento folder. The file must resolve
        /// inside the folder and exist, its recomputed hash must equal the index value, and its
        /// MoreInfo XSD must exist inside the folder. Valid files and XSDs are added to the lists
        /// as lowercase full paths, each XSD once. Groups with a null File array are skipped.
        /// </summary>
        private static bool ChekFileInFileIndice(string sPathVersamento, IdC obj_Idc, int CodLotto, ref List<string> ElencofileXsd, ref List<string> Elencofile, ref List<RapportoDiVersamentoFile> lstVersamentoFile, ref string error)
        {
            try
            {
                bool b_ret = true;
                string sPathFileXsd = "";
                int count = obj_Idc.FileGroup.Count();
                int i1 = 0;
                foreach (FileGroup itemfileGrup in obj_Idc.FileGroup)
                {
                    i1++;
                    SaveElaborazioneStato(count, i1, "Estrazione info dei  file( esistenza, calcolo impronta...)  ");
                    if (itemfileGrup.File != null)
                    {
                        int count1 = itemfileGrup.File.Count();
                        int i = 0;
                        foreach (File _file in itemfileGrup.File)
                        {
                            i++;
                            SaveElaborazioneStato(count1, i, "Gruppo " + i1 + " Estrazione info dei  file( esistenza, calcolo impronta...) ");
                            RapportoDiVersamentoFile RapVersamFile = new RapportoDiVersamentoFile();
                            RapVersamFile.NomeFile = _file.Path;
                            bool b_errori = false;
                            string s_error = "";
                            // With sPathVersamento D:\pdv and Path sub\a.pdf, the stored entry is
                            // d:\pdv\sub\a.pdf; ChekFileInPDV matches against that form.
                            string sPathFilePdAUnivoco = Path.Combine(sPathVersamento, _file.Path);
                            if (!PercorsoInCartella(sPathVersamento, sPathFilePdAUnivoco) || !ClsGestoreFiles.EsistenzaFile(sPathFilePdAUnivoco))
                            {
                                s_error += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.FilePdANonEsistente, new string[] { sPathFilePdAUnivoco }) + Environment.NewLine;
                                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), s_error);
                                b_errori = true;
                                error += s_error;
                                b_ret = false;
                            }
                            else
                            {
                                // The file counts as present once it exists, even if the hash
                                // check below then fails.
                                Elencofile.Add(sPathFilePdAUnivoco.Trim().ToLower());

                                string s_Errore = "";
                                ClsDocumento obj_ClsDocumento = new ClsDocumento();
                                Object objImpronta = obj_ClsDocumento.TrovaImprontaFile(sPathFilePdAUnivoco, out s_Errore);
                                if (!string.IsNullOrEmpty(s_Errore))
                                {
                                    s_error = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ImproptaFileNonCalcolataEcc, new string[] { sPathFilePdAUnivoco, s_Errore }) + Environment.NewLine;
                                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), s_error);
                                    b_errori = true;
                                    error += s_error;
                                    b_ret = false;
                                }
                                else if (BitConverter.ToString((byte[])objImpronta).Replace("-", "").Replace(" ", "") != _file.Hash.Value)
                                {
                                    s_error = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ImpronteFileNonCoincidono, new string[] { sPathFilePdAUnivoco }) + Environment.NewLine;
                                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), s_error);
                                    b_errori = true;
                                    error += s_error;
                                    b_ret = false;
                                }

                                // The XSD is checked even after a hash mismatch, so both problems
                                // are reported in one pass.
                                sPathFileXsd = Path.Combine(sPathVersamento, _file.MoreInfo.XMLScheme).Trim().ToLower();
                                if (!ElencofileXsd.Contains(sPathFileXsd))
                                {
                                    if (!PercorsoInCartella(sPathVersamento, sPathFileXsd) || !ClsGestoreFiles.EsistenzaFile(sPathFileXsd))
                                    {
                                        s_error = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.XsdSulPdANonEsistente, new string[] { sPathFileXsd }) + Environment.NewLine;
                                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), s_error);
                                        b_errori = true;
                                        error += s_error;
                                        b_ret = false;
                                    }
                                    else
                                    {
                                        ElencofileXsd.Add(sPathFileXsd);
                                    }
                                }
                            }

                            // Each file gets one report entry: KO with the note when any check
                            // failed, OK otherwise.
                            if (b_errori)
                            {
                                RapVersamFile.EsitoVersamento = C_ESITO_ARCHIVIATO_KO;
                                RapVersamFile.NoteVersamento = s_error;
                            }
                            else
                            {
                                RapVersamFile.EsitoVersamento = C_ESITO_ARCHIVIATO_OK;
                            }

                            int i_pos = lstVersamentoFile.FindIndex(x => x.NomeFile.Trim().ToLower() == _file.Path);
                            if (i_pos >= 0)
                            {
                                lstVersamentoFile.RemoveAt(i_pos);
                            }
                            lstVersamentoFile.Add(RapVersamFile);
                        }
                    }
                }

                return b_ret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekFileInPDV.  ", ex.ToString());
                error += ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Extracts the clear XML from the signed index, deserializes it into obj_Idc and validates
        /// it against the sincro schema. pathXml starts empty, so the caller's cleanup always
        /// receives a value. An exception replaces Errore instead of appending to it.
        /// </summary>
        private static bool ChekIndiceConformeSincro(ClsDigitalSign _objDigitalSign, ref string Errore, string PathPacchetto, string sPathVersamento, ref IdC obj_Idc, out string pathXml)
        {
            pathXml = "";
            try
            {
                string s_out = System.IO.Path.GetExtension(sPathVersamento);
                if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(sPathVersamento, out pathXml, s_out, true, true))
                {
                    Errore += "Errore in fase di estrazione file in chiaro da file firmato.";
                    return false;
                }

                // Deserialization runs before schema validation. A document that does not fit IdC
                // throws here and ends in the catch, so it never reaches validation.
                DeserirializerSincro(ref obj_Idc, pathXml);


                ClsXml objXml = new ClsXml();
                if (!objXml.ValidazioneXml(pathXml, XsdConservazione(sPathVersamento), ref Errore))
                {
                    Errore = "Attenzione file xml non validato. " + Environment.NewLine + Errore;
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekIndiceConformeSincro.  ", ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Reads the file as UTF-8 text and loads it with whitespace preserved. XmlResolver is
        /// null, so no external resources are resolved. The root element is then deserialized into
        /// IdC. Exceptions propagate to the caller's catch.
        /// </summary>
        private static void DeserirializerSincro(ref IdC obj_Idc, string pathXml)
        {
            XmlDocument xmldoc = new XmlDocument();
            xmldoc.XmlResolver = null;
            //Carico il file da analizzare
            string xmlSalvato = System.IO.File.ReadAllText(pathXml, System.Text.Encoding.UTF8);

            xmldoc.PreserveWhitespace = true;
            xmldoc.LoadXml(xmlSalvato);
            XmlNodeReader nodeReader = new XmlNodeReader(xmldoc.DocumentElement);
            XmlSerializer xmlSerializer = new XmlSerializer(typeof(IdC));

            obj_Idc = (IdC)xmlSerializer.Deserialize(nodeReader);
        }

        /// <summary>
        /// Returns a one-entry list pairing the sincro namespace with the schema file in the
        /// application's Xsd folder; ValidazioneXml checks the clear index against it.
        /// </summary>
        private static List<ClsXml.XsdValidazione> XsdConservazione(string sPathVersamento)
        {
            List<ClsXml.XsdValidazione> lstXsd = new List<ClsXml.XsdValidazione>
            {
                new ClsXml.XsdValidazione
                {
                    strNamespace = "http://www.uni.com/U3011/sincro/",
                    pathXsd = Path.Combine(ClsFramework.PathApplicazione, Path.Combine("Xsd", ClsPacchettoConservazione.NOME_FILE_SCHEMA_XSD_SINCRO))
                }
            };
            return lstXsd;
        }




        #endregion
    }
}
