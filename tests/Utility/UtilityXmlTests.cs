/*
 * Round-trips a settings object through ClsUtilityXml, to a file and back and from a loaded
 * XmlDocument, and checks how failures reach the caller. Writing reports errors through its return
 * value and ref string, while reading a file that is not XML throws.
 */
using System;
using System.IO;
using System.Xml;
using Utility;
using Xunit;

namespace Tests.Utility
{
    /// <summary>
    /// I file XML delle impostazioni (parametri di avvio batch, export, integrazioni) si scrivono e si rileggono con ClsUtilityXml.
    /// </summary>
    public class UtilityXmlTests
    {
        /// <summary>
        /// The fields mix a path, a date kept as text and an int, so the round trip checks both
        /// strings and a number.
        /// </summary>
        public class Impostazioni
        {
            public string percorso;
            public string data;
            public int numero;
        }

        [Fact]
        public void ScritturaERiletturaDaFileEDaDocumento()
        {
            // GetTempFileName creates an empty file, which the write then replaces with the XML.
            string file = Path.GetTempFileName();
            try
            {
                var scritte = new Impostazioni { percorso = @"C:\Export", data = "05/03/2024", numero = 3 };
                string errore = "";
                Assert.True(ClsUtilityXml.SerializeToFile(file, scritte, typeof(Impostazioni), ref errore));
                Assert.Equal("", errore);

                var lette = (Impostazioni)ClsUtilityXml.DeSerializeFromFile(file, typeof(Impostazioni));
                Assert.Equal(scritte.percorso, lette.percorso);
                Assert.Equal(scritte.data, lette.data);
                Assert.Equal(3, lette.numero);

                var documento = new XmlDocument();
                documento.Load(file);
                // Deserializing from the XmlDocument must give the same object as reading the file
                // directly.
                Assert.Equal(@"C:\Export", ClsUtilityXml.Deserialize<Impostazioni>(documento, typeof(Impostazioni)).percorso);
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void ErroriDiScritturaELetturaArrivanoAlChiamante()
        {
            string errore = "";
            // The target folder does not exist, so the write fails; it returns false with a
            // message instead of throwing.
            Assert.False(ClsUtilityXml.SerializeToFile(Path.Combine(Path.GetTempPath(), "manca_" + Guid.NewGuid().ToString("N"), "x.xml"), new Impostazioni(), typeof(Impostazioni), ref errore));
            Assert.NotEqual("", errore);

            string file = Path.GetTempFileName();
            try
            {
                File.WriteAllText(file, "non xml");
                // A malformed file is not turned into null or false: the exception reaches the
                // caller.
                Assert.ThrowsAny<Exception>(() => ClsUtilityXml.DeSerializeFromFile(file, typeof(Impostazioni)));
            }
            finally
            {
                File.Delete(file);
            }
        }
    }
}
