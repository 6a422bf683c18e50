/*
 * Each test starts and ends with the same static settings of ClsGestioneMessaggi (UILibrary type,
 * messages shown, empty error list), because that class keeps its state in static members shared
 * by every test. Errors are then raised in Array, hidden-UILibrary, FileLog or UILibrary mode, and
 * the test checks where they land: the returned text, the error list, the log file or the window's
 * label. For the windows, Rispondi runs the call that opens frm_Messaggio_Custom while a WinForms
 * timer looks for that window among the open forms, optionally reads or fills its controls, and
 * clicks a button by name, so the call can return.
 */
using System;
using System.IO;
using System.Windows.Forms;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using Xunit;
using frm_Messaggio_Custom = GestoreMessaggi.ClsGestioneMessaggi.frm_Messaggio_Custom;
using DialogResultBF = GestoreMessaggi.ClsGestioneMessaggi.DialogResultBF;
using MessageBoxButtonsBF = GestoreMessaggi.ClsGestioneMessaggi.MessageBoxButtonsBF;

namespace Tests.GestoreMessaggi
{
    /// <summary>
    /// Instradamento degli errori di ClsGestioneMessaggi (lista, file di log, finestra) e risposte di frm_Messaggio_Custom.
    /// Le finestre si aprono sotto Xvfb: un timer preme il tasto voluto appena la finestra e' visibile.
    /// </summary>
    [Collection("GestoreMessaggi")]
    public class GestioneMessaggiTests : IDisposable
    {
        /// <summary>
        /// Reset here because an earlier test, or a failing one, may have left another message type
        /// or a full list behind.
        /// </summary>
        public GestioneMessaggiTests()
        {
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.UILibrary;
            ClsGestioneMessaggi.VisualizzaMessaggio = true;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
        }

        /// <summary>
        /// The same reset again, so tests of other classes in the collection start from the default
        /// settings.
        /// </summary>
        public void Dispose()
        {
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.UILibrary;
            ClsGestioneMessaggi.VisualizzaMessaggio = true;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
        }

