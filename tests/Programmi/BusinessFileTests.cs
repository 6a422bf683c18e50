using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using BusinessFile;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Utility;
using Xunit;

namespace Tests.Programmi
{
    /// <summary>
    /// Il database di BusinessFileTests, creato da CreaDataBaseBF, con un amministratore inserito dal test; tolto alla fine.
    /// </summary>
    public class DatabaseBusinessFile : IDisposable
    {
        public const string Login = "bf_prova", Pwd = "BusinessFile.Prova1";
        public readonly string Nome = CreaDataBaseBFTests.NuovoNome("bf_test_businessfile");
        private readonly string fileIni = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
        private readonly byte[] iniPrecedente;

        public DatabaseBusinessFile()
        {
            if (File.Exists(fileIni)) iniPrecedente = File.ReadAllBytes(fileIni);
            ClsGestioneMessaggi.SetMessaggiArray(true);
            Assert.True(CreaDataBaseBFTests.Crea(Nome), ClsGestioneMessaggi.GettMessaggiArray(true));

            string cifrata = "", errore = "";
            Assert.True(ClsEncryptionSecurity.EncryptDataOne(Pwd, ref cifrata, ref errore), errore);
            TnetSql.ExecuteNonQuery(Comando("INSERT INTO Utenti (Login, Password, Disattivo, ObbligoCambioPwd, DataModificaPassword) VALUES (@p0, @p1, 'N', 'N', @p2)", Login, cifrata, DateTime.Now));
            TnetSql.ExecuteNonQuery(Comando("INSERT INTO Gruppi_AssociazioneUtenti (CodGruppo, Utente) VALUES ('ADMIN', @p0)", Login));
            TnetSql.ExecuteNonQuery("UPDATE RALVENIA_Parametri SET CodGruppo = 'ADMIN'"); // il gruppo che gestisce i lotti
        }

        private static System.Data.SqlClient.SqlCommand Comando(string sql, params object[] valori)
        {
            var cmd = new System.Data.SqlClient.SqlCommand(sql);
            for (int i = 0; i < valori.Length; i++) cmd.Parameters.AddWithValue("@p" + i, valori[i]);
            return cmd;
        }

        /// <summary>Lo stato che il programma ha dopo un login riuscito (nessuna licenza: i controlli dei moduli non si fanno).</summary>
        public void Accedi()
        {
            ClsSecurity.InizializzaFramework();
            bool cambioPassword = false;
            Assert.True(ClsSecurity.ImpostaDatiLogin(Login, Pwd, "DEFAULT", true, false, ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, ref cambioPassword));
        }

        /// <summary>Nessun utente collegato, come all'avvio del programma.</summary>
        public void Esci()
        {
            typeof(ClsFramework).GetField("gLogin", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, "");
        }

        public void Dispose()
        {
            CreaDataBaseBFTests.EliminaDatabase(Nome);
            TnetSql.ResetStringaConnessione();
            if (iniPrecedente != null) File.WriteAllBytes(fileIni, iniPrecedente);
            else File.Delete(fileIni);
        }
    }

