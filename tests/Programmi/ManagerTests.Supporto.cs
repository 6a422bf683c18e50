using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Xunit;

// Supporto dei test di Manager, RegistrazioneBF e MidaNix: il database di prova e le finestre sotto Xvfb.
namespace Tests.Programmi
{
    /// <summary>
    /// Database MariaDB di un test, fatto come lo fa il programma (ClsSecurityDB.CreaNuovoDatabase, poi lo script
    /// "Crea database BusinessFile8_4_0.SQL") e tolto alla fine; Accessodb.ini torna com'era.
    /// </summary>
    public abstract class DatabaseDiProva : IDisposable
    {
        public const string Server = "127.0.0.1", Utente = "bf", Password = "bf";
        private readonly string fileIni = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
        private readonly byte[] iniPrecedente;
        public string Nome { get; }

        protected DatabaseDiProva(string nome)
        {
            Nome = nome;
            if (File.Exists(fileIni)) iniPrecedente = File.ReadAllBytes(fileIni);
            Elimina();
            string errore;
            Assert.True(ClsSecurityDB.CreaNuovoDatabase(Server, Nome, Utente, Password, "SQLSERVER", out errore), errore);
            Assert.True(ClsSecurityDB.EseguiScriptSuDatabase(Server, Nome, Utente, Password, "SQLSERVER",
                ClsSecurityDB.PATH_APPLICAZIONE + "Crea database BusinessFile8_4_0.SQL", out errore), errore);
            Assert.True(ClsFramework.CreaConnessioneAlDb(false));
        }

        public void Esegui(string sql, params object[] valori)
        {
            SqlCommand cmd = new SqlCommand(sql);
            for (int i = 0; i < valori.Length; i++) cmd.Parameters.AddWithValue("@p" + i, valori[i]);
            TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>Un utente attivo del gruppo ADMIN, con la password cifrata come la salva il programma.</summary>
        public void InserisciAmministratore(string login, string pwd)
        {
            string cifrata = "", errore = "";
            Assert.True(ClsEncryptionSecurity.EncryptDataOne(pwd, ref cifrata, ref errore), errore);
            Esegui("INSERT INTO Utenti (Login, Password, Disattivo, ObbligoCambioPwd, DataModificaPassword) VALUES (@p0, @p1, 'N', 'N', @p2)", login, cifrata, DateTime.Now);
            Esegui("INSERT INTO Gruppi_AssociazioneUtenti (CodGruppo, Utente) VALUES ('ADMIN', @p0)", login);
        }

        public int Conta(string sql, params object[] valori)
        {
            SqlCommand cmd = new SqlCommand(sql);
            for (int i = 0; i < valori.Length; i++) cmd.Parameters.AddWithValue("@p" + i, valori[i]);
            return Convert.ToInt32(TnetSql.ExecuteScalar(cmd));
        }

        private void Elimina()
        {
            using (SqlConnection cn = new SqlConnection(TnetSql.getStringaConnessione("SQLSERVER", Server, "master", Utente, Password)))
            {
                cn.Open();
                new SqlCommand("DROP DATABASE IF EXISTS [" + Nome + "]", cn).ExecuteNonQuery();
            }
        }

        public void Dispose()
        {
            Elimina();
            TnetSql.ResetStringaConnessione();
            if (iniPrecedente != null) File.WriteAllBytes(fileIni, iniPrecedente);
            else File.Delete(fileIni);
        }
    }

    /// <summary>
    /// Le finestre dei programmi sotto Xvfb: voci di menu e griglie cercate per nome, e risposte alle finestre modali
    /// (un timer agisce su ciascuna appena e' aperta, nell'ordine dato).
    /// </summary>
    public static class Finestre
    {
        public static T Trova<T>(Control contenitore, string nome) where T : Control
        {
            return (T)contenitore.Controls.Find(nome, true).Single();
        }

        public static void Premi(Control contenitore, string menu, string voce)
        {
            Trova<MenuStrip>(contenitore, menu).Items[voce].PerformClick();
        }

        public static void Seleziona(RadGridView griglia, string colonna, string valore)
        {
            GridViewRowInfo riga = griglia.Rows.Single(r => Convert.ToString(r.Cells[colonna].Value) == valore);
            riga.IsCurrent = true;
            riga.IsSelected = true;
            Application.DoEvents();
        }

        public static string[] Valori(RadGridView griglia, string colonna)
        {
            return griglia.Rows.Select(r => Convert.ToString(r.Cells[colonna].Value)).ToArray();
        }

        /// <summary>Risposta a un messaggio di GestoreMessaggi: preme il tasto (btnOK, btnCancel, btnYes, btnNo...).</summary>
        public static Func<Form, bool> Tasto(string tasto)
        {
            return f =>
            {
                if (!(f is ClsGestioneMessaggi.frm_Messaggio_Custom)) return false;
                ((Button)f.Controls.Find(tasto, true)[0]).PerformClick();
                return true;
            };
        }

        /// <summary>Esegue l'azione; le finestre modali che apre ricevono le risposte nell'ordine, e tutte devono essersi aperte.</summary>
        public static void ConRisposte(Action azione, params Func<Form, bool>[] risposte)
        {
            int prossima = 0;
            Timer timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                if (prossima >= risposte.Length) return;
                foreach (Form f in Application.OpenForms.Cast<Form>().ToArray())
                {
                    if (!f.Visible || !f.Modal) continue;
                    timer.Stop();
                    try { if (risposte[prossima](f)) prossima++; }
                    finally { timer.Start(); }
                    return;
                }
            };
            timer.Start();
            try { azione(); }
            finally { timer.Stop(); timer.Dispose(); }
            Assert.Equal(risposte.Length, prossima);
        }
    }
}