        /// <summary>Esegue mostra(); quando la finestra dei messaggi e' aperta chiama agisci (testo del messaggio) e preme il tasto.</summary>
        private static T Rispondi<T>(string tasto, Func<T> mostra, Action<frm_Messaggio_Custom> agisci = null)
        {
            // A WinForms timer ticks on the thread that is pumping messages, so the tick can run
            // while mostra() is still blocked waiting for the window's answer.
            Timer timer = new Timer { Interval = 50 };
            int attese = 0;
            // Each tick scans the open forms; it does nothing until a visible frm_Messaggio_Custom
            // appears.
            timer.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms)
                {
                    frm_Messaggio_Custom frm = f as frm_Messaggio_Custom;
                    // A hidden or closing instance is skipped, so the click goes only to a window
                    // the user could see.
                    if (frm == null || !frm.Visible) continue;
                    // Stopped before clicking, so a later tick cannot press a button on the next
                    // window the same test opens.
                    timer.Stop();
                    if (agisci != null) agisci(frm);
                    ((Button)frm.Controls.Find(tasto, true)[0]).PerformClick();
                    return;
                }
                // About 200 ticks of 50 ms, roughly 10 seconds, before it gives up with a
                // TimeoutException.
                if (++attese > 200) { timer.Stop(); throw new TimeoutException("frm_Messaggio_Custom non aperta"); }
            };
            timer.Start();
            // The finally stops and releases the timer even when mostra() throws, so no tick
            // outlives this call.
            try { return mostra(); }
            finally { timer.Stop(); timer.Dispose(); }
        }

        /// <summary>
        /// Find searches nested controls too; [0] throws if the label is missing.
        /// </summary>
        private static string Testo(frm_Messaggio_Custom frm)
        {
            return frm.Controls.Find("lblMessaggio", true)[0].Text;
        }

        [Fact]
        public void Array_RaccoglieGliErroriEIlTestoRestituitoDaGettMessaggiArray()
        {
            // Switches to Array mode, where errors are collected instead of shown.
            ClsGestioneMessaggi.SetMessaggiArray(true);
            Assert.Equal(ClsStrutture.enumMessaggeType.Array, ClsGestioneMessaggi.TipoMessaggio);

            ClsGestioneMessaggi.GeneraErrore(null, "Classe.Metodo", "primo errore", ClsStrutture.enumTipoErrore.ERRORE);
            // The overload with an error code formats its text through clsErrori with the extra
            // argument "DBPROVA".
            ClsGestioneMessaggi.GeneraErrore(null, "Classe.Altro", clsErrori.enumTipoErrore.AGGIORNA, ClsStrutture.enumTipoErrore.ATTENZIONE, "DBPROVA");

            Assert.Equal(2, ClsGestioneMessaggi.GetListaMessaggiErrore().Count);
            Assert.Equal("Classe.Metodo", ClsGestioneMessaggi.GetListaMessaggiErrore()[0].Chiamante);

            // Reading the texts also empties the list and restores the message type and visibility
            // that were in force before SetMessaggiArray.
            string messaggi = ClsGestioneMessaggi.GettMessaggiArray(true);

            // Each text is followed by a newline: "primo errore\r\n" plus the AGGIORNA description
            // and "\r\n".
            Assert.Equal("primo errore" + Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.AGGIORNA, "DBPROVA") + Environment.NewLine, messaggi);
            Assert.Empty(ClsGestioneMessaggi.GetListaMessaggiErrore());
            // GettMessaggiArray rimette il tipo di messaggio di prima
            Assert.Equal(ClsStrutture.enumMessaggeType.UILibrary, ClsGestioneMessaggi.TipoMessaggio);
            Assert.True(ClsGestioneMessaggi.VisualizzaMessaggio);
        }

        [Fact]
        public void MessaggiNonVisualizzati_VannoNellaLista()
        {
            // With VisualizzaMessaggio false, UILibrary mode opens no window and puts the error in
            // the list instead.
            ClsGestioneMessaggi.VisualizzaMessaggio = false;

            ClsGestioneMessaggi.GeneraErrore(null, "Classe.Metodo", "errore nascosto");

            // Trim strips the separators that the list adds around each description.
            Assert.Equal("errore nascosto", ClsGestioneMessaggi.GetListaMessaggiErrore().GetDescrizioneErrore().Trim());
        }

        [Fact]
        public void FileLog_ScriveGliErroriNelFileCreatoDaCreateFileLog()
        {
            string file = Path.Combine(Path.GetTempPath(), "GestoreMessaggi_" + Guid.NewGuid().ToString("N") + ".log");
            // The old content proves that CreateFileLog empties an existing file.
            File.WriteAllText(file, "contenuto precedente");
            try
            {
                Assert.True(ClsGestioneMessaggi.CreateFileLog(file));
                Assert.Equal("", File.ReadAllText(file));
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.FileLog;

                ClsGestioneMessaggi.GeneraErrore(null, "Classe.Metodo", "errore su file", ClsStrutture.enumTipoErrore.ERRORE);
                ClsGestioneMessaggi.GeneraErrore(null, "Classe.Altro", clsErrori.enumTipoErrore.AGGIORNA, ClsStrutture.enumTipoErrore.ERRORE, "DBPROVA");

                // Each message is written preceded by a newline, with no trailing newline; nothing
                // reaches the error list.
                Assert.Equal("\r\nerrore su file\r\n" + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.AGGIORNA, "DBPROVA"), File.ReadAllText(file));
                Assert.Empty(ClsGestioneMessaggi.GetListaMessaggiErrore());
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void UILibrary_MostraIlMessaggioNellaFinestra()
        {
            string visto = null;
            // The returned 0 only satisfies Func<T>; what matters is the label text read while the
            // window is open.
            Rispondi("btnOK", () => { ClsGestioneMessaggi.GeneraErrore(null, "Classe.Metodo", "errore a video", ClsStrutture.enumTipoErrore.ERRORE); return 0; },
                     frm => visto = Testo(frm));

            Assert.Equal("errore a video", visto);
            Assert.Empty(ClsGestioneMessaggi.GetListaMessaggiErrore());

            // The code overload shows the same formatted text in the window as in the list.
            Rispondi("btnOK", () => { ClsGestioneMessaggi.GeneraErrore(null, "Classe.Metodo", clsErrori.enumTipoErrore.AGGIORNA, ClsStrutture.enumTipoErrore.INFORMAZIONE, "DBPROVA"); return 0; },
                     frm => visto = Testo(frm));

            Assert.Equal(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.AGGIORNA, "DBPROVA"), visto);
        }

        [Fact]
        public void UILibrary_ConEditing_RestituisceIlTestoInserito()
        {
            // The two true flags make the window show the txtInserita box; its text is filled
            // before OK, and GeneraErrore returns it.
            string inserito = Rispondi("btnOK",
                () => ClsGestioneMessaggi.GeneraErrore(null, "Classe.Metodo", "inserire una nota", ClsStrutture.enumTipoErrore.INFORMAZIONE, true, true),
                frm => frm.Controls.Find("txtInserita", true)[0].Text = "nota inserita");

            Assert.Equal("nota inserita", inserito);
        }

        [Fact]
        public void MessaggioCustom_SiNo_RestituisceIlTastoPremuto()
        {
            // Each call opens a new window; the button that is clicked decides the DialogResultBF
            // returned.
            Assert.Equal(DialogResultBF.Yes, Rispondi("btnYes", () => clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.AGGIORNA, "DBPROVA")));
            Assert.Equal(DialogResultBF.No, Rispondi("btnNo", () => clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.AGGIORNA, "DBPROVA")));
        }

        [Fact]
        public void MessaggioCustom_AltreScelte_RestituisconoIlTastoPremuto()
        {
            Assert.Equal(DialogResultBF.OK, Rispondi("btnOK", () => clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.AGGIORNA)));
            Assert.Equal(DialogResultBF.Cancel, Rispondi("btnCancel", () => clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.AGGIORNA)));
            // The two buttons of the current/all/cancel choice map to All and OnlyThis.
            Assert.Equal(DialogResultBF.All, Rispondi("btnAll", () => clsMessaggioCustom.showOptionCorrenteTutteAnnulla("criptare?")));
            Assert.Equal(DialogResultBF.OnlyThis, Rispondi("btnOnlyThis", () => clsMessaggioCustom.showOptionCorrenteTutteAnnulla("criptare?")));
            // btnOption1 of showOptionCancel returns Option1.
            Assert.Equal(DialogResultBF.Option1, Rispondi("btnOption1", () => clsMessaggioCustom.showOptionCancel(clsErrori.enumTipoErrore.AGGIORNA)));
            Assert.Equal(DialogResultBF.Retry, Rispondi("btnRetry", () => clsMessaggioCustom.show(clsErrori.enumTipoErrore.AGGIORNA, MessageBoxButtonsBF.RetryCancel)));
        }
    }
}