    /// <summary>
    /// BusinessFile.exe: FrmMenu mostra il login e, senza un login, si chiude; senza licenza la verifica dei moduli chiude il menu.
    /// Dietro il login e la licenza (il caricamento del menu tolto dalla prova) ogni pulsante della barra apre la sua maschera.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class BusinessFileTests : IClassFixture<DatabaseBusinessFile>, IDisposable
    {
        private readonly DatabaseBusinessFile db;
        private FrmMenu menu;

        public BusinessFileTests(DatabaseBusinessFile db)
        {
            this.db = db;
            db.Esci();
            // la licenza letta da altri test resta nella classe: ogni test riparte senza, come un programma appena avviato
            ClsSecurity.infoLicenza = (ClsDatiLicenza)typeof(ClsSecurity).GetMethod("ResetDatiLicenza", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null);
        }

        public void Dispose()
        {
            if (menu != null && !menu.IsDisposed) menu.Dispose();
            db.Esci();
            // i font delle maschere chiuse si liberano qui e non durante il test successivo: libgdiplus non regge le due cose insieme
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

        private static T Campo<T>(object oggetto, string nome)
        {
            return (T)oggetto.GetType().GetField(nome, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(oggetto);
        }

        /// <summary>
        /// Esegue l'azione; ogni finestra modale che si apre e' annotata e riceve la risposta data, o si chiude: un messaggio
        /// con OK (o No, o Annulla), le altre finestre con Close.
        /// </summary>
        private static List<Form> ConLeModali(Action azione, Func<Form, bool> risposta = null)
        {
            var aperte = new List<Form>();
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().ToArray())
                {
                    if (!f.Visible || !f.Modal) continue;
                    timer.Stop();
                    try
                    {
                        aperte.Add(f);
                        if (risposta != null && risposta(f)) return;
                        if (!(Premi(f, "btnOK") || Premi(f, "btnNo") || Premi(f, "btnCancel"))) f.Close();
                    }
                    finally { timer.Start(); }
                    return;
                }
            };
            timer.Start();
            try { azione(); }
            finally { timer.Stop(); timer.Dispose(); }
            return aperte;
        }

        /// <summary>Preme il tasto del messaggio (btnOK, btnYes, btnNo...), se c'e'.</summary>
        private static bool Premi(Form messaggio, string tasto)
        {
            Button b = messaggio.Controls.Find(tasto, true).OfType<Button>().FirstOrDefault(t => t.Enabled);
            if (b == null) return false;
            b.PerformClick();
            return true;
        }

        /// <summary>
        /// FrmMenu come lo apre il Main del programma; le finestre modali del suo caricamento ricevono le risposte. Se il menu si
        /// chiude (ed elimina) gia' nel caricamento, Show finisce con ObjectDisposedException, che il Main lascia passare.
        /// </summary>
        private List<Form> Avvia(Func<Form, bool> risposta)
        {
            menu = new FrmMenu(null);
            ClsComune.mdiPrincipale = menu;
            return ConLeModali(() => { try { menu.Show(); } catch (ObjectDisposedException) { } }, risposta);
        }

        private static string Descrivi(IEnumerable<Form> finestre)
        {
            return string.Join(" | ", finestre.Select(f => f.GetType().Name + ": " + string.Join(" ", f.Controls.Cast<Control>().Select(c => c.Text))));
        }

        [Fact]
        public void IlProgrammaMostraIlLoginESenzaAccessoFinisce()
        {
            List<Form> modali = Avvia(f => Premi(f, "btnYes")); // conferma la chiusura del programma

            Assert.True(modali.Count == 2 && modali[0] is Login.FrmLogin, Descrivi(modali));
            Assert.True(menu.IsDisposed);
        }

        [Fact]
        public void DopoIlLoginSenzaLicenzaIlProgrammaFinisce()
        {
            int domande = 0;
            List<Form> modali = Avvia(f =>
            {
                if (f is Login.FrmLogin) { db.Accedi(); return false; }   // il login riuscito, poi la finestra si chiude
                if (Premi(f, "btnOK")) return true;                         // gli errori di lettura della licenza
                return Premi(f, domande++ == 0 ? "btnNo" : "btnYes");        // non installa i moduli; conferma la chiusura
            });

            Assert.True(modali[0] is Login.FrmLogin && domande == 2, Descrivi(modali));
            Assert.True(menu.IsDisposed);
        }

        /// <summary>
        /// Il login dei programmi senza menu (LanviRa, PRIRITOR, LorneLin, QuateRa: Application.Run del login): rifiutato alla
        /// licenza dopo Accedi, la finestra si chiude e Run finisce, cosi' il programma.
        /// </summary>
        [Fact]
        public void IlLoginRifiutatoAllaLicenzaFinisceIlProgramma()
        {
            var login = new Login.FrmLogin(true);
            bool accedi = true;
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                Form messaggio = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Visible && f.Modal);
                if (messaggio != null) Premi(messaggio, "btnOK");
                else if (accedi)
                {
                    accedi = false;
                    Campo<RadTextBox>(login, "txtUtente").Text = "Admin";
                    login.BeginInvoke(new Action(Campo<RadButton>(login, "btnAccedi").PerformClick)); // fuori dal Tick, che non rientra
                }
            };
            timer.Start();
            Application.Run(login); // quando il programma resta aperto, anche la prova non finisce
            timer.Dispose();

