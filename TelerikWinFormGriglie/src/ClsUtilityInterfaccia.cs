/*
 * Static helpers that move base-table data between the database and Excel through Office interop,
 * plus file-choice and thumbnail helpers for grids. GeneraModello writes a template sheet named
 * BusinessFile_Modello_Import: the table name in B1, key, unique and mandatory labels in row 3,
 * and field names in row 4. Importazione reads the same sheet back. It checks the file, the table,
 * the user's rights and the header count, then inserts each row from row 5 down. The Excel
 * application, workbook, sheet and range are passed in by the caller, and each finished or failed
 * path quits Excel through EsciEScaricaExcel, ScaricaExcel or a direct Quit. Every message goes
 * out through GeneraErrore with senderStatico and a caller name built from NomeClasse.
 */
using System;
using System.Collections.Generic;
using Microsoft.Office.Interop.Excel;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Every member shown is static, so no instance of the class holds state.
    /// </summary>
    public class ClsUtilityInterfaccia : GestoreFramework.Cls_Base
    {
        /// <summary>
        /// Combined with each method's name by GetChiamante to label the messages that method
        /// raises.
        /// </summary>
        private const string NomeClasse = "ClsUtilityInterfaccia";

        /// <summary>
        /// Shared by every static method as the sender of its messages and confirmations, and given
        /// to the ClsTabellaBase built by Importazione. It is null until assigned.
        /// </summary>
        public static object senderStatico = null;

        #region metodi

        /// <summary>
        /// Esce dalla scaricamento degli oggetti excel,fa partire excel e apre il file esistente.
        /// </summary>
        /// <param name="pathModelloExcel">path del file da facciare partire.</param>
        /// <param name="objExcel">object excel.</param>
        /// <param name="objWoorkbook">object workbook.</param>
        /// <param name="objWoorksheet">object worksheet.</param>
        /// <param name="objrange">object range.</param>
        public static void EsciScaricaExcelEApriFile(string pathModelloExcel, Microsoft.Office.Interop.Excel.Application objExcel, Microsoft.Office.Interop.Excel.Workbook objWoorkbook, Microsoft.Office.Interop.Excel.Worksheet objWoorksheet, Microsoft.Office.Interop.Excel.Range objRange)
        {
            // Excel is quit before the default program opens the file, so this Excel instance no
            // longer holds the workbook when the user sees it.
            EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
            GestoreFramework.ClsFramework.ApriCartellaConProgrammaPredefinito(pathModelloExcel, true);
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
        }

        /// <summary>
        /// Esce e scarica gli oggetti excel
        /// </summary>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objRange"></param>
        public static void EsciEScaricaExcel(Microsoft.Office.Interop.Excel.Application objExcel, Microsoft.Office.Interop.Excel.Workbook objWoorkbook, Microsoft.Office.Interop.Excel.Worksheet objWoorksheet, Microsoft.Office.Interop.Excel.Range objRange)
        {
            // Calls Quit unconditionally, so objExcel must not be null here; ScaricaExcel is the
            // variant that checks for null.
            objExcel.Quit();
            ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
        }

        /// <summary>
        /// Funzione che esegue l'importazione dati dal foglio excel.
        /// </summary>
        /// <param name="login"></param>
        /// <param name="pathFileExcel"></param>
        /// <param name="bOverwriteDati"></param>
        /// <returns></returns>
        public static bool Importazione( string pathFileExcel
                                         , string login
                                         , string codiceDitta
                                         , string titoloMsgBox
                                         , Microsoft.Office.Interop.Excel.Application objExcel
                                         , Microsoft.Office.Interop.Excel.Workbook objWoorkbook
                                         , Microsoft.Office.Interop.Excel.Worksheet objWoorksheet
                                         , Microsoft.Office.Interop.Excel.Range objRange
                                         , bool bOverwriteDati
                                         , bool bVisMsgConferma)
        {
            string nomeFunzione = "Importazione";
            // The caller label is fixed once and passed to every message raised below.
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);
            bool msgerrore = false;
            // Starts true so the row-reading loop below runs at least once.
            bool bTrovatoDatiNellaRiga = true;
            string nomeTB = string.Empty;
            int riga, colonna, colonnaIniziale;
            string msg = string.Empty;
            string extFile = string.Empty;

            // Created empty. ValorizzaClasseTabellaByCodice fills it once the table name has been
            // read from the sheet.
            GestoreFramework.ClsTabellaBase clsTabBase = new GestoreFramework.ClsTabellaBase(senderStatico);

            GestoreFramework.TestaTabellaBase str_TestaTB;
            GestoreFramework.CorpoTabellaBase_Collection str_CorpoTB;
            GestoreFramework.CorpoTabellaBase str_CampoCorpoTB;

            try
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                // A null path throws on Equals; the catch block below then reports it as a generic
                // import error.
                if (pathFileExcel.Equals(string.Empty))
                {
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.errore_pathFileImportExcelVuoto, Utility.ClsStrutture.enumTipoErrore.info_Utente);
                    return false;
                }

                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileExcel, false))
                {
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.errore_fileNonTrovato, Utility.ClsStrutture.enumTipoErrore.errore, pathFileExcel);
                    return false;
                }

                // Verifica dell'estensione del file.
                if (System.IO.Path.GetExtension(pathFileExcel).Equals(string.Empty))
                {
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    return false;
                }
                extFile = System.IO.Path.GetExtension(pathFileExcel);
                if (!extFile.Equals(".xls") && !extFile.Equals(".xlsx"))
                {
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.errore_estFileNonTrovato, Utility.ClsStrutture.enumTipoErrore.info_Utente, pathFileExcel);
                    return false;
                }

                // Opened in the caller's Excel instance, which must already be running.
                objWoorkbook = objExcel.Workbooks.Open(
                             pathFileExcel, Type.Missing, Type.Missing, Type.Missing, Type.Missing,
                             Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing,
                             Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing);

                // Reperimento del foglio di lavoro solo se il foglio si chiama veramente
                // in quel modo.
                try
                {
                    bool ok = false;
                    // The name test is exact and case-sensitive, so a sheet renamed with different
                    // casing counts as missing.
                    foreach (Microsoft.Office.Interop.Excel.Worksheet ogg in objWoorkbook.Worksheets)
                        if (ogg.Name == "BusinessFile_Modello_Import")
                            ok = true;

                    if (!ok)
                    {
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_foglioDiLavoroInesistente, Utility.ClsStrutture.enumTipoErrore.info_Utente, "BusinessFile_Modello_Import");
                        ScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                        return false;
                    }

                    // Read through objExcel.Worksheets, that is, from the active workbook, which
                    // is the one just opened.
                    objWoorksheet = (Microsoft.Office.Interop.Excel.Worksheet)objExcel.Worksheets["BusinessFile_Modello_Import"];
                }
                catch
                {
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_foglioDiLavoroInesistente, Utility.ClsStrutture.enumTipoErrore.info_Utente, "BusinessFile_Modello_Import");
                    ScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                    return false;
                }
                
                // ... e tento di aprirlo nel caso in cui si chiami come atteso.
                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[1, "B"];
                nomeTB = objRange.FormulaR1C1.ToString();

                // The name in the sheet has no prefix; the table is looked up under the base-table
                // prefix plus that name.
                if (!clsTabBase.IsTabellaEsistente(Utility.ClsStrutture.GetPrefissoTabellaBase() + nomeTB))
                {
                    if (nomeTB.Equals(string.Empty))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_tabVuota, Utility.ClsStrutture.enumTipoErrore.errore);
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_tabVuota, Utility.ClsStrutture.enumTipoErrore.errore, nomeTB);
                    }
                    // Closes Excel and opens the file in the default program, so the user can
                    // correct the table name.
                    EsciScaricaExcelEApriFile(pathFileExcel, objExcel, objWoorkbook, objWoorksheet, objRange);
                    return false;
                }
                // Se la tabella è esistente ne reperisco la struttura.
                str_TestaTB = GestoreFramework.TestaTabellaBase.GetByNome(nomeTB);
                if (str_TestaTB != null)
                    clsTabBase.ValorizzaClasseTabellaByCodice(str_TestaTB.Codice);

                // Controlli preliminari.
                if (!ControlliPreliminari(clsTabBase, pathFileExcel, objExcel, objWoorkbook, objWoorksheet, objRange, false))
                {
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    return false;
                }

                if (bOverwriteDati)
                    msg = "ATTENZIONE: Si ricorda che è stata scelta l'opzione di SOVRASCRITTURA e pertanto, tutti i dati presenti nella tabella di base che non provengono da allineamento con gestionale saranno cancellati.";
                else
                    msg = "";
                msg += "Confermi alimentazione della tabella di base " + nomeTB.ToUpper() + " tramite importazione dati da foglio Excel?";

                // A table code of -1 quits Excel and stops without a message.
                if (clsTabBase.TestataTB.Codice == -1)
                {
                    EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                    return false;
                }

                // The user needs GESTIONE permission on the table, as a dictionary table object of
                // this company; any lower permission stops the import.
                if (GestoreFramework.ClsSecurity.GetPermesso(login, codiceDitta, Utility.ClsStrutture.enumTipoDiOggetto.TABELLA_DIZIONARIO, Convert.ToInt32(clsTabBase.TestataTB.Codice)) != Utility.ClsStrutture.enumPermessi.GESTIONE)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_utNonHaDirittiTabella, Utility.ClsStrutture.enumTipoErrore.errore, login, nomeTB);
                    EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    return false;
                }

                if (bVisMsgConferma)
                {
                    // Only an explicit RISPOSTA_NO stops the import; any other answer goes on.
                    if (GestoreFramework.ClsUtility.ConfermaDaUtente(senderStatico, chiamante, 0, Utility.ClsStrutture.Stile_interfaccia.GENERICO, null, Utility.ClsStrutture.Colonna.Colonna1, Utility.ClsStrutture.Colonna.Colonna1, Utility.ClsStrutture.Rigore.Alto, Utility.ClsStrutture.Default_yesno.DEFAULT_YES) == Utility.ClsStrutture.enumListConferma.RISPOSTA_NO)
                    {
                        EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                        return false;
                    }
                }

                // Cleared here, so VerificaStrutturaTabella always receives an empty title.
                titoloMsgBox = string.Empty;

                //Verifico la struttura della tabella selezionata
                objWoorksheet = (Microsoft.Office.Interop.Excel.Worksheet)objExcel.Worksheets["BusinessFile_Modello_Import"];
                // Row 4 must contain exactly as many headers as the table has visible,
                // non-autoincrement fields. Otherwise nothing is imported or deleted.
                if (!VerificaStrutturaTabella(clsTabBase, objExcel, titoloMsgBox, objWoorkbook, objWoorksheet, objRange))
                {
                    EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                    return false;
                }

                // The delete runs only after every check has passed. The filter takes the company
                // and the value "N", the same value each imported row gets in its Importato field.
                if (bOverwriteDati)
                    clsTabBase.DeleteTabDinamicaTabelleBase(clsTabBase.GetFiltroCodiceDittaImportato(clsTabBase.TestataTB.Codice, codiceDitta, "N"));

                List<GestoreFramework.CorpoTabellaBase> lcorpoTabellaInExcel = new List<GestoreFramework.CorpoTabellaBase>();

                // Reperimento delle colonne (e relativo tipo), ignorando i campi autoincrementanti.
                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[3, "A"];
                colonnaIniziale = objRange.Column;
                // Non-autoincrement fields in the table's order. Visible fields are matched to
                // sheet columns by this order, not by the header text.
                str_CorpoTB = GestoreFramework.ClsTabellaBase.GetCollection_NotAutoinc(clsTabBase.TestataTB.Codice);
                // The autoincrement field, if any; its value is made by the system, not read from
                // the sheet.
                str_CampoCorpoTB = GestoreFramework.ClsTabellaBase.GetCampo_Autoinc(clsTabBase.TestataTB.Codice);

                // Lettura del contenuto del foglio (a partire dalla riga di inizio).
                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[5, "A"];

                colonnaIniziale = objRange.Column;
                colonna = colonnaIniziale;
                riga = objRange.Row;

                while (bTrovatoDatiNellaRiga)
                {
                    bTrovatoDatiNellaRiga = false;
                    List<GestoreFramework.ClsValoriCorpoTabellaBase> valoriRiga = new List<GestoreFramework.ClsValoriCorpoTabellaBase>();

                    // Each pass builds one row. A column is used only by a visible field, so
                    // hidden fields take no sheet column. For example, with fields Ditta (hidden
                    // key), Codice, Importato (hidden) and Descr, Codice is read from column A and
                    // Descr from column B.
                    for (int j = 0; j < str_CorpoTB.Count; j++)
                    {
                        GestoreFramework.ClsValoriCorpoTabellaBase valoreCampo = new GestoreFramework.ClsValoriCorpoTabellaBase();
                        valoreCampo.CorpoTabellaBase = str_CorpoTB[j];

                        if (str_CorpoTB[j].Visibile.Equals("S"))
                        {
                            objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[riga, colonna];
                            // Text is the cell's displayed string, so values come in as formatted
                            // in Excel; the template sets the columns to text format.
                            valoreCampo.Valore = objRange.Text.ToString();
                            
                            // Test di riga bianca, se ne trovo
                            // una visibile esco dal ciclo.
                            if (valoreCampo.Valore != null && !valoreCampo.Valore.Equals(string.Empty))
                            {
                                bTrovatoDatiNellaRiga = true;
                            }

                            colonna++;
                        }
                        else
                        {
                            // Campo non visibile: se è chiave lo valorizzo con la ditta.
                            if (valoreCampo.CorpoTabellaBase.ChiavePrimaria.Equals("S"))
                            {
                                valoreCampo.Valore = codiceDitta; 
                            }
                            // The name match is exact, so only a field called Importato, with that
                            // casing, is marked "N".
                            if (str_CorpoTB[j].Nome.Equals("Importato"))
                            {
                                valoreCampo.Valore = "N";
                            }

                        }

                        // The row ends when the first visible cell read is empty. That row is not
                        // inserted, and the while loop stops, so import ends at the first row
                        // whose first visible column is blank, even if later columns have data.
                        if (!bTrovatoDatiNellaRiga && str_CorpoTB[j].Visibile.Equals("S"))
                            break;

                        valoriRiga.Add(valoreCampo);
                    }

                    // Resets to column A and moves down one row for the next pass.
                    colonna = colonnaIniziale;
                    riga = riga + 1;

                    if (bTrovatoDatiNellaRiga)
                    {
                        // Inserimento nella tabella di base della riga appena letta.
                        if (str_CampoCorpoTB != null)
                        {
                            // When the table has an autoincrement field, its system value is
                            // appended as the last value of the row.
                            GestoreFramework.ClsValoriCorpoTabellaBase valoreSistema = new GestoreFramework.ClsValoriCorpoTabellaBase();
                            valoreSistema.CorpoTabellaBase = str_CampoCorpoTB;
                            valoreSistema.Valore = str_CampoCorpoTB.GetValoreSistemaPerColonnaTabellaBase().ToString();
                            valoriRiga.Add(valoreSistema);
                        }

                        // One insert per non-empty row, in sheet order. A failing insert throws
                        // into the catch block and leaves the rows already inserted in place.
                        clsTabBase.InsertTabDinamicaTabellaBase(valoriRiga, false);
                    }
                }

                // Excel is quit before the completion message is shown.
                EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                if (msgerrore)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_importCompletatoConErrori, Utility.ClsStrutture.enumTipoErrore.info_Utente);
                    objExcel.Quit();
                    GestoreFramework.ClsFramework.ApriFileCartellaConProgrammaPredefinito(pathFileExcel, true);
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_importCompletato, Utility.ClsStrutture.enumTipoErrore.info_Utente);
                    EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                }

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                return true;
            }
            catch (Exception exc)
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;

                // Any exception ends the import with the exception text as the message detail, and
                // closes Excel.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_erroreNellImportExcel, Utility.ClsStrutture.enumTipoErrore.info_Interno, exc.ToString());
                EsciEScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                return false;
            }
        }

        /// <summary>
        /// Counts the consecutive non-empty header cells in row 4, starting from column A, and
        /// compares the count with the number of visible, non-autoincrement fields. For example,
        /// headers in A4 to C4 with D4 empty give 3; against 4 expected fields it reports 3 and 4
        /// and returns false. A gap ends the count, so headers in A4, B4 and D4 count as 2.
        /// </summary>
        public static bool VerificaStrutturaTabella(GestoreFramework.ClsTabellaBase clsTabBase, Microsoft.Office.Interop.Excel.Application objExcel, string titoloMsgBox, Microsoft.Office.Interop.Excel.Workbook objWoorkbook, Microsoft.Office.Interop.Excel.Worksheet objWoorksheet, Microsoft.Office.Interop.Excel.Range objRange)
        {
            string nomeFunzione = "VerificaStrutturaTabella";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);


            bool blnVerifica = false;
            try
            {
                // Reperimento delle colonne (e relativo tipo), ignorando i campi autoincrementanti.
                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[3, "A"];
                int colonnaIniziale;
                int numcampivisibili;
                int count = 0;
                //Base 0 va in errore perchè VS conta da 1
                // Per cui sfrutto il contatore che già conta da 1
                // quindi il contatore non sarà più 0 ma converrò 1
                colonnaIniziale = objRange.Column;

                // Lettura delle intestazioni contenute nella quarta riga
                // (a partire dalla colonna corrispondente alle intestazioni della tabella).
                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, "A"];

                // Column A, that is, column 1, the first header cell.
                colonnaIniziale = objRange.Column;
                // The expected count from the table definition, the same set of fields the import
                // writes from the sheet.
                numcampivisibili = GestoreFramework.ClsTabellaBase.GetNumCampiTabellaVisibili_Not_Autoincrement(clsTabBase.TestataTB.Codice);
                int i = 0;
                // An empty cell returns an empty FormulaR1C1 and stops the loop, so the count
                // covers only the block that starts at A4 with no gaps.
                while ((((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, colonnaIniziale]).FormulaR1C1 != null) && (!((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, colonnaIniziale]).FormulaR1C1.ToString().Equals(string.Empty)))
                {
                    if (((Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, colonnaIniziale]).FormulaR1C1 != null)
                    {
                        i++;
                        colonnaIniziale = colonnaIniziale + 1;
                        count = count + 1;
                    }
                }

                // The message arguments are the count found, then the count expected.
                if (numcampivisibili != count)
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_importazioneStrutturaNonVerificata, Utility.ClsStrutture.enumTipoErrore.errore, count.ToString(), numcampivisibili.ToString());
                else
                    blnVerifica = true;
            }
            catch (Exception exc)
            {
                // Exceptions are reported and the method returns false, so the import stops.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.errore_importExporGenerico, Utility.ClsStrutture.enumTipoErrore.info_Interno, exc.ToString());
            }
            return blnVerifica;
        }

        /// <summary>
        /// Scarica definitivamente gli oggetti dalla memoria.
        /// </summary>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objRange"></param>
        private static void ScaricaOggettiExcel(Microsoft.Office.Interop.Excel.Application objExcel, Microsoft.Office.Interop.Excel.Workbook objWoorkbook, Microsoft.Office.Interop.Excel.Worksheet objWoorksheet, Microsoft.Office.Interop.Excel.Range objRange)
        {
            // Each shown caller has already called Quit before this, except ScaricaExcel when it
            // receives a null application.
            string nomeFunzione = "ScaricaOggettiExcel";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            objExcel = null;
            objWoorkbook = null;
            objWoorksheet = null;
            objRange = null;
        }

        /// <summary>
        /// The null-tolerant exit: it quits Excel only when an application object was given.
        /// </summary>
        public static void ScaricaExcel(Microsoft.Office.Interop.Excel.Application objExcel, Microsoft.Office.Interop.Excel.Workbook objWoorkbook, Microsoft.Office.Interop.Excel.Worksheet objWoorksheet, Microsoft.Office.Interop.Excel.Range objRange)
        {
            string nomeFunzione = "ScaricaExcel";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            if (objExcel != null)
                objExcel.Quit();

            ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);

        }

        /// <summary>
        /// Crea il modello di excel
        /// </summary>
        /// <param name="objExcel"></param>
        /// <param name="objWoorkbook"></param>
        /// <param name="objWoorksheet"></param>
        /// <param name="objRange"></param>
        /// <param name="pathFileExcel"></param>
        /// <param name="pathFileExcelGenerato"></param>
        /// <returns></returns>
        public static bool CreazioneModelloExcel(GestoreFramework.ClsTabellaBase clsTabBase, Microsoft.Office.Interop.Excel.Application objExcel, Microsoft.Office.Interop.Excel.Workbook objWoorkbook, Microsoft.Office.Interop.Excel.Worksheet objWoorksheet, Microsoft.Office.Interop.Excel.Range objrange, string pathFileExcel, out string pathFileExcelGenerato)
        {
            // Checks the table header, then runs CreaModelloExcel. It reports failure with the
            // table description and the target path, and returns false.
            string nomeFunzione = "CreazioneModelloExcel";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            pathFileExcelGenerato = "";
            try
            {
                // The description is both the B1 value and the default file name, so an empty one
                // stops generation with no message.
                if (clsTabBase.TestataTB.Descrizione == null ||
                    clsTabBase.TestataTB.Descrizione.Equals(string.Empty))
                {
                    return false;
                }
                else if (!clsTabBase.TestataTB.Codice.HasValue || clsTabBase.TestataTB.Codice == 0 || clsTabBase.TestataTB.Codice == -1)
                {
                    return false;
                }

                // Inizio
                if (!CreaModelloExcel(clsTabBase, objExcel, objWoorkbook, objWoorksheet, objrange, pathFileExcel, out pathFileExcelGenerato))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_impossibileCreareModelloGenerico, Utility.ClsStrutture.enumTipoErrore.info_Utente, clsTabBase.TestataTB.Descrizione, pathFileExcelGenerato);
                    return false;
                }
            }
            catch (Exception exc)
            {

                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_erroreNellaCreazioneModelloExcel, Utility.ClsStrutture.enumTipoErrore.info_Interno, exc.ToString());
                return false;
            }
            return true;
        }

        /// <summary>
        /// Wraps GeneraModello so that an exception becomes a message and a false result.
        /// </summary>
        public static bool CreaModelloExcel(GestoreFramework.ClsTabellaBase clsTabBase, Microsoft.Office.Interop.Excel.Application objExcel
            , Microsoft.Office.Interop.Excel.Workbook objWoorkbook
            , Microsoft.Office.Interop.Excel.Worksheet objWoorksheet
            , Microsoft.Office.Interop.Excel.Range objrange
            , string pathFileExcel
            , out string pathFileExcelGenerato)
        {
            string nomeFunzione = "CreaModelloExcel";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            pathFileExcelGenerato = "";
            bool bret = false;
            try
            {
                if (!GeneraModello(clsTabBase, objExcel, objWoorkbook, objWoorksheet, objrange, pathFileExcel, out pathFileExcelGenerato))
                    return bret;

                bret = true;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_erroreNellaCreazioneModelloExcel, Utility.ClsStrutture.enumTipoErrore.info_Interno, exc.ToString());
            }
            return bret;
        }


        /// <summary>
        /// Builds and saves the template that Importazione reads: sheet
        /// BusinessFile_Modello_Import, "Tabella:" in A1, the description in B1, labels in row 3
        /// and field names from A4 rightward. It then opens the file for the user and quits Excel.
        /// </summary>
        public static bool GeneraModello(GestoreFramework.ClsTabellaBase clsTabBase, Microsoft.Office.Interop.Excel.Application objExcel, Microsoft.Office.Interop.Excel.Workbook objWoorkbook, Microsoft.Office.Interop.Excel.Worksheet objWoorksheet, Microsoft.Office.Interop.Excel.Range objRange, string pathFileExcel, out string pathGenerato)
        {
            string nomeFunzione = "GeneraModello";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            pathGenerato = "";
            try
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                // Definizione del percorso di output del modello.
                bool Flag = true;

                // With no path given, the file goes in the application's Excel folder, which is
                // created if missing, and is named after the description plus .xls. For example,
                // description Clienti gives Clienti.xls there.
                if (pathFileExcel.Equals(string.Empty))
                {
                    // A failure to create the folder returns false with no message.
                    if (!GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(GestoreFramework.ClsFramework.PathApplicazione, GestoreFramework.ClsFramework.GetCartellaExcel , false))
                    {
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                        return false;
                    }
                    pathFileExcel = GestoreFiles.ClsGestoreFiles.QualifyPath(GestoreFramework.ClsFramework.PathApplicazione) + GestoreFiles.ClsGestoreFiles.QualifyPath(GestoreFramework.ClsFramework.GetCartellaExcel) + clsTabBase.TestataTB.Descrizione + ".xls";
                    
                }

                // Controlli preliminari.
                pathGenerato = pathFileExcel;

                // In creation mode the check fails when the target file already exists.
                if (!ControlliPreliminari(clsTabBase, pathFileExcel, objExcel, objWoorkbook, objWoorksheet, objRange, true))
                {
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    return false;
                }

                
                // Impostazione delle intestazioni del modello
                // (così da appoggio per inserimento nuove tabelle).
                objWoorkbook = objExcel.Workbooks.Add(Type.Missing);
                objWoorksheet = (Microsoft.Office.Interop.Excel.Worksheet)objWoorkbook.Worksheets.get_Item(1);
                objWoorksheet.Name = "BusinessFile_Modello_Import";
                objWoorksheet.get_Range("A1", Type.Missing).FormulaR1C1 = "Tabella:";
                objWoorksheet.get_Range("B1", Type.Missing).FormulaR1C1 = clsTabBase.TestataTB.Descrizione;
                objWoorksheet.Columns["A:B", Type.Missing].EntireColumn.AutoFit();
                objWoorksheet.get_Range("A1:B1", Type.Missing).Font.Bold = true;
                objWoorksheet.get_Range("A1:B1", Type.Missing).Font.Size = 12;

                string rangeStrg;
                int colonnaFinale;


                        // A table with no non-autoincrement field gets no template. The new
                        // workbook is closed and Excel quit before returning.
                        GestoreFramework.CorpoTabellaBase_Collection str_CorpoTB = GestoreFramework.ClsTabellaBase.GetCollection_NotAutoinc(clsTabBase.TestataTB.Codice);

                        if (str_CorpoTB.Count == 0)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_tabellaSenzaColonne, Utility.ClsStrutture.enumTipoErrore.errore);
                            objWoorkbook.Close();
                            objExcel.Quit();
                            ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                            return false;
                        }

                        // The visible subset is used only for the count tests after the loop.
                        str_CorpoTB = clsTabBase.GetVisibiliByCodice_NotAutoinc(clsTabBase.TestataTB.Codice);

                        // Scrittura delle intestazioni di colonna (quarta riga) e delle
                        // etichette di chiave, univocità e obbligatorietà (terza riga).
                        foreach (GestoreFramework.CorpoTabellaBase campo in clsTabBase.CorpoTB)
                        {
                            if (campo.Autoincrementante == "S")
                                continue;

                            // The first header goes in A4; each later one in the next column, one
                            // cell to the right of the current range.
                            if (Flag)
                            {
                                Flag = false;
                                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, "A"];
                            }
                            else
                            {
                                objRange = objRange.Columns.Next;
                            }
                            objRange.Select();

                            string etichetta = null;
                            int coloreEtichetta = 0;
                            // Only one label per field, by priority: key, then unique, then
                            // mandatory. A field that is both key and unique shows only "Chiave".
                            if (campo.ChiavePrimaria.Equals("S"))
                            {
                                etichetta = "Chiave";
                                coloreEtichetta = 6;
                            }
                            else if (campo.Univoco.Equals("S"))
                            {
                                etichetta = "Univoco";
                                coloreEtichetta = 40;
                            }
                            else if (campo.Obbligatorio.Equals("S"))
                            {
                                etichetta = "Obblig.";
                                coloreEtichetta = 34;
                            }

                            // The label goes in row 3 of the same column. The range then returns
                            // to row 4, so the next Columns.Next continues along the header row.
                            if (etichetta != null)
                            {
                                colonnaFinale = objRange.Column;
                                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[3, colonnaFinale];
                                objRange.Select();
                                objRange.FormulaR1C1 = etichetta;
                                objRange.HorizontalAlignment = XlHAlign.xlHAlignCenter;
                                objRange.Interior.ColorIndex = coloreEtichetta;
                                objRange.Font.ColorIndex = 5;
                                objRange.Font.Bold = true;

                                // The label cell gets no diagonals and a continuous weight-2
                                // border on all four edges.
                                objRange.Borders[XlBordersIndex.xlDiagonalDown].LineStyle = XlLineStyle.xlLineStyleNone;
                                objRange.Borders[XlBordersIndex.xlDiagonalUp].LineStyle = XlLineStyle.xlLineStyleNone;
                                foreach (XlBordersIndex bordo in new XlBordersIndex[] { XlBordersIndex.xlEdgeLeft, XlBordersIndex.xlEdgeTop, XlBordersIndex.xlEdgeBottom, XlBordersIndex.xlEdgeRight })
                                {
                                    objRange.Borders[bordo].LineStyle = XlLineStyle.xlContinuous;
                                    objRange.Borders[bordo].Weight = 2;
                                    objRange.Borders[bordo].ColorIndex = XlColorIndex.xlColorIndexAutomatic;
                                }

                                objRange = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Cells[4, colonnaFinale];
                                objRange.Select();
                            }

                            objRange.FormulaR1C1 = campo.Nome;
                            objRange.HorizontalAlignment = XlHAlign.xlHAlignCenter;
                            objRange.Interior.ColorIndex = 35;
                            objRange.Font.ColorIndex = 41;

                            // The whole column is taken so the width set below applies to every
                            // data row.
                            Microsoft.Office.Interop.Excel.Range colonnaExcel = (Microsoft.Office.Interop.Excel.Range)objWoorksheet.Columns[objRange.Column, Type.Missing];
                            colonnaExcel.Select();

                            // Widths are 1.9 per character. Every case sets text format, so typed
                            // values stay as entered. A type code not listed still gets its
                            // header, but keeps Excel's default width and format.
                            switch (campo.Tipo)
                            {
                                // Alfanumerico
                                case "A":
                                    {
                                        // Alphanumeric with a length of 20 or less: the width
                                        // follows the longer of name and length. For example,
                                        // length 8 with the name Codice (6 characters) gives 1.9 ×
                                        // 8 = 15.2. A name longer than the length and at most 20
                                        // characters gives 1.9 × the name length. A longer name, a
                                        // length over 20, or no length gives 38.
                                        objRange.NumberFormat = "@";
                                        int? lunghezza = campo.Lunghezza;
                                        if (lunghezza.HasValue && lunghezza.Value <= 20)
                                        {
                                            if (campo.Nome.Length > lunghezza.Value)
                                            {
                                                if (campo.Nome.Length <= 20)
                                                    colonnaExcel.ColumnWidth = 1.9m * campo.Nome.Length;
                                                else
                                                    colonnaExcel.ColumnWidth = 38.0m;
                                            }
                                            else
                                                colonnaExcel.ColumnWidth = 1.9m * lunghezza.Value;
                                        }
                                        else
                                            colonnaExcel.ColumnWidth = 38.0m;
                                    }
                                    break;

                                // Numerico
                                case "N":
                                    // Numeric: names of up to 10 characters get 19 (1.9 × 10),
                                    // names over 20 get 38, and the rest get 1.9 × the name
                                    // length. For example, a 14-character name gives 26.6.
                                    objRange.NumberFormat = "@";
                                    if (campo.Nome.Length <= 10)
                                        colonnaExcel.ColumnWidth = 19.0m;
                                    else if (campo.Nome.Length > 20)
                                        colonnaExcel.ColumnWidth = 38.0m;
                                    else
                                        colonnaExcel.ColumnWidth = 1.9m * campo.Nome.Length;
                                    break;

                                // Valuta
                                case "V":
                                    // Currency uses a floor of 12 characters: 22.8 (1.9 × 12) up
                                    // to that, 38 over 20 characters, and 1.9 × the name length in
                                    // between.
                                    objRange.NumberFormat = "@";
                                    if (campo.Nome.Length <= 12)
                                        colonnaExcel.ColumnWidth = 22.8m;
                                    else if (campo.Nome.Length > 20)
                                        colonnaExcel.ColumnWidth = 38.0m;
                                    else
                                        colonnaExcel.ColumnWidth = 1.9m * campo.Nome.Length;
                                    break;

                                // Data
                                case "D":
                                    // Dates follow the numeric widths.
                                    objRange.NumberFormat = "@";
                                    if (campo.Nome.Length <= 10)
                                        colonnaExcel.ColumnWidth = 19.0m;
                                    else if (campo.Nome.Length > 20)
                                        colonnaExcel.ColumnWidth = 38.0m;
                                    else
                                        colonnaExcel.ColumnWidth = 1.9m * campo.Nome.Length;
                                    break;

                                default:
                                    break;
                            }
                        }

                        // Borders the header block from A4 to the last header written. For
                        // example, three header columns give A4:C4.
                        if (str_CorpoTB.Count > 0)
                        {
                            rangeStrg = objRange.get_Address(Type.Missing, Type.Missing, XlReferenceStyle.xlA1, Type.Missing, Type.Missing);
                            objRange = objWoorksheet.get_Range("A" + 4, rangeStrg);
                            objRange.Select();

                            objRange.Borders[XlBordersIndex.xlDiagonalDown].LineStyle =
                                objRange.Borders[XlBordersIndex.xlDiagonalUp].LineStyle = XlLineStyle.xlLineStyleNone;
                            objRange.Borders[XlBordersIndex.xlEdgeTop].LineStyle =
                                objRange.Borders[XlBordersIndex.xlEdgeBottom].LineStyle =
                                objRange.Borders[XlBordersIndex.xlEdgeLeft].LineStyle =
                                objRange.Borders[XlBordersIndex.xlEdgeRight].LineStyle = XlLineStyle.xlContinuous;

                            objRange.Borders[XlBordersIndex.xlEdgeTop].Weight = 2;
                            objRange.Borders[XlBordersIndex.xlEdgeTop].ColorIndex = XlColorIndex.xlColorIndexAutomatic;

                            objRange.Borders[XlBordersIndex.xlEdgeBottom].Weight = 2;
                            objRange.Borders[XlBordersIndex.xlEdgeBottom].ColorIndex = XlColorIndex.xlColorIndexAutomatic;

                            objRange.Borders[XlBordersIndex.xlEdgeLeft].Weight = 2;
                            objRange.Borders[XlBordersIndex.xlEdgeLeft].ColorIndex = XlColorIndex.xlColorIndexAutomatic;

                            objRange.Borders[XlBordersIndex.xlEdgeRight].Weight = 2;
                            objRange.Borders[XlBordersIndex.xlEdgeRight].ColorIndex = XlColorIndex.xlColorIndexAutomatic;

                            if (((System.Collections.ICollection)str_CorpoTB).Count > 1)
                            {
                                objRange.Borders[XlBordersIndex.xlEdgeTop].LineStyle =
                                    objRange.Borders[XlBordersIndex.xlEdgeBottom].LineStyle =
                                    objRange.Borders[XlBordersIndex.xlEdgeLeft].LineStyle =
                                    objRange.Borders[XlBordersIndex.xlEdgeRight].LineStyle = XlLineStyle.xlContinuous;

                                objRange.Borders[XlBordersIndex.xlEdgeTop].Weight = 2;
                                objRange.Borders[XlBordersIndex.xlEdgeTop].ColorIndex = XlColorIndex.xlColorIndexAutomatic;

                                objRange.Borders[XlBordersIndex.xlEdgeBottom].Weight = 2;
                                objRange.Borders[XlBordersIndex.xlEdgeBottom].ColorIndex = XlColorIndex.xlColorIndexAutomatic;

                                objRange.Borders[XlBordersIndex.xlEdgeLeft].Weight = 2;
                                objRange.Borders[XlBordersIndex.xlEdgeLeft].ColorIndex = XlColorIndex.xlColorIndexAutomatic;

                                objRange.Borders[XlBordersIndex.xlEdgeRight].Weight = 2;
                                objRange.Borders[XlBordersIndex.xlEdgeRight].ColorIndex = XlColorIndex.xlColorIndexAutomatic;
                            }
                            objWoorksheet.get_Range("A1", Type.Missing).Select();
                            // Any existing file at the path is made writable and deleted before
                            // SaveAs, so the save does not meet an existing file.
                            if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileExcel, false))
                            {
                                GestoreFiles.ClsGestoreFiles.SetAttributesNormal(pathFileExcel, false);
                                GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileExcel, false);
                            }
                            objWoorkbook.SaveAs(pathFileExcel
                                                , Type.Missing
                                                , Type.Missing
                                                , Type.Missing
                                                , Type.Missing
                                                , Type.Missing
                                                , XlSaveAsAccessMode.xlNoChange
                                                , Type.Missing
                                                , Type.Missing
                                                , Type.Missing
                                                , Type.Missing
                                                , Type.Missing);
                        }

                        // Closes the workbook with saving, opens the saved file in the default
                        // program, then quits Excel.
                        objWoorkbook.Close(true, Type.Missing, Type.Missing);
                        GestoreFramework.ClsFramework.ApriFileCartellaConProgrammaPredefinito(pathFileExcel, true);
                        ScaricaExcel(objExcel, objWoorkbook, objWoorksheet, objRange);

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                return true;
            }
            catch (Exception exc)
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;

                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_erroreNellaCreazioneModelloExcel, Utility.ClsStrutture.enumTipoErrore.info_Interno, exc.ToString());
                // Any exception quits Excel and reports the exception text.
                objExcel.Quit();
                ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);
                
               
                return false;
            }
        }

        /// <summary>
        /// Funzione di controllo pre caricamento del modello o importazione dati
        /// </summary>
        /// <param name="pathFileExcel"></param>
        /// <param name="bChiamatoDaCreazioneModello"></param>
        /// <returns></returns>
        public static bool ControlliPreliminari(GestoreFramework.ClsTabellaBase clsTabBase, string pathFileExcel, Microsoft.Office.Interop.Excel.Application objExcel, Microsoft.Office.Interop.Excel.Workbook objWoorkbook, Microsoft.Office.Interop.Excel.Worksheet objWoorksheet, Microsoft.Office.Interop.Excel.Range objRange, bool bChiamatoDaCreazioneModello)
        {
            string nomeFunzione = "ControlliPreliminari";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);


            try
            {
                // Controlli preliminari.
                Microsoft.Office.Interop.Excel.Workbook objworkbook2 = null;

                // Attivazione Excel.
                try
                {
                    // A new Excel instance is started only in creation mode. If that fails, it
                    // reports that Excel is not installed.
                    if (bChiamatoDaCreazioneModello)
                        objExcel = new Microsoft.Office.Interop.Excel.ApplicationClass();
                }
                catch
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_ModelloExcelCategoriaNonInstallato, Utility.ClsStrutture.enumTipoErrore.errore);
                    return false;
                }

                // Corezzazione del file (e impostazione come non in sola lettura).
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileExcel, false))
                {
                    if (bChiamatoDaCreazioneModello)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_FileGiaEsistente, Utility.ClsStrutture.enumTipoErrore.errore, pathFileExcel);
                        return false;
                    }
                    else
                    {
                        // Fix del file per evitare che si apra in sola lettura.
                        GestoreFiles.ClsGestoreFiles.SetAttributesNormal(pathFileExcel, false);

                        // Instanza del file excel e reperimento foglio di lavoro
                        // (tentativo di apertura con Object).
                        try
                        {
                            // Open errors are swallowed here. The workbook is then tested for
                            // ReadOnly, for example when it is locked elsewhere.
                            objworkbook2 = objExcel.Workbooks.Open(pathFileExcel, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing);
                        }
                        catch
                        {
                        }

                        // Controllo delle proprietà del file.
                        if (objworkbook2.ReadOnly)
                        {
                            // A read-only workbook quits Excel before the message, so the caller
                            // does not need to close it.
                            objExcel.Quit();
                            ScaricaOggettiExcel(objExcel, objWoorkbook, objWoorksheet, objRange);

                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_FileInSolaLettura, Utility.ClsStrutture.enumTipoErrore.errore);
                            return false;
                        }
                    }
                }
                else
                {
                    // A missing file is an error only in import mode; in creation mode it is the
                    // expected state.
                    if (!bChiamatoDaCreazioneModello)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_PathFileNonEsistente, Utility.ClsStrutture.enumTipoErrore.errore, pathFileExcel);
                        return false;
                    }
                }
            }
            catch (Exception exc)
            {
                  // The exception text itself is passed as the message argument.
                  GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString() , Utility.ClsStrutture.enumTipoErrore.info_Interno);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Metodo di settaggio del Browse di esplorazione delle directory.
        /// </summary>
        /// <returns>VERO se l'operazione va a buon fine; FALSO in caso di anomalie.</returns>
        private static bool ImpostaDialogSceltaFile( string pathFile)
        {
            string nomeFunzione = "ImpostaDialogSceltaFile";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            bool bRet = false;
            try
            {
                string cartellaIniziale = GestoreFiles.ClsGestoreFiles.QualifyPath(GestoreFramework.ClsFramework.PathApplicazione) + GestoreFramework.ClsFramework.GetCartellaExcel;
                string filtroEstenzioni = "Foglio di Excel per import dati (*.xls;*.xlsx)|*.xls;*.xlsx";
                string estensioneDefault = "xlsx";
                string captionDialog = "Scegli foglio di Excel per import dati in tabella di base";
                Utility.ClsStrutture.enumFlagBrowseForFile flags = Utility.ClsStrutture.enumFlagBrowseForFile.OFN_FILEMUSTEXIST;

                pathFile = BrowseForFile(cartellaIniziale, flags, filtroEstenzioni, estensioneDefault, captionDialog);

                bRet = true;
                return bRet;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_errGenBrowseForFile, Utility.ClsStrutture.enumTipoErrore.info_Interno, exc.ToString());
            }
            return bRet;
        }

        /// <summary>
        /// Evidenzia all'utente una finestra di dialogo per la scelta di un file.
        /// </summary>
        /// <returns>Percorso del file selezionato; stringa vuota in caso di anomalie.</returns>
        /// <seealso cref="ImpostaDialogSceltaFile"/>
        public static string BrowseForFile(string cartellaIniziale, Utility.ClsStrutture.enumFlagBrowseForFile flags, string filtroEstenzioni, string estensioneDefault, string captionDialog)
        {
            string nomeFunzione = "BrowseForFile";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            string FileSelezionato = string.Empty;
            try
            {
                // Verifica dell'esistenza della cartella di origine;
                // se la cartella di origine non esiste viene
                // impostato il percorso dell'applicazione.
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(cartellaIniziale, false))
                {
                    cartellaIniziale = GestoreFramework.ClsFramework.PATH_APPLICAZIONE;
                }

                // Impostazione ed evidenziazione della finestra di dialogo custom.
                FileSelezionato = SfogliaFiles(cartellaIniziale, flags, filtroEstenzioni, estensioneDefault, captionDialog);
            }
            catch (Exception exc)
            {
                FileSelezionato = string.Empty;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_errGenBrowseForFile, Utility.ClsStrutture.enumTipoErrore.info_Interno, exc.ToString());
            }
            return FileSelezionato;
        }

        /// <summary>
        /// The result of ShowDialog is not read. Because FileName is cleared before the dialog
        /// opens, a cancelled dialog returns an empty string, the same result as an error.
        /// </summary>
        public static string SfogliaFiles(string cartellaIniziale, Utility.ClsStrutture.enumFlagBrowseForFile flags, string filtroEstenzioni, string estensioneDefault, string captionDialog)
        {
            string nomeFunzione = "SfogliaFiles";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            string FileSelezionato = string.Empty;
            try
            {

                System.Windows.Forms.OpenFileDialog fileD = new System.Windows.Forms.OpenFileDialog();
                fileD.InitialDirectory = cartellaIniziale;
                fileD.Filter = filtroEstenzioni;
                fileD.DefaultExt = estensioneDefault;
                fileD.Title = captionDialog;
                fileD.FileName = String.Empty;

                fileD.ShowDialog();

                FileSelezionato = fileD.FileName;
                fileD.Dispose();

            }
            catch (Exception exc)
            {
                FileSelezionato = string.Empty;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.info_errGenBrowseForFile, Utility.ClsStrutture.enumTipoErrore.info_Interno, exc.ToString());
            }
            return FileSelezionato;
        }


        /// <summary>
        /// Adds a nullable byte-array column thumb as the first column of a non-empty table that
        /// has PathFile or File Collegato. The column is filled only when thumbnail creation is
        /// enabled in the parameters. Calling it twice on the same table throws on the duplicate
        /// column name, and the catch block reports the error.
        /// </summary>
        public static void LeggiThumbnail(System.Data.DataTable dt)
        {
            string nomeFunzione = "LeggiThumbnail";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                if (dt != null
                        && dt.Rows.Count > 0)
                {
                    if (dt.Columns.Contains("PathFile") || dt.Columns.Contains("File Collegato"))
                    {
                        System.Data.DataColumn adthumb = new System.Data.DataColumn();
                        adthumb.DataType = System.Type.GetType("System.Byte[]");
                        adthumb.ColumnName = "thumb";
                        adthumb.Caption = "Anteprima Doc.";
                        adthumb.AllowDBNull = true;

                        dt.Columns.Add(adthumb);
                        adthumb.SetOrdinal(0);

                        if (GestoreFramework.ClsParametri.getControlloAbilitaCreazioneAnteprime())
                        {
                            foreach (System.Data.DataRow r in dt.Rows)
                            {
                                // A DBNull cell passes the null test, but Convert.ToString turns
                                // it into an empty string, so the row is skipped.
                                if (r.Table.Columns.Contains("PathFile") && r["PathFile"] != null)
                                {
                                    string pathfile = Convert.ToString(r["PathFile"]);

                                    if (!string.IsNullOrEmpty(pathfile))

                                        r["thumb"] = CaricaThumbnail(pathfile, true);
                                }

                                // This check runs after PathFile, so when a row has both columns
                                // the thumbnail of File Collegato is the one kept.
                                if (r.Table.Columns.Contains("File Collegato") && r["File Collegato"] != null)
                                {
                                    string pathfile = Convert.ToString(r["File Collegato"]);

                                    if (!string.IsNullOrEmpty(pathfile))

                                        r["thumb"] = CaricaThumbnail(pathfile, true);
                                }
                            }
                        }

                    }
                }
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.info_Interno);
                 
            }
        }

        /// <summary>
        /// Returns the image bytes for a file. For PDFs and images it reads a thumbnail file beside
        /// the original; for other types it returns an embedded icon encoded as PNG. An empty path,
        /// a missing or unreadable thumbnail file, or an exception gives null.
        /// </summary>
        private static byte[] CaricaThumbnail(string pathFile, bool bimpersonate)
        {
            string nomeFunzione = "CaricaThumbnail";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            try
            {
                string ext;
                System.Drawing.Image img = null;

                byte[] datiImmagine = null;
                byte[] datiThumb = null;

                if (string.IsNullOrEmpty(pathFile))
                {
                    return datiImmagine;
                }

                GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathFile, out ext);

                switch (ext.ToLower())
                {
                    // A PDF uses the file with the same name plus _thumb.jpg; for example, doc.pdf
                    // reads doc_thumb.jpg. There is no icon to fall back on, so a missing file
                    // leaves the result null.
                    case (".pdf"):
                        try
                        {
                            datiThumb = GestoreFiles.ClsGestoreFiles.FileReadAllBytes(GestoreFiles.ClsGestoreFiles.GetPathAssoluto(
                                                                        pathFile.Substring(0, pathFile.Length - ext.Length) + "_thumb.jpg", false), bimpersonate);
                        }
                        catch
                        {
                        }

                        break;

                    case (".jpg"):
                    case (".jpeg"):
                    case (".gif"):
                    case (".png"):
                    case (".bmp"):
                    case (".tiff"):
                    case (".tif"):
                    case (".tga"):
                        try
                        {
                            // An image keeps its own extension: foto.png reads foto_thumb.png. The
                            // extension is removed by length, so its casing in the path does not
                            // matter.
                            datiThumb = GestoreFiles.ClsGestoreFiles.FileReadAllBytes(GestoreFiles.ClsGestoreFiles.GetPathAssoluto(
                                                                                 pathFile.Substring(0, pathFile.Length - ext.Length) + string.Format("_thumb{0}", ext), false), bimpersonate);
                        }
                        catch
                        {

                        }

                        break;

                    case (".xls"):
                    case (".xlsx"):
                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_excel_ico;
                        break;

                    case (".doc"):
                    case (".docx"):
                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_word_ico;
                        break;

                    case (".eml"):
                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_outlook_ico;
                        break;

                    case (".rtf"):
                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_rtf_ico;
                        break;

                    case (".ppt"):
                    case (".pps"):
                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_powerpoint_ico;
                        break;

                    case (".txt"):
                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_txt_ico;
                        break;

                    // Any other extension, including an empty one, gets the generic icon.
                    default:
                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_doc_ico_noasso;
                        break;
                }

                // Se trovato acquisisco i dati dell'immagine attuale.
                if (datiThumb != null)
                {
                    datiImmagine = datiThumb;
                }

                // Se trovato acquisisco i dati dell'immagine attuale.
                if (img != null)
                {
                    // Icons are saved as PNG, so the stored bytes are PNG whatever the source
                    // resource format.
                    System.IO.MemoryStream ms = new System.IO.MemoryStream();
                    img.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                    datiImmagine = ms.ToArray();
                }

                return datiImmagine;

            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.info_Interno);
                return null;
            }
        }

        /// <summary>
        /// Returns in streamOut a PNG of the icon for extFile, using the generic icon for unknown
        /// extensions. streamOut stays null if an exception occurs. The stream is returned
        /// positioned at its end, after the written data.
        /// </summary>
        public static void GeneraThumbDocNonVisualizzabile(out System.IO.Stream streamOut, string extFile, int maxWidth, int maxHeight)
        {
            string nomeFunzione = "GeneraThunbDocNonVisualizzabile";
            string chiamante = GetChiamante(NomeClasse, nomeFunzione);

            streamOut = null;
            System.Drawing.Image img = null;

            try
            {
                switch (extFile.ToLower())
                {
                    case (".xls"):
                    case (".xlsx"):

                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_excel_ico;
                        break;

                    case (".doc"):
                    case (".docx"):

                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_word_ico;

                        break;

                    case (".eml"):

                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_outlook_ico;

                        break;

                    case (".rtf"):

                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_rtf_ico;

                        break;

                    case (".ppt"):
                    case (".pps"):


                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_powerpoint_ico;

                        break;

                    case (".txt"):

                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_txt_ico;

                        break;

                    default:

                        img = TelerikWinFormGriglie.Properties.Resources.ricerca_doc_ico_noasso;

                        break;
                }


                // Se trovato acquisisco i dati dell'immagine attuale.
                if (img != null)
                {
                    System.IO.MemoryStream ms = new System.IO.MemoryStream();
                    img.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                    streamOut = ms;
                }

                return;

            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.info_Interno);
                
            }

            finally
            {
                // The icon image is disposed whether or not the save succeeded.
                if (img != null)
                    img.Dispose();
            }
        }

        #endregion

    }
}
