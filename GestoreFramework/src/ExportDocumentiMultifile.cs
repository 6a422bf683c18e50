/*
 * Exports the latest revisions of a category's documents to a folder, filtered by a category
 * attribute, a base-table field and a last-modified date. ExporDocumentiBatch reads the settings
 * from an XML file, runs Export and, on success, writes today's date back into the same file so
 * the next run takes only documents changed since then. Export first calls ControlliFormali to
 * validate the settings and look up the attribute and field definitions. It then builds a list of
 * ClsFiltroGenerico filters, queries the category records and downloads each document under a
 * unique file name. Errors are gathered as text in the Log out parameter rather than thrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.IO;
using GestoreMessaggi;
using Utility;


namespace GestoreFramework
{
    public static class ExportDocumentiMultifile
    {
        /// <summary>
        /// Richiamata con lancia exe per estrapolazione documenti
        /// </summary>
        /// <param name="pathFile"></param>
        /// <returns></returns>
        public static bool ExporDocumentiBatch(string pathFile)
        {
            try
            {
                // Set before any other call so that every message raised below, including the one
                // in the catch block, is shown as a message box.
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MsgBox;
                
                ExporDocumenti impostazioni = (ExporDocumenti)ClsUtilityXml.DeSerializeFromFile(pathFile, typeof(ExporDocumenti));
                string LogErr = "";
                if (!Export(impostazioni, out LogErr))
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", "Elaborazione terminata in errore." + System.Environment.NewLine + LogErr, ClsStrutture.enumTipoErrore.MsgBox);
                    return false;
                }
                else
                {
                    // The file is read again instead of reusing impostazioni because Export
                    // rewrites tabellaBase.valori in place, quoting them or wrapping them in
                    // CONVERT. Saving the object Export used would store those altered values.
                    impostazioni = (ExporDocumenti)ClsUtilityXml.DeSerializeFromFile(pathFile, typeof(ExporDocumenti));
                    // The date written here becomes the DataUltimaModifica filter of the next run,
                    // so that run keeps only documents modified after this date.
                    impostazioni.data = DateTime.Now.ToShortDateString();
                    if (!ClsUtilityXml.SerializeToFile(pathFile, impostazioni, typeof(ExporDocumenti), ref LogErr))
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "", "Elaborazione terminata in errore, file correttamente copiati data file xml non aggiornata.", ClsStrutture.enumTipoErrore.MsgBox);
                        return false;
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "", "Elaborazione terminata.", ClsStrutture.enumTipoErrore.MsgBox);
                    }

                }
                return true;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(null, "", "Elaborazione terminata in errore. Err: " + Err.ToString(), ClsStrutture.enumTipoErrore.MsgBox);
                return false;
            }
        }

        /// <summary>
        /// Returns false on invalid settings, on a base-table filter that matches nothing, on any
        /// failed download, or on an exception. Finding no documents only adds a log line and still
        /// returns true.
        /// </summary>
        public static bool Export(ExporDocumenti impostazioni, out string Log)
        {
            Log = "";
            try
            {
                // Filled through ref by ControlliFormali, which looks up the category attribute
                // and the base-table field used to build the filters below.
                DateTime dtFiltro = new DateTime();
                TestaCategoria Categoria = new TestaCategoria("");
                CorpoCategoria CorpoCategoriaAttributo = null;
                CorpoTabellaBase CampoTabellaBase = null;
                if (!ControlliFormali(impostazioni, ref Log, ref dtFiltro, ref Categoria, ref CorpoCategoriaAttributo, ref CampoTabellaBase))
                {
                    return false;
                }

                List<ClsFiltroGenerico> Filtri = new List<ClsFiltroGenerico>();
                // For the category attribute filter, "=" becomes IN so that several values can be
                // given. The values are joined with commas as they stand, e.g. ["1","2"] gives
                // Valore "1,2".
                if (CorpoCategoriaAttributo != null && impostazioni.categoria.valori != null)
                {
                    ClsFiltroGenerico FiltroCategoria = new ClsFiltroGenerico();
                    FiltroCategoria.NomeFiltro = CorpoCategoriaAttributo.Nome;
                    if (impostazioni.categoria.TipoFiltro == "=")
                        FiltroCategoria.Operatore = " IN ";
                    else
                        FiltroCategoria.Operatore = impostazioni.categoria.TipoFiltro;
                    FiltroCategoria.Tipo = Tipo.GetTipoGenericByLettera(CorpoCategoriaAttributo.Tipo);
                    FiltroCategoria.Valore = String.Join(",", impostazioni.categoria.valori) ?? "";
                    Filtri.Add(FiltroCategoria);
                }

                string keyTab = "";
                string NomeCampoTBInNomeFile = "";
                ClsTabellaBase TabellaBase = new ClsTabellaBase(null);
                // Loads the base-table definition and composes the name of the column that carries
                // its key in category results, e.g. description "Clienti" and key "Codice" give
                // "Clienti_Codice". That column later shapes the exported file names.
                if (impostazioni.tabellaBase.codice > 0)
                {
                    TabellaBase.ValorizzaClasseTabellaByCodice(impostazioni.tabellaBase.codice);
                    keyTab = TabellaBase.GetNomeCampKeyPrincipale();
                    NomeCampoTBInNomeFile = TabellaBase.TestataTB.Descrizione + "_" + keyTab;
                }

                string AssociazioniMulple = "";
                if (CampoTabellaBase != null && impostazioni.tabellaBase.valori != null)
                {
                    List<ClsFiltroGenerico> FiltriTB = new List<ClsFiltroGenerico>();
                    ClsFiltroGenerico FiltroTB = new ClsFiltroGenerico();
                    FiltroTB.NomeFiltro = CampoTabellaBase.Nome;
                    string form = "";

                    // IN with quoting applies only to "=" with more than one value. A single value
                    // keeps its operator and gets no quotes.
                    if (impostazioni.tabellaBase.TipoFiltro == "=" && impostazioni.tabellaBase.valori.Length > 1)
                    {
                        FiltroTB.Operatore = " IN ";
                        form = "'";
                    }
                    else
                        FiltroTB.Operatore = impostazioni.tabellaBase.TipoFiltro;

                    FiltroTB.Tipo = Tipo.GetTipoGenericByLettera(CampoTabellaBase.Tipo);
                    int len = impostazioni.tabellaBase.valori.Length;
                    // Rewrites each value in place according to the field type. Text values are
                    // padded with spaces and, under IN, quoted with embedded quotes doubled; date
                    // values are wrapped in CONVERT with style 102; other types stay as given.
                    // E.g. "=" with ["a","O'b"] gives " 'a' " and " 'O''b' ".
                    for (int i = 0; i < len; i++)
                    {
                        if (CampoTabellaBase.Tipo == "A")
                        {
                            string valore = form == "'" && impostazioni.tabellaBase.valori[i] != null ? impostazioni.tabellaBase.valori[i].Replace("'", "''") : impostazioni.tabellaBase.valori[i];
                            impostazioni.tabellaBase.valori[i] = " " + form + valore + form + " ";
                        }
                        else if (CampoTabellaBase.Tipo == "D")
                        {
                            impostazioni.tabellaBase.valori[i] = " CONVERT(DATETIME, " + form + impostazioni.tabellaBase.valori[i] + form + ", 102)";
                        }
                    }
                    // Continuing the example, IN gives "( 'a'  ,  'O''b' )". A single text value "
                    // x " is joined and trimmed to "x".
                    if (FiltroTB.Operatore == " IN ")
                    {
                        FiltroTB.Valore = "(" + string.Join(" , ", impostazioni.tabellaBase.valori) + ")";
                    }
                    else
                    {
                        FiltroTB.Valore = string.Join("", impostazioni.tabellaBase.valori).Trim();
                    }
                    // A bracketed list holding only spaces adds no filter, so in that case the
                    // base-table query runs unfiltered.
                    if (FiltroTB.Valore.Replace(" ", "") != "()")
                        FiltriTB.Add(FiltroTB);
                    System.Data.DataTable DtDatiTB = TabellaBase.GetTabellaBase(false, FiltriTB);
                    //Recupero dati associazione multipla
                    AssociazioniMulple = TabellaBase.TestataTB.IdentificativoAssociazioneMultipla;

                    // The base table must return rows and must contain the key column; otherwise
                    // the export stops before any category query.
                    if (DtDatiTB == null || DtDatiTB.Rows.Count == 0)
                    {
                        Log += "Attenzione Nessun record delle tabella di base soddisfa il filtro." + System.Environment.NewLine;
                        return false;
                    }
                    if (!DtDatiTB.Columns.Contains(keyTab))
                    {
                        Log += "Attenzione nessun campo chiave trovato nella tabella base." + System.Environment.NewLine;
                        return false;
                    }

                    // Restricts category records to those linked to the matching base-table keys.
                    // The keys are read from the keyTab column as strings and joined with commas.
                    ClsFiltroGenerico FiltroTBinCategoria = new ClsFiltroGenerico();
                    FiltroTBinCategoria.NomeFiltro = "MultiFile_Associazione.ValoreKeyTabBase";
                    FiltroTBinCategoria.Operatore = " IN ";
                    FiltroTBinCategoria.Tipo = Tipo.GetTipoGenericByLettera("A");
                    FiltroTBinCategoria.CodTabBase = impostazioni.tabellaBase.codice;
                    FiltroTBinCategoria.CodCategoria = impostazioni.categoria.codice;
                    var arr = DtDatiTB.AsEnumerable().Select(r => r.Field<string>(keyTab)).ToArray<string>();
                    FiltroTBinCategoria.Valore = String.Join(",", arr) ?? "";
                    Filtri.Add(FiltroTBinCategoria);
                }
                // Added whenever a base-table code is set, even without field filters. It carries
                // only the category and base-table codes, with no operator or value.
                if (impostazioni.tabellaBase != null && impostazioni.tabellaBase.codice > 0)
                {
                    ClsFiltroGenerico FiltroTBAssociata = new ClsFiltroGenerico();
                    FiltroTBAssociata.NomeFiltro = "MultiFile_Associazione.Visualizzazione";
                    FiltroTBAssociata.CodCategoria = impostazioni.categoria.codice;
                    FiltroTBAssociata.CodTabBase = impostazioni.tabellaBase.codice;
                    Filtri.Add(FiltroTBAssociata);
                }

                // Always applied, so only the latest revisions of the current company's documents
                // are exported.
                ClsFiltroGenerico FiltroUR = new ClsFiltroGenerico();
                FiltroUR.NomeFiltro = "Ultima Revisione";
                FiltroUR.Tipo = Tipo.GetTipoGenericByLettera("A");
                FiltroUR.Operatore = "=";
                FiltroUR.Valore = "S";
                Filtri.Add(FiltroUR);
                ClsFiltroGenerico FiltroDitta = new ClsFiltroGenerico();
                FiltroDitta.NomeFiltro = "CodiceDitta";
                FiltroDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
                FiltroDitta.Operatore = "=";
                FiltroDitta.Valore = ClsFramework.CodiceDitta;
                Filtri.Add(FiltroDitta);
                // ControlliFormali has already checked impostazioni.data as a date. Only documents
                // modified strictly after it are kept.
                if (impostazioni.data != null)
                {
                    ClsFiltroGenerico FiltroData = new ClsFiltroGenerico();
                    FiltroData.NomeFiltro = "DataUltimaModifica";
                    FiltroData.Tipo = Tipo.GetTipoGenericByLettera("D");
                    FiltroData.Operatore = ">";
                    FiltroData.Valore = impostazioni.data;
                    Filtri.Add(FiltroData);
                }
                ClsCategoria categoria = new ClsCategoria(null);
                categoria.ValorizzaClasseCategoriaByCodice(impostazioni.categoria.codice);
                System.Data.DataTable dt = categoria.GetRecordCategoria(false, 0, Filtri);
                bool esito = true;
                if (dt != null && dt.Rows.Count > 0)
                {
                    foreach (System.Data.DataRow row in dt.Rows)
                    {
                        int IdDoc = 0;
                        // Rows whose IdCampo is not a positive integer are skipped without a log
                        // entry.
                        int.TryParse(row["IdCampo"].ToString(), out IdDoc);
                        if (IdDoc > 0)
                        {
                            ClsDocumento Documento = ClsDocumento.GetDocumentoById(impostazioni.categoria.codice, IdDoc);
                            string PathDestinazioneFileDaEsportare = impostazioni.path;
                            string PathCompletoDocDaSalvare = "";
                            string NomeFile = Path.GetFileName(Documento.getNomeFile());
                            // Appends the row's base-table key to the name, e.g. "Doc" with value
                            // "123" becomes "Doc_123". The multiple-association marker is removed
                            // first; a "-" value leaves the name untouched, and an empty value
                            // only removes the marker.
                            if (!string.IsNullOrEmpty(NomeCampoTBInNomeFile) && dt.Columns.Contains(NomeCampoTBInNomeFile) && row[NomeCampoTBInNomeFile].ToString() != "-")
                            {
                                if (!string.IsNullOrEmpty(AssociazioniMulple))
                                {
                                    NomeFile = NomeFile.Replace(AssociazioniMulple, "");
                                }
                                if (row[NomeCampoTBInNomeFile].ToString() != string.Empty)
                                {
                                    NomeFile = NomeFile + "_" + row[NomeCampoTBInNomeFile].ToString();
                                }
                            }
                            // The extension comes from the stored file path, not from getNomeFile,
                            // so "Doc_123" plus ".pdf" gives "Doc_123.pdf".
                            NomeFile += Path.GetExtension(Documento.PathCompletoFile);
                            PathCompletoDocDaSalvare = PathDestinazioneFileDaEsportare + "\\" + NomeFile;
                            // On a name clash, the number of files in the folder matching name,
                            // wildcard and extension is appended in brackets. E.g. with
                            // Doc_123.pdf and Doc_123(1).pdf present, the new file becomes
                            // Doc_123(2).pdf.
                            if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(PathCompletoDocDaSalvare))
                            {
                                string search = Path.GetFileNameWithoutExtension(PathCompletoDocDaSalvare) + "*" + GestoreFiles.ClsGestoreFiles.FileInfoExtension(PathCompletoDocDaSalvare);//Posiziona il carattere jolly al file per ricercare tutti i file con nomi similari.
                                DirectoryInfo dir = new DirectoryInfo(GestoreFiles.ClsGestoreFiles.FileInfoDirectoryFullName(PathCompletoDocDaSalvare));
                                var vl = "(" + dir.GetFiles(search).Count().ToString() + ")";
                                PathCompletoDocDaSalvare = Path.Combine(GestoreFiles.ClsGestoreFiles.FileInfoDirectoryFullName(PathCompletoDocDaSalvare), Path.GetFileNameWithoutExtension(PathCompletoDocDaSalvare) + vl + Path.GetExtension(PathCompletoDocDaSalvare));
                            
                            }
                            // A failed download is logged and marks the result false, but the loop
                            // goes on with the remaining documents.
                            if (!Documento.DowloadFile(PathCompletoDocDaSalvare))
                            {
                                Log += "Attenzione documento non scaricato. Id:'" + Documento.IdDocumento.Value.ToString() + "'" + System.Environment.NewLine;
                                esito = false;
                            }
                        }
                    }

                }
                else
                {
                    Log += "Nessun documento trovato per la ricerca impostata." + System.Environment.NewLine;
                }
                return esito;
            }
            catch (Exception Err)
            {
                // Any exception ends the export, and its text is appended after the messages
                // already logged.
                Log += Err.ToString();
                return false;
            }
        }

        /// <summary>
        /// Validates the settings in three rounds: first the date, path and category; then the
        /// attribute and base-table field lookups and their value counts; then the value types.
        /// Each round logs every problem it finds before returning false, so later rounds, which
        /// depend on the lookups, only run when the earlier ones pass. Fills Categoria,
        /// CorpoCategoriaAttributo and CampoTabellaBase through ref.
        /// </summary>
        private static bool ControlliFormali(ExporDocumenti impostazioni, ref string Log, ref DateTime dtFiltro, ref TestaCategoria Categoria, ref CorpoCategoria CorpoCategoriaAttributo, ref CorpoTabellaBase CampoTabellaBase)
        {
            bool flag = true;
            // An empty date is allowed and means no date filter; a non-empty one must parse with
            // DateTime.TryParse.
            if (!string.IsNullOrEmpty(impostazioni.data) && !DateTime.TryParse(impostazioni.data, out dtFiltro))
            {
                Log += "Data ultima esportazione non valorizzata correttamente." + System.Environment.NewLine;
                flag = false;
            }
            if (string.IsNullOrEmpty(impostazioni.path))
            {
                Log += "Path non valorizzato." + System.Environment.NewLine;
                flag = false;
            }
            else if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(impostazioni.path))
            {
                Log += "Path non valorizzato correttamente, percorso non valido." + System.Environment.NewLine;
                flag = false;
            }
            if (impostazioni.categoria.codice == 0)
            {
                Log += "Codice Categoria non valorizzata." + System.Environment.NewLine;
                flag = false;
            }
            else
            {
                Categoria = TestaCategoria.GetByPk(impostazioni.categoria.codice);
                if (Categoria == null)
                {
                    Log += "Codice Categoria non valorizzata correttamente." + System.Environment.NewLine;
                    flag = false;
                }
            }
            if (!flag)
            {
                return false;
            }
            if (impostazioni.categoria.numAttributo > 0)
            {
                CorpoCategoriaAttributo = CorpoCategoria.GetByPk(impostazioni.categoria.codice, impostazioni.categoria.numAttributo);
                if (CorpoCategoriaAttributo == null)
                {
                    Log += "Attributo Categoria non valorizzata correttamente." + System.Environment.NewLine;
                    flag = false;
                }
                else
                {
                    // Values that are missing or all empty strings count as no filter and are
                    // rejected. Any operator other than "=" accepts at most one value.
                    if (impostazioni.categoria.valori == null || string.Join("", impostazioni.categoria.valori) == string.Empty)
                    {
                        Log += "Attributo Categoria non valorizzata correttamente. Filtri non inseriti per l'attributo." + System.Environment.NewLine;
                        flag = false;
                    }
                    if (impostazioni.categoria.TipoFiltro != "=" && impostazioni.categoria.valori != null && impostazioni.categoria.valori.Count() > 1)
                    {
                        Log += "Attributo Categoria il filtro selezionate permette di inserire un solo valore di filtro." + System.Environment.NewLine;
                        flag = false;
                    }
                }
            }
            if (impostazioni.tabellaBase.numCampo > 0)
            {
                // The field is looked up with the base-table code from the same settings.
                CampoTabellaBase = CorpoTabellaBase.GetByPK(impostazioni.tabellaBase.codice, impostazioni.tabellaBase.numCampo);
                if (CampoTabellaBase == null)
                {
                    Log += "Campo tabella base non valorizzata correttamente." + System.Environment.NewLine;
                    flag = false;
                }
                else
                {
                    if (impostazioni.tabellaBase.valori == null || string.Join("", impostazioni.tabellaBase.valori) == string.Empty)
                    {
                        Log += "Attributo Tabella di base non valorizzata correttamente. Filtri non inseriti per il campo selezionato." + System.Environment.NewLine;
                        flag = false;
                    }
                    if (impostazioni.tabellaBase.TipoFiltro != "=" && impostazioni.tabellaBase.valori != null && impostazioni.tabellaBase.valori.Count() > 1)
                    {
                        Log += "Campo tabella di base  il filtro selezionato permette di inserire un solo valore di filtro." + System.Environment.NewLine;
                        flag = false;
                    }
                }
            }
            if (!flag)
            {
                return false;
            }
            // Each value is checked against the attribute's type letter, and every wrong value
            // gets its own log line.
            if (CorpoCategoriaAttributo != null && impostazioni.categoria.valori != null)
            {
                foreach (string Valore in impostazioni.categoria.valori)
                {
                    if (!validaTipo(Valore, CorpoCategoriaAttributo.Tipo))
                    {
                        Log += "Filtro non corretto per il tipo di attributo scelto. Valore errato: '" + Valore + "'" + System.Environment.NewLine;
                        flag = false;
                    }
                }
            }
            if (CampoTabellaBase != null && impostazioni.tabellaBase.valori != null)
            {
                foreach (string Valore in impostazioni.tabellaBase.valori)
                {
                    if (!validaTipo(Valore, CampoTabellaBase.Tipo))
                    {
                        Log += "Filtro non corretto per il tipo di campo scelto. Valore errato: '" + Valore + "'" + System.Environment.NewLine;
                        flag = false;
                    }
                }
            }
            if (!flag)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns whether Valore fits the type letter: A accepts anything, including null; N needs
        /// an Int32, V a decimal and D a DateTime, each parsed with the current culture. Any other
        /// letter rejects every value.
        /// </summary>
        private static bool validaTipo(string Valore, string tipo)
        {
            switch (tipo)
            {
                case "A":
                    return true;
                case "N":
                    int numero = 0;
                    return Int32.TryParse(Valore, out numero);
                case "V":
                    decimal importo;
                    return decimal.TryParse(Valore, out importo);
                case "D":
                    DateTime data;
                    return DateTime.TryParse(Valore, out data);
                default:
                    return false;
            }
        }
    }
}