            Assert.True(login.IsDisposed, "Il login rifiutato non ha chiuso il programma");
        }

        /// <summary>Il menu dopo il login riuscito, senza il suo caricamento (connessione, login, verifica dei moduli in licenza).</summary>
        private FrmMenu ApriDietroIlLogin()
        {
            db.Accedi();
            menu = new FrmMenu(null);
            ClsComune.mdiPrincipale = menu;
            MethodInfo caricamento = typeof(FrmMenu).GetMethod("FrmMenu_Load", BindingFlags.NonPublic | BindingFlags.Instance);
            menu.Load -= (EventHandler)Delegate.CreateDelegate(typeof(EventHandler), menu, caricamento);
            menu.IsMdiContainer = true;
            Campo<RadRibbonBar>(menu, "radRbnBarMenu").Enabled = true;
            menu.Show();
            Application.DoEvents();
            return menu;
        }

        [Fact]
        public void GliAccountDellaMarcaTemporaleSonoDelComponenteDiFirmaCheQuiManca()
        {
            ApriDietroIlLogin();
            ClsGestioneMessaggi.SetMessaggiArray(true);
            Campo<RadElement>(menu, "btnAccountMarcaTemporale").PerformClick();

            Assert.Contains("nessun dispositivo di firma", ClsGestioneMessaggi.GettMessaggiArray(true));
        }

        [Fact]
        public void LaSchedaInfoApreLeInformazioniCheSenzaLicenzaSiChiudono()
        {
            ApriDietroIlLogin();
            ClsGestioneMessaggi.SetMessaggiArray(true);
            // Frm_Info si chiude nel suo caricamento; il gestore MDI di Mono poi non trova piu' la finestra (NullReferenceException)
            ConLeModali(() => Record.Exception(() => Campo<RadElement>(menu, "rbnTabInfo").PerformClick()));

            Assert.Contains(clsErrori.enumTipoErrore.FRAMEWORK_ERRORELETTURA_DATIGENERALILICENZA.ToString(), ClsGestioneMessaggi.GettMessaggiArray(true));
            Assert.DoesNotContain(menu.MdiChildren, f => f is InfoProdottoBF.Frm_Info);
        }

        [Fact]
        public void LaSchedaEsciChiudeIlProgrammaDopoLaConferma()
        {
            ApriDietroIlLogin();
            ConLeModali(() => Campo<RadElement>(menu, "rbnTabEsci").PerformClick());   // No: resta aperto
            Assert.False(menu.IsDisposed);

            ConLeModali(() => Campo<RadElement>(menu, "rbnTabEsci").PerformClick(), f => Premi(f, "btnYes"));
            Assert.True(menu.IsDisposed);
        }

        [Fact]
        public void OgniPulsanteDellaBarraHaIlSuoComando()
        {
            ApriDietroIlLogin();
            FieldInfo click = typeof(RadElement).GetField("Click", BindingFlags.NonPublic | BindingFlags.Instance);
            List<RadButtonElement> pulsanti = Campo<List<RadButtonElement>>(menu, "ListaBtn");

            Assert.Equal(60, pulsanti.Count);
            Assert.All(pulsanti, p => Assert.NotNull(click.GetValue(p)));
        }

        [Theory]
        [InlineData("btnTabelleBase", "frm_TabellaBase")]
        [InlineData("btnAlimenta", "frm_AlimentaTabellaBase")]
        [InlineData("btnStrumenti", "Frm_TabelleBaseExcel")]
        [InlineData("btnCategorie", "Frm_Categorie")]
        [InlineData("btnNotifiche", "frmCampiNotifiche")]
        [InlineData("btnMappaturaCategoriaFE_Xml", "frmImpostazioniFE_XML_Campi")]
        [InlineData("btnMetadati", "Frm_Metadato")]
        [InlineData("btnRicercaBase", "frm_Visualizzatore")]
        [InlineData("btnRicercaEstesa", "frmRicercaEstesa")]
        [InlineData("btnIndicizzazione", "frm_Visualizzatore")]
        [InlineData("btnFascicoli", "frm_Visualizzatore")]
        [InlineData("btnCambioDitta", "frm_CambioDitta")]
        [InlineData("btnPassword", "frm_cambioPassword")]
        [InlineData("btnAnagraficaDitte", "Frm_Ditte")]
        [InlineData("btnAnagraficaUtenti", "Frm_Utenti")]
        [InlineData("btnAnagraficaGruppi", "Frm_Gruppo")]
        [InlineData("btnGenerali", "Frm_Parametri")]
        [InlineData("btnScanner", "ParametriScanner")]
        [InlineData("btnBarcode", "Frm_ParametriBarcode")]
        [InlineData("btnConnessioneDB", "Frm_ParametiConnessione")]
        [InlineData("btnFormFogli", "frm_FormatoFoglio")]
        [InlineData("btnParametriPersonalizzati", "FrmPersonalizzazioniParametri")]
        [InlineData("btnNavigazioneStorico", "frmImpostaNavigazione")]
        [InlineData("btnModuliMacchina", "Frm_ModuliMacchina")]
        [InlineData("btnNumeratoriProtocollo", "frmProtocollo")]
        [InlineData("btnOutlookImpostazioni", "frmImpostazioniOutlook")]
        [InlineData("btnOutlookEmailPec", "frm_ImpostazionePecMail")]
        [InlineData("btnImpostazioniGDPR", "frm_ImpostazioniGDPR")]
        [InlineData("btnLogGDPR", "frm_RicercaLog")]
        [InlineData("btnParametriArchSost", "frm_ParametriArchiiviazioneSostitutiva")]
        [InlineData("btnTipologieDocumento", "frm_TipologieDocumento")]
        [InlineData("btnClassiRaggruppamento", "frm_ClassiRaggruppamento")]
        [InlineData("btnGestDitteImprontaInformatica", "frm_DitteImprontaInformatica")]
        [InlineData("btnGestDelegatiConservazione", "frm_delegatiConservazione")]
        [InlineData("btnLotti", "frm_lotti")]
        [InlineData("btnPdD", "frmPacchettoDistribuzione")]
        [InlineData("btnVisualizzaVerificatore", "frm_VisibilitaVerificatore")]
        [InlineData("radbtnImpostazioni", "frm_AsCategorieLotti")]
        [InlineData("btnAssocDitte", "frm_AssociaDitte")]
        [InlineData("btnAssocUtenti", "frm_AssociaUtenti")]
        [InlineData("btnAssocTabBaseTabGest", "frm_AssociaTabelleBase")]
        [InlineData("btnAssociaTabBaseOggetti", "frm_TabelleBaseOggetti")]
        [InlineData("btnAssocOggettiCategorie", "frm_AssociaCategorieLink")]
        [InlineData("btnNomeFascicoli", "frmNomeFascicolo")]
        [InlineData("btnConnDBgest", "Frm_ConnessioneGestionale")]
        [InlineData("btnFE_DataEntry", "frm_FE_DataEntry")]
        [InlineData("btnFE_SoggEmittente", "frm_FE_SoggettiEmittenti")]
        [InlineData("btnFE_GestDitteImprontaInformatica", "frm_DitteImprontaInformatica")]
        [InlineData("btnFE_SyncPec", "FormSyncPec")]
        [InlineData("btnConsolle", "frm_FE_Consolle")]
        [InlineData("btnWF_Modelli", "FrmWF_ModGestione")]
        [InlineData("btnWF_Task", "FrmWF_TaskGestione")]
        [InlineData("btnWFEmail", "FrmWF_Email")]
        [InlineData("radMenuWFConsolle", "FrmWF_Consolle")]
        public void IlPulsanteApreLaSuaMaschera(string pulsante, string maschera)
        {
            ApriDietroIlLogin();
            ClsGestioneMessaggi.SetMessaggiArray(true);
            List<Form> modali;
            try
            {
                modali = ConLeModali(() => { Campo<RadElement>(menu, pulsante).PerformClick(); Application.DoEvents(); });
            }
            finally
            {
                ClsGestioneMessaggi.GettMessaggiArray(true);
            }

            string[] aperte = menu.MdiChildren.Concat(modali).Select(f => f.GetType().Name).ToArray();
            Assert.Contains(maschera, aperte);
        }
    }
}
