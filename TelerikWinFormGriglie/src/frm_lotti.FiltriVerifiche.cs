/*
 * Drives the filter panel and toolbar actions of the lots screen over grdLottiGestione. LoadFiltri
 * fills each value drop-down and its paired operator drop-down, and GetLottiFiltrati reads the
 * same controls back into operator/value pairs for ClsASLottiTestata.GetAllCollectionByFiltri, so
 * the two methods must be changed together. The per-lot buttons first commit grid edits and look
 * for rows whose Seleziona cell is checked. Some then require exactly one lot (closure check,
 * package viewers), while the integrity check processes every checked lot under a digital
 * signature. Results and errors go through ClsGestioneMessaggi, and the handlers set the inherited
 * NomeMetodo field to build the caller label.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using GestoreMessaggi;
using GestoreFramework;
using Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using System.IO;
using GestoreFiles;

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : TelerikBase
    {
        /// <summary>
        /// Resets the filter panel: detaches current sources, clears the code box, sets every date
        /// picker to the current moment, then binds each value list (most with an empty first entry
        /// so "no filter" is selectable) and its operator list.
        /// </summary>
        private void LoadFiltri()
        {
            try
            {
                ddlTipoDocumento.DataSource = null;
                ddlStato.DataSource = null;
                ddlStatoDoceasy.DataSource = null;
                ddlOperatoreCodici.DataSource = null;
                ddlOperatoreDataFirma.DataSource = null;
                ddlOperatoreDatatChiusura.DataSource = null;
                ddlOperatoreStato.DataSource = null;
                ddlOperatoreStatoConservazione.DataSource = null;
                ddlOperatoreStatoDoceasy.DataSource = null;
                ddlOperatoreTipoDocumento.DataSource = null;
                ddlOperatoreDatatCreazione.DataSource = null;
                ddlOperatoreAnnoImp.DataSource = null;
                ddlOperatoreClasse.DataSource = null;
                ddlOperatoreDitta.DataSource = null;

                txtCodice.Text = "";
                dtDataChiusuraA.Value = DateTime.Now;
                dtDataChiusuraDa.Value = DateTime.Now;
                dtDataCreazionaA.Value = DateTime.Now;
                dtDataCreazioneDa.Value = DateTime.Now;
                dtDataFirmaA.Value = DateTime.Now;
                dtDataFirmaDa.Value = DateTime.Now;

                // Operator lists are bound with Key as value and Value as display text;
                // GetLottiFiltrati casts the selected Key to TipoFiltro, so the keys must be
                // TipoFiltro values. The code field is the only one built from "A".
                var Operatori = ClsOperatoreFiltro.Operatori("A");
                ddlOperatoreCodici.DataSource = Operatori;
                ddlOperatoreCodici.DisplayMember = "Value";
                ddlOperatoreCodici.ValueMember = "Key";

                Dictionary<string, string> Stato = new Dictionary<string, string>();
                // The empty key is the blank choice; the panel opens preselected on "F" (shown as
                // "Firmato") with the equality operator.
                Stato.Add("", "");
                Stato.Add("A", "Aperto");
                Stato.Add("C", "Chiuso");
                Stato.Add("F", "Firmato");
                ddlStato.DataSource = Stato;
                ddlStato.DisplayMember = "Value";
                ddlStato.ValueMember = "Key";
                ddlStato.SelectedValue = "F";
                Operatori = ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreStato.DataSource = Operatori;
                ddlOperatoreStato.DisplayMember = "Value";
                ddlOperatoreStato.ValueMember = "Key";
                ddlOperatoreStato.SelectedValue = TipoFiltro.AddWhereUguale;

                // The key and the display text are both the enum name, so the stored value is
                // compared as that name; archived packages are the default selection.
                Dictionary<string,string> StatoC = new Dictionary<string,string>();
                StatoC.Add("", "");
                StatoC.Add(StatoPacchettoVersato.PacchettoArchiviato.ToString(), StatoPacchettoVersato.PacchettoArchiviato.ToString());
                ddlStatoConservazione.DataSource = StatoC;
                ddlStatoConservazione.DisplayMember = "Value";
                ddlStatoConservazione.ValueMember = "Key";
                ddlStatoConservazione.SelectedValue = StatoPacchettoVersato.PacchettoArchiviato.ToString();
                Operatori = ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreStatoConservazione.DataSource = Operatori;
                ddlOperatoreStatoConservazione.DisplayMember = "Value";
                ddlOperatoreStatoConservazione.ValueMember = "Key";
                ddlOperatoreStatoConservazione.SelectedValue = TipoFiltro.AddWhereUguale;

                // A plain string list has no members to name, so SelectedValue is the string
                // itself; the inserted "" is the blank choice.
                List<string> TipiWS = ClsASLottiTestata.GetTipiWS();
                TipiWS.Insert(0, "");
                ddlStatoDoceasy.DataSource = TipiWS;

                // No SelectedValue is set here, so this operator starts on whatever item the list
                // returns first.
                Operatori = ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreStatoDoceasy.DataSource = Operatori;
                ddlOperatoreStatoDoceasy.DisplayMember = "Value";
                ddlOperatoreStatoDoceasy.ValueMember = "Key";

                // A default-constructed TestaTipoDocumento at index 0 is the blank entry; its
                // Codice is read back as the type-document value.
                TestaTipoDocumento_Collection TipoDoc = TestaTipoDocumento.GetAllCollection();
                TipoDoc.Insert(0, new TestaTipoDocumento());
                ddlTipoDocumento.DataSource = TipoDoc;
                ddlTipoDocumento.ValueMember = "Codice";
                ddlTipoDocumento.DisplayMember = "Descrizione";

                Operatori = ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreTipoDocumento.DataSource = Operatori;
                ddlOperatoreTipoDocumento.DisplayMember = "Value";
                ddlOperatoreTipoDocumento.ValueMember = "Key";

                // The two year lists come from separate calls so that inserting the blank into
                // Anni does not also add it to AnniA; the upper year therefore has no blank and
                // starts on the first year returned.
                List<string> Anni = ClsASLottiTestata.GetAnniLotti();
                Anni.Insert(0, "");
                ddlAnno.DataSource = Anni;
                List<string> AnniA = ClsASLottiTestata.GetAnniLotti();
                ddlAnnoA.DataSource = AnniA;
                Operatori = ClsOperatoreFiltro.Operatori("N");
                ddlOperatoreAnnoImp.DataSource = Operatori;
                ddlOperatoreAnnoImp.DisplayMember = "Value";
                ddlOperatoreAnnoImp.ValueMember = "Key";

                // As with the other lookups, a default-constructed item at index 0 is the blank
                // choice and Codice is the bound value.
                ClsASImprontaInfAnagrafiDitte_Collection Ditte = ClsASImprontaInfAnagrafiDitte.GetAllCollection();
                Ditte.Insert(0, new ClsASImprontaInfAnagrafiDitte());
                ddlDitta.DataSource = Ditte;
                ddlDitta.ValueMember = "Codice";
                ddlDitta.DisplayMember = "Descrizione";
                Operatori = ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreDitta.DataSource = Operatori;
                ddlOperatoreDitta.DisplayMember = "Value";
                ddlOperatoreDitta.ValueMember = "Key";


                ClsClassiRaggruppamento_Collection Classi = ClsClassiRaggruppamento.GetAllCollection();
                Classi.Insert(0, new ClsClassiRaggruppamento());
                ddlClasse.DataSource = Classi;
                ddlClasse.ValueMember = "Codice";
                ddlClasse.DisplayMember = "Descrizione";
                Operatori = ClsOperatoreFiltro.Operatori("S");
                ddlOperatoreClasse.DataSource = Operatori;
                ddlOperatoreClasse.DisplayMember = "Value";
                ddlOperatoreClasse.ValueMember = "Key";

                // The three date operator lists are bound separately because one list instance
                // bound to several combos would make them share a current item.
                Operatori = ClsOperatoreFiltro.Operatori("D");
                ddlOperatoreDataFirma.DataSource = Operatori;
                ddlOperatoreDataFirma.DisplayMember = "Value";
                ddlOperatoreDataFirma.ValueMember = "Key";

                Operatori = ClsOperatoreFiltro.Operatori("D");
                ddlOperatoreDatatChiusura.DataSource = Operatori;
                ddlOperatoreDatatChiusura.DisplayMember = "Value";
                ddlOperatoreDatatChiusura.ValueMember = "Key";

                Operatori = ClsOperatoreFiltro.Operatori("D");
                ddlOperatoreDatatCreazione.DataSource = Operatori;
                ddlOperatoreDatatCreazione.DisplayMember = "Value";
                ddlOperatoreDatatCreazione.ValueMember = "Key";
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Turns the panel controls into operator/value pairs and queries the lots; an empty value
        /// string is what a blank selection yields.
        /// </summary>
        private ClsASLottiTestata_Collection GetLottiFiltrati()
        {
            string Codice = txtCodice.Text;
            // The code operator applies only when the text box holds something; otherwise
            // NessunFiltro is passed whatever the combo shows.
            TipoFiltro OperatoreCodice = TipoFiltro.NessunFiltro;
            if (!string.IsNullOrEmpty(Codice))
            {
                OperatoreCodice = (TipoFiltro)ddlOperatoreCodici.SelectedValue;

                if (OperatoreCodice == TipoFiltro.AddWhereLike)
                {
                    // For a like match the text is wrapped in wildcards, e.g. "123" becomes
                    // "%123%", so any code containing it matches.
                    Codice = "%" + Codice + "%";
                }
            }

            // Stato and StatoC are read without a null check, so these combos need a selected
            // item; LoadFiltri preselects one for each.
            string Stato = ddlStato.SelectedValue.ToString();
            TipoFiltro OperatoreStato = (TipoFiltro)ddlOperatoreStato.SelectedValue;

            string StatoC = ddlStatoConservazione.SelectedValue.ToString();
            TipoFiltro OperatoreStatoC = (TipoFiltro)ddlOperatoreStatoConservazione.SelectedValue;

            TipoFiltro OperatoreStatoDO = (TipoFiltro)ddlOperatoreStatoDoceasy.SelectedValue;
            string StatoDO = "";
            // A combo with nothing selected yields "", the same as choosing its blank entry.
            if (ddlStatoDoceasy.SelectedValue != null)
            {
                StatoDO = ddlStatoDoceasy.SelectedValue.ToString();
            }

            TipoFiltro OperatoreTipoDoc = (TipoFiltro)ddlOperatoreTipoDocumento.SelectedValue;
            string TipoDoc = "";
            if (ddlTipoDocumento.SelectedValue != null)
            {
                TipoDoc = ddlTipoDocumento.SelectedValue.ToString();
            }

            TipoFiltro OperatoreAnnoImp = (TipoFiltro)ddlOperatoreAnnoImp.SelectedValue;
            string Anno = "";
            if (ddlAnno.SelectedValue != null)
            {
                Anno = ddlAnno.SelectedValue.ToString();
            }
            // AnnoA is the second year value handed to the query with Anno, both under
            // OperatoreAnnoImp.
            string AnnoA = "";
            if (ddlAnnoA.SelectedValue != null)
            {
                AnnoA = ddlAnnoA.SelectedValue.ToString();
            }


            TipoFiltro OperatoreDitta = (TipoFiltro)ddlOperatoreDitta.SelectedValue;
            string Ditta = "";
            if (ddlDitta.SelectedValue != null)
            {
                Ditta = ddlDitta.SelectedValue.ToString();
            }


            TipoFiltro OperatoreClasse = (TipoFiltro)ddlOperatoreClasse.SelectedValue;
            string Classe = "";
            if (ddlClasse.SelectedValue != null)
            {
                Classe = ddlClasse.SelectedValue.ToString();
            }


            TipoFiltro OperatoreDataInserimento = TipoFiltro.NessunFiltro;
            object DataInserimentoDa = null;
            object DataInserimentoA = null;
            if (OperatoreDataInserimento != TipoFiltro.NessunFiltro)
            {
                DataInserimentoDa = dtDataCreazioneDa.Value;
                if (OperatoreDataInserimento == TipoFiltro.AddWhereBetween)
                {
                    DataInserimentoA = dtDataCreazionaA.Value;
                }
            }

            TipoFiltro OperatoreDataFirma = TipoFiltro.NessunFiltro;
            object DataFirmaDa = null;
            object DataFirmaA = null;
            if (OperatoreDataFirma != TipoFiltro.NessunFiltro)
            {
                DataFirmaDa = dtDataFirmaDa.Value; 
                if (OperatoreDataFirma == TipoFiltro.AddWhereBetween)
                {
                    DataFirmaA = dtDataFirmaA.Value;
                }
            }

            TipoFiltro OperatoreDataTrasferimento = TipoFiltro.NessunFiltro;
            object DataTrasferimentoDa = null;
            object DataTrasferimentoA = null;
            if (OperatoreDataTrasferimento != TipoFiltro.NessunFiltro)
            {
                DataTrasferimentoDa = dtDataChiusuraDa.Value;
                if (OperatoreDataTrasferimento == TipoFiltro.AddWhereBetween)
                {
                    DataTrasferimentoA = dtDataChiusuraA.Value;
                }
            }

            // Arguments are positional: each operator precedes its value, and the date ranges pass
            // a from and a to value.
            return ClsASLottiTestata.GetAllCollectionByFiltri
                (OperatoreCodice, Codice, OperatoreStato, Stato, OperatoreStatoC, StatoC,
                OperatoreStatoDO, StatoDO, OperatoreTipoDoc, TipoDoc, OperatoreDataInserimento, DataInserimentoDa, DataInserimentoA,
                OperatoreDataFirma, DataFirmaDa, DataFirmaA, OperatoreDataTrasferimento, DataTrasferimentoDa, DataTrasferimentoA,
                OperatoreDitta, Ditta, OperatoreAnnoImp, Anno, AnnoA, OperatoreClasse, Classe);
        }

        /// <summary>
        /// Writes the descriptions of a list of errors, one per line, as a single diagnostic entry
        /// in a fixed log file under the application's log folder.
        /// </summary>
        private void ScriviFileLog_ElaborazioneLotti(List<ClsErrore> lstErrori)
        {
            NomeMetodo = "ScriviFileLog_ElaborazioneLotti()";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            // The shared message type and log file are set on ClsGestioneMessaggi before
            // GeneraErrore is called with the log type.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Diagnostic;
            // The path is application folder, then log folder, then the fixed file name, joined
            // with Path.Combine.
            ClsGestioneMessaggi.CreateFileLog(Path.Combine(Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog), "VELTADEX_Elaborazione_Lotti.txt"));
            ClsGestioneMessaggi.GeneraErrore(this,
                Chiamante,
                String.Join(Environment.NewLine, lstErrori.Select(x => x.Descrizione.ToString()).ToArray()),
                ClsStrutture.enumTipoErrore.log);
        }
               

        /// <summary>
        /// Validates the closure of exactly one checked lot and, when validation fails, writes the
        /// returned errors to a file and opens it in a viewer.
        /// </summary>
        private void btnCheck_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnCheck_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            string PathLog = string.Empty;
            int i = 0;
            ClsASLottiTestata Lotto = null;
            // The wait cursor is put back in the finally block on every exit path, returns
            // included.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Commits any cell still being edited, so a checkbox the user just toggled is read
                // with its new value.
                grdLottiGestione.EndEdit();
                foreach (GridViewRowInfo item in grdLottiGestione.Rows)
                {
                    // A null or DBNull cell counts as unchecked; only a value that converts to
                    // true selects the row.
                    if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value))
                    {
                        Lotto = (ClsASLottiTestata)item.DataBoundItem;
                        i++;
                        // Counting stops at the second checked row; two is enough to tell "none",
                        // "one" and "more than one" apart without scanning the whole grid.
                        if (i > 1)
                        {
                            break;
                        }
                    }
                }

                if (i == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.e64, ClsStrutture.enumTipoErrore.none);
                    return;
                }
                else if (i > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.e103, ClsStrutture.enumTipoErrore.none);
                    return;
                }

                // A checked row whose DataBoundItem is null still counts in i but leaves Lotto
                // null, so this case needs its own check.
                if (Lotto == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(NomeMetodo, Chiamante, clsErrori.enumTipoErrore.e64, ClsStrutture.enumTipoErrore.none);
                    return;
                }

                // Codice is nullable; a lot without a code cannot be validated and is rejected
                // with e105.
                if (!Lotto.Codice.HasValue)
                {
                    ClsGestioneMessaggi.GeneraErrore(NomeMetodo, Chiamante, clsErrori.enumTipoErrore.e105, ClsStrutture.enumTipoErrore.none);
                    return;
                }
                // A lot in state "C" (listed as "Chiuso" in the filter) whose PDA_Stato equals the
                // None enum name is rejected with e093, naming the lot by CodDescrittivo.
                if (Lotto.Stato == "C")
                {
                    if (Lotto.PDA_Stato == StatoPacchettoVersato.None.ToString())
                    {
                        ClsGestioneMessaggi.GeneraErrore(NomeMetodo, "", clsErrori.enumTipoErrore.e093, ClsStrutture.enumTipoErrore.none, Lotto.CodDescrittivo);
                        return;
                    }
                }

                Lotto.senderPerGestore = this;

                List<Documento> lstSelezionati = new List<Documento>();

                // Date parts are joined with underscores and no zero padding, e.g. month 3, day 7,
                // hour 9, minute 5, millisecond 42 gives "<year>_3_7_9_5_42".
                string idProcesso = DateTime.Now.Year + "_" + DateTime.Now.Month + "_" + DateTime.Now.Day + "_" + DateTime.Now.Hour + "_" + DateTime.Now.Minute + "_" + DateTime.Now.Millisecond;

                // PathLog starts empty, so this branch builds the default file under the
                // application's Log folder.
                if (string.IsNullOrEmpty(PathLog))
                {
                    PathLog = (ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) + ClsGestoreFiles.QualifyPath("Log")) ?? "";
                    PathLog = PathLog + "LogChiusuraLotti_" + idProcesso + ".log";
                }
                string Errori = string.Empty;
                // PathLog is passed by ref, so the error file below is derived from whatever path
                // the validation leaves in it; a successful validation shows nothing.
                if (!Lotto.ValidaChiusuraLotto(out lstSelezionati, false, true, ref PathLog, out Errori))
                {
                    // The error file sits beside the log with only the prefix changed, e.g.
                    // "LogChiusuraLotti_X.log" becomes "ErroriChiusuraLotti_X.log".
                    string PathErroriChiusure = PathLog.Replace("LogChiusuraLotti_", "ErroriChiusuraLotti_");
                    ClsDebug.ScriviLog(PathErroriChiusure, Errori);
                    frm_VisualizzaFile gg = new frm_VisualizzaFile(PathErroriChiusure);
                    gg.ShowDialog();
                    // A form shown with ShowDialog is not disposed when it closes, so it is
                    // disposed explicitly.
                    gg.Dispose();
                }

                return;
            }
            catch (Exception ex)
            {
                // Any exception is reported with its full text, including the stack trace, without
                // closing the form.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.none);
            }
            finally
            {

                Lotto = null;
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Opens the IPdV package documents of exactly one checked lot in a viewer, or logs e140
        /// when the lot has none.
        /// </summary>
        private void btnVisualizzaIPdV_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnVisualizzaIPdV_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            int i = 0;
            ClsASLottiTestata Lotto = null;
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Same selection scan as btnCheck_Click: commit edits, count checked rows, stop at
                // the second.
                grdLottiGestione.EndEdit();
                foreach (GridViewRowInfo item in grdLottiGestione.Rows)
                {
                    if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value))
                    {
                        Lotto = (ClsASLottiTestata)item.DataBoundItem;
                        i++;
                        if (i > 1)
                        {
                            break;
                        }
                    }
                }

                if (i == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.e64, ClsStrutture.enumTipoErrore.none);
                    return;
                }
                else if (i > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.e103, ClsStrutture.enumTipoErrore.none);
                    return;
                }

                if (!Lotto.Codice.HasValue)
                {
                    ClsGestioneMessaggi.GeneraErrore(NomeMetodo, Chiamante, clsErrori.enumTipoErrore.e105, ClsStrutture.enumTipoErrore.none);
                    return;
                }

                // The lookup is by lot code and the IPdV type name; an empty dictionary means
                // nothing is indexed for this lot and type.
                Dictionary<int, List<int>> ListaIDIPdV = GestoreFramework.ClsAS_IndiciPacchetti.GetAllDocByCodicelottoTipo(Lotto.Codice.Value, ClsAS_IndiciPacchetti.TipoDoc.IPdV.ToString());
                if (ListaIDIPdV.Count > 0)
                {
                    // The whole id dictionary goes to the viewer as is, and the viewer is disposed
                    // after its modal run.
                    frm_Visualizzatore Visualizza = new frm_Visualizzatore(ListaIDIPdV, true);
                    Visualizza.WindowState = FormWindowState.Normal;
                    Visualizza.ShowDialog();
                    Visualizza.Dispose();
                    return;
                }
                else
                {
                    // The e140 text is looked up first and passed as a plain message with the log
                    // type, rather than as an error code.
                    string DescrizioneErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e140);
                    ClsGestioneMessaggi.GeneraErrore(NomeMetodo, Chiamante, DescrizioneErrore, ClsStrutture.enumTipoErrore.log);

                    return;
                }

            }
            catch (Exception ex)
            {
                // Failures are reported as e621 with the exception text attached.
                ClsGestioneMessaggi.GeneraErrore(NomeMetodo, Chiamante, clsErrori.enumTipoErrore.e621, ClsStrutture.enumTipoErrore.log, ex.ToString());
            }
            finally
            {

                Lotto = null;
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Same flow as btnVisualizzaIPdV_Click, but for the IPdCHECK documents of the single
        /// checked lot.
        /// </summary>
        private void btnViewIControlloPeriodico_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnViewIControlloPeriodico_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            int i = 0;
            ClsASLottiTestata Lotto = null;
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdLottiGestione.EndEdit();
                foreach (GridViewRowInfo item in grdLottiGestione.Rows)
                {
                    if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value))
                    {
                        Lotto = (ClsASLottiTestata)item.DataBoundItem;
                        i++;
                        if (i > 1)
                        {
                            break;
                        }
                    }
                }

                if (i == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.e64, ClsStrutture.enumTipoErrore.none);
                    return;
                }
                else if (i > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.e103, ClsStrutture.enumTipoErrore.none);
                    return;
                }


                // Guards a checked row whose DataBoundItem is null; Application.UseWaitCursor is
                // cleared before each of these two messages.
                if (Lotto == null)
                {
                    Application.UseWaitCursor = false; 
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.e64, ClsStrutture.enumTipoErrore.none);
                    return;
                }
                if (!Lotto.Codice.HasValue)
                {
                    Application.UseWaitCursor = false; 
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.e105, ClsStrutture.enumTipoErrore.none);
                    return;
                }

                // Same lookup as the IPdV viewer with the IPdCHECK type name; an empty result
                // leads to the e140 log entry.
                Dictionary<int, List<int>> ListaIDRDV = GestoreFramework.ClsAS_IndiciPacchetti.GetAllDocByCodicelottoTipo(Lotto.Codice.Value, ClsAS_IndiciPacchetti.TipoDoc.IPdCHECK.ToString());
                if (ListaIDRDV.Count > 0)
                {
                    frm_Visualizzatore Visualizza = new frm_Visualizzatore(ListaIDRDV, true);
                    Visualizza.WindowState = FormWindowState.Normal;
                    Visualizza.ShowDialog();
                    Visualizza.Dispose();
                    return;
                }
                else
                {
                    string DescrizioneErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e140);
                    ClsGestioneMessaggi.GeneraErrore(NomeMetodo, Chiamante, DescrizioneErrore, ClsStrutture.enumTipoErrore.log);

                    return;
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(NomeMetodo, Chiamante, clsErrori.enumTipoErrore.e621, ClsStrutture.enumTipoErrore.log, ex.ToString());
            }
            finally
            {

                Lotto = null;
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Shows every indexed IPdD document, not tied to the grid selection, so no row needs to be
        /// checked and the cursor is left unchanged.
        /// </summary>
        private void btnIPdD_Click(object sender, EventArgs e)
        {
            try
            {
                // Only the document type filters this lookup; no lot code is involved.
                Dictionary<int, List<int>> ListaIDDoc = GestoreFramework.ClsAS_IndiciPacchetti.GetAllDocByTipo(ClsAS_IndiciPacchetti.TipoDoc.IPdD.ToString());
                if (ListaIDDoc.Count > 0)
                {
                    frm_Visualizzatore Visualizza = new frm_Visualizzatore(ListaIDDoc, true);
                    Visualizza.WindowState = FormWindowState.Normal;
                    Visualizza.ShowDialog();
                    Visualizza.Dispose();
                    return;
                }
                else
                {
                    string DescrizioneErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e140);
                    // Logged with a null sender and an empty caller, since this handler sets no
                    // NomeMetodo.
                    ClsGestioneMessaggi.GeneraErrore(null, "",DescrizioneErrore, ClsStrutture.enumTipoErrore.log);

                    return;
                }

            }
             catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e621, ClsStrutture.enumTipoErrore.log, ex.ToString());
            }
        }

        /// <summary>
        /// Runs the integrity check on every checked lot after a confirmation and a
        /// digital-signature login, then shows one summary message and reloads the grid.
        /// </summary>
        private void btnVerificaIntegritaperiodica_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnVerificaIntegritaperiodica_Click()";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            // This first pass only counts checked rows; the count feeds both the "none checked"
            // warning and the confirmation text.
            int lotti=0;
            grdLottiGestione.EndEdit();
            foreach (GridViewRowInfo item in grdLottiGestione.Rows)
            {
                if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value))
                {
                    lotti++;
                }
            }
            if (lotti == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.e64, ClsStrutture.enumTipoErrore.Warning);
                return;
            }

            // e157 is shown with the count as its argument; answering No stops before the login
            // dialog opens.
            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.e157, lotti.ToString()) == ClsGestioneMessaggi.DialogResultBF.No)
            {
                return;
            }
            // The login result is read only after ShowDialog returns; when bChekFirmaDigitalSign
            // is false the handler reports e124, disposes the dialog and stops.
            frm_DigitaSignLogin pwd = new frm_DigitaSignLogin(true,false);
            int idCertificato = 0;
            ClsDigitalSign Firma = null;
            pwd.ShowDialog();
            Firma = pwd.objDigitalSign;
            idCertificato = pwd.idCertificatoFirmaDigitalSign;
            if (!pwd.bChekFirmaDigitalSign)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.e124, ClsStrutture.enumTipoErrore.none);
                pwd.Dispose();
                return;
            }
            string strErrore = string.Empty;
            // The second pass processes rows in grid order and adds one line per checked lot to
            // strErrore.
            foreach (GridViewRowInfo item in grdLottiGestione.Rows)
            {
                string Errore = string.Empty;
                if (item.Cells["Seleziona"].Value != null && item.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(item.Cells["Seleziona"].Value))
                {
                    // The wait cursor is set once a checked row is processed and put back after
                    // the loop.
                    Cursor.Current = Cursors.WaitCursor;
                    ClsASLottiTestata Lotto = (ClsASLottiTestata)item.DataBoundItem;
                    // A lot without a code ends the whole run with e105; lots already processed
                    // get no summary.
                    if (!Lotto.Codice.HasValue)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.e105, ClsStrutture.enumTipoErrore.Warning);
                        return;
                    }
                    // Only lots whose PDA_Stato equals the archived-package name are checked; any
                    // other lot gets a "non archiviato" line.
                    if (Lotto.PDA_Stato == StatoPacchettoVersato.PacchettoArchiviato.ToString())
                    {
                        // If the login gave no signing object, one is created for this form and
                        // reused for the lots that follow.
                        if (Firma == null)
                        {
                            Firma = new ClsDigitalSign(this);
                        }
                        // Parameters are read again for each archived lot; with no percentage set
                        // the check uses 100.
                        ClsRALVENIAParametri objParametri = ClsRALVENIAParametri.GetRecordParametri();
                        int percentuale = 100;
                        if (objParametri.PercentualeControlloIntegrita.HasValue)
                        {
                            percentuale = objParametri.PercentualeControlloIntegrita.Value;
                        }
                        // Errore is passed by ref, so any text the check writes into it is kept
                        // when the lot's line is appended.
                        if (ClsPachettoArchiviazione.ControllaIntegrita(Lotto.Codice.Value, Firma, idCertificato, pwd.bApplicaMarcheTemporali, percentuale, ref Errore))
                        {
                            Errore += "Lotto: '" + Lotto.CodDescrittivo + "' Controllo effettuato. " + Environment.NewLine;
                        }
                        else
                        {
                            Errore += "Lotto: '" + Lotto.CodDescrittivo + "' " + Errore + " " + Environment.NewLine;
                        }
                    }
                    else
                    {
                        Errore += "Lotto: '" + Lotto.CodDescrittivo + "' non archiviato." + Environment.NewLine;
                    }

                    Lotto = null;
                    // Each checked lot adds text, so after a full run the summary has one entry
                    // for every lot that was checked.
                    strErrore += Errore;
                }
            }

            // The combined text is shown as a single message; the fallback text appears only when
            // no row added anything.
            if (!string.IsNullOrEmpty(strErrore))
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, strErrore, ClsStrutture.enumTipoErrore.none);
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Elaborazione Terminata", ClsStrutture.enumTipoErrore.none);
            }

            Cursor.Current = Cursors.Default;

            // The grid is reloaded before the login dialog, still held for its flag, is finally
            // disposed.
            ReloadGrid();

            pwd.Dispose();
        }
    }
}
