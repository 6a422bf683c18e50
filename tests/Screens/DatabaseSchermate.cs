using System;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Threading;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    /// <summary>
    /// Database di una classe di test delle schermate (TelerikWinFormGriglie): fatto dal percorso del programma, con un amministratore
    /// inserito dal test e lo stato dopo un login riuscito (ClsSecurity.ImpostaDatiLogin, senza i controlli dei moduli della licenza).
    /// I messaggi di GestoreMessaggi vanno nella lista (GettMessaggiArray).
    /// </summary>
    public abstract class DatabaseSchermate : DatabaseDiProva
    {
        public const string Login = "schermi_admin", Pwd = "Schermi.Prova1", Ditta = "DEFAULT";

        protected DatabaseSchermate(string nome) : base(nome)
        {
            ClsGestioneMessaggi.SetMessaggiArray(true);
            InserisciAmministratore(Login, Pwd);
            bool cambioPassword = false;
            Assert.True(ClsSecurity.ImpostaDatiLogin(Login, Pwd, Ditta, true, false, ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, ref cambioPassword));
            ClsGestioneMessaggi.SetMessaggiArray(true);
        }

        public string Valore(string sql, params object[] valori)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(sql);
            for (int i = 0; i < valori.Length; i++) cmd.Parameters.AddWithValue("@p" + i, valori[i]);
            return Convert.ToString(TnetSql.ExecuteScalar(cmd));
        }
    }

    /// <summary>Le schermate aperte come le apre il menu del programma, e i loro gestori d'evento chiamati per nome.</summary>
    public static class Schermate
    {
        public static T Apri<T>() where T : Form, new()
        {
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT"); // la cultura del programma
            ClsGestioneMessaggi.GettMessaggiArray(true);
            T frm = new T();
            frm.Show();
            Application.DoEvents();
            return frm;
        }

        /// <summary>Chiama il gestore d'evento privato della form (es. btnSalva_Click) come farebbe il click.</summary>
        public static void Evento(Form frm, string gestore)
        {
            MethodInfo m = frm.GetType().GetMethod(gestore, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public);
            Assert.NotNull(m);
            try { m.Invoke(frm, new object[] { frm, EventArgs.Empty }); }
            catch (TargetInvocationException e) { throw e.InnerException; }
            Application.DoEvents();
        }

        /// <summary>Scrive nella cella della riga corrente come l'utente: apre la cella e mette il valore nel suo editor
        /// (la voce di una tendina per il suo valore); il valore passa alla cella quando si lascia la cella.</summary>
        public static void Scrivi(RadGridView grd, string colonna, object valore)
        {
            if (grd.IsInEditMode) grd.EndEdit(); // lascia la cella che si scriveva, come con il tasto Tab
            Assert.True(grd.CurrentRow.Cells[colonna].BeginEdit(), colonna);
            if (grd.CurrentCell is IDataGridViewEditingCell spunta) // una casella di spunta si edita nella cella stessa
            {
                spunta.EditingCellFormattedValue = valore;
                grd.NotifyCurrentCellDirty(true);
                return;
            }
            Assert.True(grd.EditingControl != null, "editor di " + colonna);
            if (grd.EditingControl is ComboBox tendina) tendina.SelectedValue = valore;
            else grd.EditingControl.Text = Convert.ToString(valore);
        }

        /// <summary>Un tasto premuto sul controllo che ha il fuoco, per la strada del messaggio di Mono (prima come tasto di dialogo,
        /// poi al controllo: una griglia lo passa anche al suo editor).</summary>
        public static void Tasto(Control c, Keys tasto)
        {
            Message m = Message.Create(c.Handle, 0x100, (IntPtr)tasto, IntPtr.Zero); // WM_KEYDOWN
            if (!c.PreProcessMessage(ref m))
                typeof(Control).GetMethod("ProcessKeyMessage", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(c, new object[] { m });
            Application.DoEvents();
        }

        /// <summary>Finestre.ConRisposte, con l'errore di una risposta (che il ciclo dei messaggi nasconde) dato dal test.</summary>
        public static void ConRisposte(Action azione, params Func<Form, bool>[] risposte)
        {
            Exception errore = null;
            Func<Form, bool>[] protette = risposte.Select(r => (Func<Form, bool>)(f =>
            {
                try { return r(f); }
                catch (Exception e) { errore = errore ?? e; f.Close(); return true; }
            })).ToArray();
            try { Finestre.ConRisposte(azione, protette); }
            finally { if (errore != null) ExceptionDispatchInfo.Capture(errore).Throw(); }
        }

        /// <summary>I messaggi dati dalla schermata dall'ultima lettura.</summary>
        public static string Messaggi()
        {
            return ClsGestioneMessaggi.GettMessaggiArray(true);
        }

        /// <summary>La schermata non ha dato messaggi (errori compresi) dall'ultima lettura, se non quelli dati.</summary>
        public static void NessunMessaggio(params string[] ammessi)
        {
            string messaggi = Messaggi();
            string[] altri = messaggi.Split(new[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries).Where(m => !ammessi.Contains(m.Trim())).ToArray();
            Assert.True(altri.Length == 0, messaggi);
        }

        /// <summary>I messaggi di un controllo della licenza quando non c'e' licenza (nessuna licenza e' fatta per i test).</summary>
        public static readonly string[] SenzaLicenza = { "FRAMEWORK_ERRORELETTURA_DATIGENERALILICENZA", "Errore lettura dati licenza DB." };
    }
}
