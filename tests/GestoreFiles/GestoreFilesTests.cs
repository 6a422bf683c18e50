/*
 * Exercises the file operations of ClsGestoreFiles on real files that NuovoFile writes into the
 * temporary folder from CartellaDiProva. The operations covered are existence checks, copy, move,
 * delete, save, folder creation and path helpers. Each test calls the static methods, then
 * verifies the return value and the disk state directly with System.IO. Failures are expected as
 * false plus a message in the message list that CartellaDiProva turns on. The shared collection
 * keeps these tests from running in parallel with the other GestoreMessaggi tests, because that
 * list is static.
 */
using System;
using System.IO;
using GestoreFiles;
using GestoreFramework;
using GestoreMessaggi;
using Xunit;

namespace Tests.GestoreFiles
{
    /// <summary>
    /// Copia, spostamento, cancellazione, esistenza e percorsi di ClsGestoreFiles su file che il test crea.
    /// </summary>
    [Collection("GestoreMessaggi")]
    public class GestoreFilesTests : CartellaDiProva
    {
        /// <summary>
        /// Writes text content and returns the full path, so tests can pass it straight to
        /// ClsGestoreFiles.
        /// </summary>
        private string NuovoFile(string nome, string contenuto)
        {
            string path = Path.Combine(cartella, nome);
            File.WriteAllText(path, contenuto);
            return path;
        }

        [Fact]
        public void EsistenzaDiFileECartelle()
        {
            string file = NuovoFile("presente.txt", "testo");

            Assert.True(ClsGestoreFiles.EsistenzaFile(file, false));
            Assert.False(ClsGestoreFiles.EsistenzaFile(Path.Combine(cartella, "assente.txt"), false));
            Assert.True(ClsGestoreFiles.EsistenzaCartella(cartella, false));
            Assert.False(ClsGestoreFiles.EsistenzaCartella(Path.Combine(cartella, "assente"), false));
        }

        [Fact]
        public void CopiaUnFileSuUnPercorsoESovrascriveLaDestinazione()
        {
            string sorgente = NuovoFile("sorgente.txt", "contenuto nuovo");
            string destinazione = NuovoFile("destinazione.txt", "contenuto vecchio");

            // The destination already exists with other content, so success means it was
            // overwritten and the source was kept.
            Assert.True(ClsGestoreFiles.CopiaFile(sorgente, destinazione, TipoImpersonator.NativoProgramma, false));
            Assert.Equal("contenuto nuovo", File.ReadAllText(destinazione));
            Assert.True(File.Exists(sorgente));
        }

        [Fact]
        public void CopiaUnFileInUnaCartellaConLoStessoNome()
        {
            string sorgente = NuovoFile("documento.txt", "dati");
            string sottocartella = Directory.CreateDirectory(Path.Combine(cartella, "copie")).FullName;

            string nuovoNome;
            // When the destination is a folder, the copy keeps the original name and reports the
            // full new path through nuovoNome.
            Assert.True(ClsGestoreFiles.CopiaFile(sorgente, sottocartella, out nuovoNome, TipoImpersonator.NativoProgramma, false));
            Assert.Equal(Path.Combine(sottocartella, "documento.txt"), nuovoNome);
            Assert.Equal("dati", File.ReadAllText(nuovoNome));
        }

        [Fact]
        public void CopiaDiUnFileAssenteFallisce()
        {
            Assert.False(ClsGestoreFiles.CopiaFile(Path.Combine(cartella, "assente.txt"), Path.Combine(cartella, "copia.txt"), TipoImpersonator.NativoProgramma, false));
            Assert.False(File.Exists(Path.Combine(cartella, "copia.txt")));
            // Reading the list with true also leaves it for the next test; it must hold the copy
            // error text.
            Assert.NotEqual(string.Empty, ClsGestioneMessaggi.GettMessaggiArray(true));
        }

        [Fact]
        public void SeLoSpostamentoFallisceLaDestinazionePrecedenteResta()
        {
            string destinazione = NuovoFile("destinazione.txt", "contenuto vecchio");

            // With a missing source, the call must fail without having removed or altered the
            // existing destination.
            Assert.False(ClsGestoreFiles.DeleteCopiaFile(Path.Combine(cartella, "assente.txt"), destinazione, TipoImpersonator.NativoProgramma));
            Assert.Equal("contenuto vecchio", File.ReadAllText(destinazione));
        }

        [Fact]
        public void SalvaUnFilePiuCortoSopraUnoPiuLungo()
        {
            string file = NuovoFile("documento.txt", "un contenuto vecchio e piu' lungo");

            // The new content is 5 bytes over a 33-character file. Reading back exactly "nuovo"
            // proves the file was truncated, not just overwritten at the start.
            Assert.True(ClsGestoreFiles.SalvaFileByPathAssoluto(new MemoryStream(System.Text.Encoding.UTF8.GetBytes("nuovo")), file, false, false));
            Assert.Equal("nuovo", File.ReadAllText(file));
        }

