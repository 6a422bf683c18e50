/*
 * Exercises ClsFunzioni string and list helpers and clsFile's reading of query XML files from a
 * folder. The navigation test uses one four-document list whose entries alternate between two
 * first values, so the same calls give different indices depending on the final flag. The XML test
 * writes its files into a fresh temporary folder and removes it in finally.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Utility;
using Xunit;

namespace Tests.Utility
{
    /// <summary>
    /// Percorsi, nomi di file e navigazione fra i documenti (anteprima), e lettura dei file XML delle query di aggiornamento.
    /// </summary>
    public class FunzioniTests
    {
        [Fact]
        public void PercorsiENomiDiFile()
        {
            // Only a trailing backslash is removed; a path without one comes back unchanged.
            Assert.Equal(@"C:\Dati\Archivio", ClsFunzioni.DequalifyPath(@"C:\Dati\Archivio\"));
            Assert.Equal(@"C:\Dati", ClsFunzioni.DequalifyPath(@"C:\Dati"));
            // Padding goes on the left up to the given length; longer input, as "1234567" with
            // length 6, is kept whole, not cut.
            Assert.Equal("000042", ClsFunzioni.GetStringaLunghezzaFissa("42", 6, '0'));
            Assert.Equal("1234567", ClsFunzioni.GetStringaLunghezzaFissa("1234567", 6, '0'));
            Assert.True(ClsFunzioni.IsNumeric("15"));
            Assert.False(ClsFunzioni.IsNumeric("1,5x"));

            // The application path must be a real folder holding Utility.dll, here the test output
            // folder.
            string cartella = clsFile.GetPathApplicazione();
            Assert.True(Directory.Exists(cartella));
            Assert.True(File.Exists(Path.Combine(cartella, "Utility.dll")));
        }

        [Fact]
        public void NavigazioneFraDocumentiConESenzaBloccoCategoria()
        {
            // Indices 0 to 3 hold (1,10), (2,20), (1,11), (2,21). With the flag false moves follow
            // the list order; with true they skip entries with another first value: after (1,10)
            // the next is index 2, and at (1,11), the last with first value 1, the next stays 2.
            var documenti = new List<Documento> { new Documento(1, 10), new Documento(2, 20), new Documento(1, 11), new Documento(2, 21) };

            Assert.Equal(1, ClsFunzioni.GetIndexSuccessivo(documenti, 1, 10, false));
            Assert.Equal(2, ClsFunzioni.GetIndexSuccessivo(documenti, 1, 10, true));
            Assert.Equal(2, ClsFunzioni.GetIndexSuccessivo(documenti, 1, 11, true));
            Assert.Equal(0, ClsFunzioni.GetIndexPrecedente(documenti, 1, 11, true));
            Assert.Equal(1, ClsFunzioni.GetIndexPrecedente(documenti, 1, 11, false));
            Assert.Equal(3, ClsFunzioni.GetIndexUltimo(documenti, 1, 10, false));
            Assert.Equal(2, ClsFunzioni.GetIndexUltimo(documenti, 1, 10, true));
            Assert.Equal(1, ClsFunzioni.GetIndexPrimo(documenti, 2, 21, true));
            // A second value not in the list still yields index 0, the first entry with first
            // value 1; an unknown first value gives -1.
            Assert.Equal(0, ClsFunzioni.GetIndex(documenti, 1, 99));
            Assert.Equal(-1, ClsFunzioni.GetIndex(documenti, 3, 10));

            var chiavi = new List<int> { 5, 6, 7 };
            // At either end of a plain key list the index stays put instead of wrapping around.
            Assert.Equal(2, ClsFunzioni.GetIndexSuccessivo(chiavi, 7));
            Assert.Equal(0, ClsFunzioni.GetIndexPrecedente(chiavi, 5));
        }

        [Fact]
        public void QueryDeiFileXmlInOrdineDiNomeConParametri()
        {
            string cartella = Path.Combine(Path.GetTempPath(), "UtilityTests_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(cartella);
            try
            {
                // B.xml is written before A.xml, yet the result follows file names, so A's query
                // comes first.
                File.WriteAllText(Path.Combine(cartella, "B.xml"),
                    "<Queries><Query ordine=\"7\"><Text>UPDATE T SET A = @Ditta</Text><Parametri><parametro>Ditta</parametro></Parametri></Query></Queries>");
                File.WriteAllText(Path.Combine(cartella, "A.xml"),
                    "<Queries><Query><Text>SELECT 1</Text></Query></Queries>");

                List<queryXml> query = clsFile.ReadXml(cartella);

                Assert.Equal(2, query.Count);
                Assert.Equal("SELECT 1", query[0].query);
                // A Query without the ordine attribute gets 0, and one without Parametri gets an
                // empty list.
                Assert.Equal(0, query[0].ordine);
                Assert.Empty(query[0].parametri);
                Assert.Equal(7, query[1].ordine);
                // Parameters come back as the string "{ Value = Ditta }", not as the bare name.
                Assert.Equal("{ Value = Ditta }", query[1].parametri[0]);
                // Passing a file name restricts the reading to that single file.
                Assert.Single(clsFile.ReadXml(cartella, "B.xml"));
            }
            finally
            {
                Directory.Delete(cartella, true);
            }
        }
    }
}
