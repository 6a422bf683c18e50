/*
 * Extracts the unsigned content of a digitally signed file, and picks the route by the file's
 * extension. A .tsd file goes through the digital-signature component, after a check that the
 * computer is enabled for the ARCHSOST module. A .p7m file is copied into the application's App
 * folder, verified with the Chilkat wrapper and written out there under a name built from the
 * system date. Most failures are reported through ClsGestioneMessaggi.GeneraErrore and become a
 * false result, including exceptions caught at the end. On success the out parameter holds the
 * path of the extracted file.
 */
using System;
using DB;
using GestoreFiles;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    public class ClsHelperFirmati : Cls_Base
    {
        #region "Costanti"

        const string NomeClasse = "ClsHelperFirmati";

        #endregion

        #region "Variabili"

        /// <summary>
        /// Sender handed to GeneraErrore by most error reports in this class. Because it is static,
        /// a value assigned here applies to every call.
        /// </summary>
        public static object senderStatico = "";

        #endregion

        #region "Funzioni"

        /// <summary>
        /// Returns true only when an extracted file has been produced. For .tsd that means the
        /// signature component reports success; for .p7m it means the output file exists after
        /// verification. The estensioneFileOriginario argument is overwritten in the .p7m branch
        /// with the extension derived from the path. bImpersonator is passed only to the first
        /// existence check and to the .tsd extraction.
        /// </summary>
        public static bool EstraiFileOriginarioDaFileFirmatoCw(string pathFileFirmato_Assoluto, out string pathFileDaArchiviare_Assoluto, string estensioneFileOriginario, bool bBypassControlliModulo, bool bImpersonator = false)
        {
            // Assigned first, so returns taken before a path is computed leave it empty. In the
            // .p7m branch it is set before the final existence check, so a failure there returns
            // false with the path still filled.
            pathFileDaArchiviare_Assoluto = string.Empty;
            string NomeFuzione = "EstraiFileOriginarioDaFileFirmato";
            string Chiamante = GetChiamante(NomeClasse, NomeFuzione);
            string pathFileOriginario_Assoluto = default;
            string estensioneAttuale = string.Empty;
            // Passed as the message text to the .tsd extraction call.
            string Messaggio = "Si è verificata la seguente eccezione nella routine di estrazione file originario da file firmato:";
            try
            {
                // Checked first because the file may have been removed from the source folder
                // after it was listed.
                if (false == GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Il file da archiviare non è più presente! Fare il refresh della cartella d'origine");
                    return false;
                }
                // Only .tsd and .p7m are handled; every other extension falls into the final else
                // and is rejected. string.Equals compares ordinally and case-sensitively.
                if (false == GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathFileFirmato_Assoluto, out estensioneAttuale))
                    return false;

                if (estensioneAttuale.Equals(".tsd"))
                {
                    // The .tsd route needs the ARCHSOST module enabled on this computer; the .p7m
                    // route does not check it.
                    if (new ClsSecurity(null).IsComputerAbilitatoModulo(ClsStrutture.enumModuli.ARCHSOST) == false)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Non si dispone del modulo firma digitale/archiviazione sostitutiva" + Environment.NewLine + "Causa: il computer non è abilitato per la firma digitale");
                        return false;
                    }
                    // The using block disposes the signature object on every return inside it.
                    // Initialization must succeed before instantiation, and both must succeed
                    // before extraction.
                    using (ClsDigitalSign ObjDigitalSignCw = new ClsDigitalSign(null))
                    {
                        ObjDigitalSignCw.senderPerGestore = null;
                        //Inizializzazione oggetto firma digitale
                        if (false == ObjDigitalSignCw.InizializzaOggettoFirmaDigitale())
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "L'oggetto di firma digitale non è stato correttamente inizializzato");
                            return false;
                        }
                        //Istanziazione oggetto firma digitale
                        if (false == ObjDigitalSignCw.IstanziaOggettoFirmaDigitale())
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "L'oggetto di firma digitale non è stato correttamente istanziato");
                            return false;
                        }
                        // Filled by reference by the extraction call; its value is not read
                        // afterwards.
                        int RiuscitaSalvataggio = 0;
                        if (ObjDigitalSignCw.EstraiFileOriginarioDaFileMarcato(pathFileFirmato_Assoluto, bImpersonator, ref RiuscitaSalvataggio, Messaggio, out pathFileOriginario_Assoluto))
                        {
                            pathFileDaArchiviare_Assoluto = pathFileOriginario_Assoluto;
                            return true;
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Il file è marcato e non è possibile estrarre il contenuto.");
                            return false;
                        }
                    }
                }
                else if (estensioneAttuale.Equals(".p7m"))
                {
                    // Strips the trailing .p7m to get the original name, e.g. C:\In\a.xml.p7m
                    // becomes C:\In\a.xml. It is used only to derive the extension.
                    pathFileOriginario_Assoluto = pathFileFirmato_Assoluto.Substring(0, pathFileFirmato_Assoluto.Length - ".p7m".Length);

                    // Working copy in the App folder under the signed file's own name. A copy left
                    // by an earlier run is deleted first, so the copy starts from a fresh file.
                    string NomeFileAttualeCw = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                    if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(NomeFileAttualeCw, false))
                        GestoreFiles.ClsGestoreFiles.DeleteFile(NomeFileAttualeCw, false);
                    GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, NomeFileAttualeCw, TipoImpersonator.LOCALE);
                    //determino estensione (che non abbiamo aggiungendo .p7m. es: .xml
                    if (false == GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathFileOriginario_Assoluto, out estensioneFileOriginario))
                        return false;

                    if (false == GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathFileOriginario_Assoluto, out estensioneFileOriginario))
                        return false;
                    // Output path: the App folder, then the formatted system date, then the
                    // original extension, so an .xml source yields an .xml file in App.
                    pathFileDaArchiviare_Assoluto = GestoreFiles.ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione)
                                                    + GestoreFiles.ClsGestoreFiles.QualifyPath("App")
                                                    + ClsFramework.GetDataSistemaFormattata()
                                                    + estensioneFileOriginario;

                    // The wrapper is built from the Chilkat path supplied by UtilityBF and
                    // unlocked before use. VerifyP7M writes the enclosed content to the output
                    // path, and success is judged afterwards only by whether that file exists, not
                    // by a return value.
                    ChilkatWrapper.Crypt2Wrapper crypt2;
                    crypt2 = new ChilkatWrapper.Crypt2Wrapper(UtilityBF.PathChilkat());

                    //Inizializzazione oggetto Chilkat
                    crypt2.UnlockComponent();
                    //estraggo il contenuto in chiaro del file
                    crypt2.VerifyP7M(NomeFileAttualeCw, pathFileDaArchiviare_Assoluto);
                    // The working copy is removed before the result is checked, so it does not
                    // stay in the App folder whatever VerifyP7M produced.
                    GestoreFiles.ClsGestoreFiles.DeleteFile(NomeFileAttualeCw, false);
                    if (false == GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare_Assoluto, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(
                            "",
                            Chiamante,
                            "Estrazione del file originario dal file firmato non riuscita");
                        return false;
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(
                                "",
                                Chiamante,
                                "Il file passato non risulta essere un file firmato digitalmente"
                                );
                    return false;
                }

                // Reached only by the .p7m branch; the .tsd branch returns inside its using block.
                return true;

            }
            catch (Exception objException)
            {
                // Any exception, including ones from the file copy or the Chilkat calls, is
                // reported with its full text and turned into false.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, objException.ToString());
                return false;
            }

        }

        #endregion
    }
}