        [Fact]
        public void SpostaUnFileInUnaCartella()
        {
            string sorgente = NuovoFile("da_spostare.txt", "dati");
            string destinazione = Directory.CreateDirectory(Path.Combine(cartella, "spostati")).FullName;

            string errore = string.Empty;
            Assert.True(ClsGestoreFiles.SpostaFile(sorgente, destinazione, ref errore));
            Assert.False(File.Exists(sorgente));
            Assert.Equal("dati", File.ReadAllText(Path.Combine(destinazione, "da_spostare.txt")));
        }

        [Fact]
        public void CancellaUnFileDiSolaLetturaInsiemeAllaSuaAnteprima()
        {
            string immagine = NuovoFile("foto.jpg", "non importa il contenuto");
            string anteprima = NuovoFile("foto_thumb.jpg", "anteprima");
            // The ReadOnly attribute checks that DeleteFile still removes the file and also
            // deletes its `_thumb` sibling.
            File.SetAttributes(immagine, FileAttributes.ReadOnly);

            Assert.True(ClsGestoreFiles.DeleteFile(immagine, false));
            Assert.False(File.Exists(immagine));
            Assert.False(File.Exists(anteprima));
            // Deleting a file that no longer exists still counts as success.
            Assert.True(ClsGestoreFiles.DeleteFile(immagine, false));
        }

        [Fact]
        public void CreaUnaCartellaSoloSeManca()
        {
            Assert.True(ClsGestoreFiles.CreaCartellaSeInesistente(cartella, "nuova", false));
            Assert.True(Directory.Exists(Path.Combine(cartella, "nuova")));
            // The call is idempotent: an existing folder also returns true.
            Assert.True(ClsGestoreFiles.CreaCartellaSeInesistente(cartella, "nuova", false));
            // The parent folder is not created, so a missing parent makes the call fail.
            Assert.False(ClsGestoreFiles.CreaCartellaSeInesistente(Path.Combine(cartella, "assente"), "nuova", false));
        }

        [Fact]
        public void PercorsiAssolutiERelativiDiUnFile()
        {
            // The two dots and uppercase extension show that only the last extension is split off.
            string file = NuovoFile("Relazione.Finale.PDF", "dati");

            Assert.Equal(cartella, ClsGestoreFiles.GetPathFromFile(file, false));
            // A missing file gives an empty string rather than its folder.
            Assert.Equal(string.Empty, ClsGestoreFiles.GetPathFromFile(Path.Combine(cartella, "assente.pdf"), false));
            Assert.Equal(cartella, ClsGestoreFiles.FileInfoDirectoryFullName(file, false));
            Assert.Equal("Relazione.Finale.PDF", ClsGestoreFiles.GetNomeFilesFromPath(file));
            Assert.Equal("Relazione.Finale", ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(file));
            // FileInfoExtension keeps the original case, while TrovaEstensione below returns it
            // lowercased.
            Assert.Equal(".PDF", ClsGestoreFiles.FileInfoExtension(file, false));

            string estensione;
            Assert.True(ClsGestoreFiles.TrovaEstensione(file, out estensione));
            Assert.Equal(".pdf", estensione);
            // A name with no extension returns false and clears the out value to empty.
            Assert.False(ClsGestoreFiles.TrovaEstensione("senza_estensione", out estensione, false));
            Assert.Equal(string.Empty, estensione);

            // A trailing backslash is added only when it is missing, so both forms give the same
            // result.
            Assert.Equal("C:\\Archivio\\", ClsGestoreFiles.QualifyPath("C:\\Archivio"));
            Assert.Equal("C:\\Archivio\\", ClsGestoreFiles.QualifyPath("C:\\Archivio\\"));
            string nome;
            Assert.True(ClsGestoreFiles.TrovaNomeFileInPath("C:\\Archivio\\2024\\fattura.xml", out nome));
            Assert.Equal("fattura.xml", nome);
        }

        [Fact]
        public void LaCartellaDiAppoggioStaNellaCartellaDelProgramma()
        {
            string cartellaProgramma = Path.GetDirectoryName(typeof(ClsFramework).Assembly.Location);
            string errore = string.Empty;

            string appoggio = ClsGestoreFiles.GetPath_Appoggio(ref errore);

            Assert.Equal(string.Empty, errore);
            // PATH_APPLICAZIONE is the framework assembly's folder with a trailing separator.
            Assert.Equal(cartellaProgramma + Path.DirectorySeparatorChar, ClsFramework.PATH_APPLICAZIONE);
            Assert.StartsWith(ClsFramework.PATH_APPLICAZIONE, appoggio);
            // An App subfolder under the program folder is expected to exist after the call.
            Assert.True(Directory.Exists(Path.Combine(cartellaProgramma, "App")));
        }
    }
}
