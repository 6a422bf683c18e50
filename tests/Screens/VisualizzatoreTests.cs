using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Threading;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using UglyToad.PdfPig.Core;
using UglyToad.PdfPig.Fonts.Standard14Fonts;
using UglyToad.PdfPig.Writer;
using Utility;
using Vintasoft.Imaging.UI;
using Xunit;

namespace Tests.Screens
{
    /// <summary>
    /// Una categoria con un PDF di due pagine archiviato dal percorso dell'archiviazione (ClsDocumento.SalvaDocumento); la categoria e'
    /// quella degli allegati nei parametri, che il visualizzatore mostra anche senza i moduli della licenza.
    /// </summary>
    public class DatabaseVisualizzatore : DatabaseSchermate, IDisposable
    {
        public readonly string Archivio = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "bf_test_visualizzatore_" + Guid.NewGuid().ToString("N"))).FullName;
        public readonly int Categoria;

        public DatabaseVisualizzatore() : this("bf_test_schermi_visualizzatore", "Contratto_Rossi.pdf", Pdf()) { }

        protected DatabaseVisualizzatore(string nome, string nomeFile, byte[] contenuto) : base(nome)
        {
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT"); // la cultura del programma
            Esegui("UPDATE Parametri SET PathBaseFileIndicizzati = @p0", Archivio);
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = "Contratti firmati";
            categoria.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria(null) { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 40, Posizione = 1, Visibile = true, ValDefault = "" } };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Schermate.Messaggi());
            Categoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "Contratti firmati").Codice.Value;
            Esegui("UPDATE Parametri SET idCategorieAllegati = @p0", Categoria);

            string file = Path.Combine(Archivio, nomeFile);
            File.WriteAllBytes(file, contenuto);
            // i passi dell'archiviazione di un file (ClsArchiviazioneMassiva)
            ClsDocumento doc = ClsDocumento.GetDocumentoById(Categoria, 0, false);
            doc.PathCompletoFileDowload = doc.PathCompletoFile = file;
            doc.LoadStreamFromfile(file, false);
            doc.SetNomeFile(Path.GetFileName(file));
            doc.ValoriCorpo.Single(v => v.CorpoCat.Nome == "Cliente").Valore = "Rossi";
            Assert.True(doc.SalvaDocumento(), Schermate.Messaggi());
        }

        internal static byte[] Pdf()
        {
            PdfDocumentBuilder pdf = new PdfDocumentBuilder();
            PdfDocumentBuilder.AddedFont font = pdf.AddStandard14Font(Standard14Font.Helvetica);
            for (int pagina = 1; pagina <= 2; pagina++) pdf.AddPage(595, 842).AddText("Contratto, pagina " + pagina, 24, new PdfPoint(72, 770), font);
            return pdf.Build();
        }

        public new void Dispose()
        {
            base.Dispose();
            Directory.Delete(Archivio, true);
        }
    }

    /// <summary>Il documento della categoria e' una scansione TIFF di una pagina 2x2 grigia senza i tag della risoluzione.</summary>
    public class DatabaseVisualizzatoreTiff : DatabaseVisualizzatore
    {
        public DatabaseVisualizzatoreTiff() : base("bf_test_schermi_visualizzatore_tiff", "Scansione_Rossi.tif", Tiff()) { }

        private static byte[] Tiff()
        {
            MemoryStream ms = new MemoryStream();
            BinaryWriter w = new BinaryWriter(ms);
            w.Write(new byte[] { 0x49, 0x49, 42, 0 }); // little endian, prima IFD a 8
            w.Write(8);
            // larghezza, altezza, bit, compressione, fotometria, strip, campioni, righe per strip, byte della strip: nessuna risoluzione
            short[][] tag = { new short[] { 256, 3, 2 }, new short[] { 257, 3, 2 }, new short[] { 258, 3, 8 }, new short[] { 259, 3, 1 }, new short[] { 262, 3, 1 },
                new short[] { 273, 4, 8 + 2 + 9 * 12 + 4 }, new short[] { 277, 3, 1 }, new short[] { 278, 3, 2 }, new short[] { 279, 4, 4 } };
            w.Write((short)tag.Length);
            foreach (short[] t in tag) { w.Write(t[0]); w.Write(t[1]); w.Write(1); w.Write((int)t[2]); }
            w.Write(0);
            w.Write(new byte[] { 0, 255, 255, 0 });
            return ms.ToArray();
        }
    }

    /// <summary>
    /// frm_Visualizzatore, la ricerca base del menu: il visualizzatore registra per prima cosa la licenza della libreria di imaging, che
    /// qui non c'e' e rifiuta; il test comincia dietro quel controllo, con i passi che frmVisualizzatore fa dopo la registrazione e il
    /// caricamento delle categorie della ricerca base. Scelta la categoria, la schermata carica il suo documento: gli attributi e le
    /// pagine del file nel visualizzatore.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class VisualizzatoreTests : IClassFixture<DatabaseVisualizzatore>
    {
        private readonly DatabaseVisualizzatore db;
        public VisualizzatoreTests(DatabaseVisualizzatore db)
        {
            this.db = db;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT"); // la cultura del programma
        }

        private static void Passo(frm_Visualizzatore frm, string metodo, params object[] argomenti)
        {
            MethodInfo m = typeof(frm_Visualizzatore).GetMethods(BindingFlags.Instance | BindingFlags.NonPublic).Single(x => x.Name == metodo && x.GetParameters().Length == argomenti.Length);
            try { m.Invoke(frm, argomenti); }
            catch (TargetInvocationException e) { ExceptionDispatchInfo.Capture(e.InnerException).Throw(); }
        }

        private static readonly string[] ModuliDellaLicenza = Schermate.SenzaLicenza.Concat(new[] { "Id Modulo non valido." }).ToArray();

        /// <summary>Il visualizzatore dietro la registrazione della licenza, con la categoria scelta; chi lo apre lo chiude.</summary>
        public static frm_Visualizzatore Mostra(int categoria)
        {
            Schermate.Messaggi();
            frm_Visualizzatore frm = new frm_Visualizzatore(false);
            Assert.Contains("Licenza della libreria di visualizzazione non registrata.", Schermate.Messaggi()); // il costruttore si ferma qui
            // i passi di frmVisualizzatore dopo la registrazione, poi il caricamento delle categorie del costruttore della ricerca base
            Passo(frm, "LodDimensioniMiniature");
            Passo(frm, "InitializeComponent");
            Passo(frm, "LoadComboCategoria", false);
            frm.Show();
            Application.DoEvents();
            Schermate.NessunMessaggio(ModuliDellaLicenza);

            RadDropDownList categorie = Finestre.Trova<RadDropDownList>(frm, "cmbCambiaCategoria");
            Assert.Equal(new[] { "Contratti firmati" }, categorie.Items.Select(i => i.Text));
            categorie.SelectedValue = categoria;
            Application.DoEvents();
            Schermate.NessunMessaggio(ModuliDellaLicenza);
            return frm;
        }

        [Fact]
        public void CercaLaCategoriaEMostraIlDocumento()
        {
            frm_Visualizzatore frm = Mostra(db.Categoria);
            try
            {
                ImageViewer pagine = Finestre.Trova<ImageViewer>(frm, "imageViewer");
                Assert.Equal(2, pagine.Images.Count);
                Assert.Equal(0, pagine.FocusedIndex);
                Assert.Equal("1", Finestre.Trova<RadTextBox>(frm, "txtIdDocumentoCorrente").Text);
                Assert.Equal(" \\ 1", Finestre.Trova<RadLabel>(frm, "lblTotDocumenti").Text);
                Assert.Contains("Rossi", Finestre.Trova<Control>(frm, "pnlCampi").Controls.OfType<TextBox>().Select(t => t.Text));
            }
            finally
            {
                frm.Close();
            }
        }

        /// <summary>Aperto dall'SDK con i documenti di un'altra categoria, scelta questa categoria il visualizzatore non ne mostra i documenti.</summary>
        [Fact]
        public void SdkSenzaDocumentiDellaCategoria()
        {
            frm_Visualizzatore frm = Mostra(db.Categoria);
            try
            {
                // i documenti che l'SDK passa al costruttore (frm_Visualizzatore(listaDocSDK, true)): nessuno di questa categoria
                typeof(frm_Visualizzatore).GetField("SDK", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(frm, true);
                typeof(frm_Visualizzatore).GetField("listaDocumentiSDK", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(frm, new Dictionary<int, List<int>> { { db.Categoria + 1000, new List<int> { 1 } } });
                RadDropDownList categorie = Finestre.Trova<RadDropDownList>(frm, "cmbCambiaCategoria");
                categorie.SelectedIndex = -1;
                categorie.SelectedValue = db.Categoria;
                Application.DoEvents();
                Assert.Equal("", Finestre.Trova<RadLabel>(frm, "lblTotDocumenti").Text);
                Assert.Empty((List<Documento>)typeof(frm_Visualizzatore).GetField("listaDocumenti", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(frm));
            }
            finally
            {
                frm.Close();
            }
        }

        /// <summary>L'associazione multipla del documento (frmAssociazioneMultiplaEspansa): "Seleziona tutti" premuto due volte associa ogni riga una volta.</summary>
        [Fact]
        public void SelezionaTuttiDueVolteAssociaUnaVolta()
        {
            db.Esegui("INSERT INTO Tabelle (Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale, Schedulazione) VALUES (1, 'Province', 'N', 'S', 'N')");
            db.Esegui("INSERT INTO CampiTabella (CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Autoincrementante) " +
                "VALUES (1, 1, 1, 'Sigla', 'A', 2, 'S', '', 'S', 'S', 'S', 'N')");
            db.Esegui("CREATE TABLE [T_Province] ([Sigla] NVARCHAR(2) NOT NULL PRIMARY KEY)");
            db.Esegui("INSERT INTO [T_Province] (Sigla) VALUES ('MI'), ('TO')");
            db.Esegui("INSERT INTO MultiFile_CategoriaTabBase (CodiceCategoria, CodiceTabBase, ordine) VALUES (@p0, 1, 1)", db.Categoria);
            ClsDocumento doc = ClsDocumento.GetDocumentoById(db.Categoria, 1, false);
            using (frmAssociazioneMultiplaEspansa frm = new frmAssociazioneMultiplaEspansa(doc, null, false, false))
            {
                frm.Show();
                Application.DoEvents();
                ucVisualizzatoreMultifile uc = Finestre.Trova<ucVisualizzatoreMultifile>(frm, "ucVisualizzatoreMultifile_1");
                Finestre.Trova<RadDropDownList>(uc, "cmbStatoDocumento").SelectedValue = ""; // TUTTI
                Finestre.Trova<RadButton>(uc, "btnSelezionaTutti").PerformClick();
                Finestre.Trova<RadButton>(uc, "btnSelezionaTutti").PerformClick();
                Assert.Equal(new[] { "MI", "TO" }, doc.AssociazioneMultifile.Select(a => a.ValoreKeyTabBase).OrderBy(v => v));
            }
        }
    }

    /// <summary>
    /// L'indicizzazione (frm_Visualizzatore in inserimento, dietro la registrazione della licenza di imaging): il file della cartella
    /// sorgente dell'utente con una pagina tolta e' archiviato con quella pagina in meno, e lascia la cartella.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class IndicizzazioneTests : IClassFixture<DatabaseVisualizzatore>
    {
        private readonly DatabaseVisualizzatore db;
        public IndicizzazioneTests(DatabaseVisualizzatore db) { this.db = db; }

        [Fact]
        public void UnaPaginaTolta()
        {
            string sorgente = Directory.CreateDirectory(Path.Combine(db.Archivio, "Sorgente")).FullName, file = Path.Combine(sorgente, "Ordine_Verdi.pdf");
            File.WriteAllBytes(file, DatabaseVisualizzatore.Pdf());
            db.Esegui("UPDATE Utenti SET CartellaSorgente = @p0 WHERE Login = @p1", sorgente, DatabaseSchermate.Login);
            db.Esegui("INSERT INTO TipiFileGestiti (CodGruppo, Estensione, Descrizione) VALUES ('ADMIN', '.pdf', 'PDF')");
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT"); // la cultura del programma
            Schermate.Messaggi();
            frm_Visualizzatore frm = new frm_Visualizzatore(true);
            try
            {
                foreach (string passo in new[] { "LodDimensioniMiniature", "InitializeComponent" })
                    typeof(frm_Visualizzatore).GetMethod(passo, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(frm, null);
                frm.Show();
                Finestre.Trova<RadDropDownList>(frm, "cmbCambiaCategoria").SelectedValue = db.Categoria;
                Application.DoEvents();
                UserControlViewer_Base pagine = Finestre.Trova<UserControlViewer_Base>(frm, "ucVisualizzatore");
                ((ToolStripButton)typeof(UserControlViewer_Base).GetField("btnRimuoviPagina", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(pagine)).PerformClick();
                ((CommandBarButton)typeof(frm_Visualizzatore).GetField("btnSalva", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(frm)).PerformClick();
                ClsDocumento doc = ClsDocumento.GetDocumentoById(db.Categoria, 2, false);
                Assert.True(doc != null, Schermate.Messaggi());
                Assert.Equal("1", doc.ValoriCorpo.Single(v => v.CorpoCat.Nome == "Numero pagine").Valore);
                Assert.False(File.Exists(file));
            }
            finally
            {
                frm.Close();
            }
        }

        /// <summary>"Salva cartella intera" (abilitato nelle personalizzazioni) archivia i due file della cartella, poi da' il messaggio finale.</summary>
        [Fact]
        public void SalvaLaCartellaIntera()
        {
            string sorgente = Directory.CreateDirectory(Path.Combine(db.Archivio, "Cartella")).FullName;
            string[] file = { Path.Combine(sorgente, "Ordine_Bianchi.pdf"), Path.Combine(sorgente, "Ordine_Neri.pdf") };
            foreach (string f in file) File.WriteAllBytes(f, DatabaseVisualizzatore.Pdf());
            db.Esegui("UPDATE Utenti SET CartellaSorgente = @p0 WHERE Login = @p1", sorgente, DatabaseSchermate.Login);
            db.Esegui("UPDATE Parametri SET MessaggioAvvenutaIndicizzazione = 'S'");
            db.Esegui("INSERT INTO ElencoParametriValori (IdParametriValori, Utente, Ditta, IdParametro, ValoreParametro) VALUES (90, '*', '*', @p0, 'S')", (int)ClsParametriPersonalizzazioni.Paramtri.SalvaInteraCartellaAbilitata);
            db.Esegui("DELETE FROM TipiFileGestiti WHERE CodGruppo = 'ADMIN' AND Estensione = '.pdf'");
            db.Esegui("INSERT INTO TipiFileGestiti (CodGruppo, Estensione, Descrizione) VALUES ('ADMIN', '.pdf', 'PDF')");
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT"); // la cultura del programma
            frm_Visualizzatore frm = new frm_Visualizzatore(true);
            try
            {
                foreach (string passo in new[] { "LodDimensioniMiniature", "InitializeComponent" })
                    typeof(frm_Visualizzatore).GetMethod(passo, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(frm, null);
                frm.Show();
                Finestre.Trova<RadDropDownList>(frm, "cmbCambiaCategoria").SelectedValue = db.Categoria;
                Application.DoEvents();
                RadCheckBox intera = (RadCheckBox)typeof(frm_Visualizzatore).GetField("chkSalvaCartellaIntera", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(frm);
                Assert.True(intera.Visible);
                intera.Checked = true;
                Schermate.Messaggi();
                Schermate.ConRisposte(() => ((CommandBarButton)typeof(frm_Visualizzatore).GetField("btnSalva", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(frm)).PerformClick(), Finestre.Tasto("btnYes"));
                string messaggi = Schermate.Messaggi();
                Assert.Equal("2", db.Valore("SELECT COUNT(*) FROM [P_Contratti firmati] WHERE NomeFileOriginale IN ('Ordine_Bianchi.pdf', 'Ordine_Neri.pdf')"));
                Assert.False(file.Any(File.Exists), messaggi);
                Assert.True(messaggi.Contains(clsErrori.enumTipoErrore.eERRMESSAGGIOAGGIORNAMENTO.ToString()), messaggi);
            }
            finally
            {
                frm.Close();
                db.Esegui("DELETE FROM TipiFileGestiti WHERE CodGruppo = 'ADMIN' AND Estensione = '.pdf'");
            }
        }
    }

    /// <summary>frm_Visualizzatore mostra la pagina di una scansione TIFF senza risoluzione.</summary>
    [Collection("Accessodb.ini")]
    public class VisualizzatoreTiffTests : IClassFixture<DatabaseVisualizzatoreTiff>
    {
        private readonly DatabaseVisualizzatoreTiff db;
        public VisualizzatoreTiffTests(DatabaseVisualizzatoreTiff db)
        {
            this.db = db;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT"); // la cultura del programma
        }

        [Fact]
        public void MostraUnTiffSenzaRisoluzione()
        {
            frm_Visualizzatore frm = VisualizzatoreTests.Mostra(db.Categoria);
            try
            {
                Assert.Equal(1, Finestre.Trova<ImageViewer>(frm, "imageViewer").Images.Count);
            }
            finally
            {
                frm.Close();
            }
        }
    }

    /// <summary>
    /// Filtra dopo una ricerca testuale: il visualizzatore passa al filtro dei documenti (frmFiltroDinamico) i documenti trovati come
    /// filtro "IdCampo IN (...)", che segue quelli della ditta e dell'ultima revisione.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class VisualizzatoreFiltraTests : IClassFixture<DatabaseVisualizzatore>
    {
        private readonly DatabaseVisualizzatore db;
        public VisualizzatoreFiltraTests(DatabaseVisualizzatore db)
        {
            this.db = db;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT"); // la cultura del programma
        }

        private static T Campo<T>(object oggetto, string nome)
        {
            return (T)oggetto.GetType().GetField(nome, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(oggetto);
        }

        [Fact]
        public void FiltraDopoUnaRicercaTestuale()
        {
            // altri due documenti sullo stesso file: la ricerca di "Rossi" ne trova due su tre
            string inserisci = "INSERT INTO [P_Contratti firmati] (Cliente, IdCampo, PathFile, CodiceDitta) SELECT @p0, @p1, PathFile, CodiceDitta FROM [P_Contratti firmati] WHERE IdCampo = 1";
            db.Esegui(inserisci, "Rossi Srl", 2);
            db.Esegui(inserisci, "Bianchi", 3);
            frm_Visualizzatore frm = VisualizzatoreTests.Mostra(db.Categoria);
            try
            {
                Campo<CommandBarHostItem>(frm, "chkFiltroAllCategorie").HostedItem = new RadCheckBoxElement(); // come il costruttore dopo la registrazione
                Campo<CommandBarTextBox>(frm, "txtFiltroCategorie").Text = "Rossi";
                Campo<CommandBarButton>(frm, "btnFiltraCategorie").PerformClick();
                Campo<CommandBarButton>(frm, "btnFiltraDocumenti").PerformClick();

                RadGridView grd = Finestre.Trova<RadGridView>(Application.OpenForms.OfType<frmFiltroDinamico>().Single(), "grd");
                Assert.Equal(new[] { "Rossi", "Rossi Srl" }, Finestre.Valori(grd, "Cliente"));
            }
            finally
            {
                frm.Close();
            }
        }
    }
}
