/*
 * Builds one zip of documents for a date range. It prepares a log folder and a new temporary
 * download folder under the working path, then reads the client list and the single configuration
 * row and turns them into filters on a document category. The matching document ids go to
 * ClsZip.ComprimiCartella, which writes the archive and reports the documents it could not fetch.
 * Those are described in a text file in the log folder, using field names from the configuration
 * row, and the temporary folder is removed at the end. Failures return false with a message in
 * errore.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Utility;

namespace GestoreFramework
{
    public class Cls_Pers_HH_Clienti_GetDoc : Cls_Base
    {
        #region Campi
        private int? _CodCliente;
        #endregion
        private bool _IsNew;

        const string NomeClasse = "Cls_Pers_HH_Clienti_GetDoc";
        #region Properties
        public int? CodCliente { get { return _CodCliente; } set { _CodCliente = value; } }
        #endregion

        #region Constructors
        public Cls_Pers_HH_Clienti_GetDoc() : base()
        { }

        /// <summary>
        /// passare this dal chiamante
        /// </summary>
        public Cls_Pers_HH_Clienti_GetDoc(object senderPerGestore) : base(senderPerGestore)
        { }

        /// <summary>
        /// Only CodCliente is mapped between this class and the DB row, in either direction.
        /// </summary>
        private DB.HH_Clienti_GetDoc ValorizzaRecord()
        {
            DB.HH_Clienti_GetDoc result = new DB.HH_Clienti_GetDoc
            {   CodCliente = this.CodCliente
            };
            return result;
        }

        private static Cls_Pers_HH_Clienti_GetDoc ValorizzaClasseByDB(DB.HH_Clienti_GetDoc objDb)
        {
            
			Cls_Pers_HH_Clienti_GetDoc item = new Cls_Pers_HH_Clienti_GetDoc
            {
               CodCliente = objDb.CodCliente
            };
            return item;
        }
        #endregion
        /// <summary>
        /// The result is the zip step's outcome. Every earlier exit returns false with errore set.
        /// daData and aData bound the document date filter, pathCartellaLavoro is created when
        /// missing, and the archive is written into cartellaDownloadZip. Any exception is caught
        /// and its text returned in errore.
        /// </summary>
        public static bool Elabora(DateTime daData, DateTime aData, string pathCartellaLavoro, string cartellaDownloadZip, out string errore)
        {
            errore = "";
            try
            {

                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathCartellaLavoro))
                {
                    GestoreFiles.ClsGestoreFiles.CreaCartelle(pathCartellaLavoro);
                }

                ClsParametri objParametri = ClsParametri.GetRecordParametri();
                // An empty indexed-files base path stops the run before any folder other than the
                // working one is created.
                if(String.IsNullOrEmpty(objParametri.PathBaseFileIndicizzati))
                {
                    errore = "ATTENZIONE: non è stata impostata la cartella base per i file indicizzati e, quindi, non sarà possibile indicizzare, ricercare o effettuare altre operazioni con le categorie. Contattare l'amministratore!";
                    return false;
                }
                string pathBaseElaborazioni = objParametri.PathBaseFileIndicizzati;


                // The log folder is a subfolder of the working path, named by
                // ClsFramework.GetCartellaLog. It is created only if it does not already exist, so
                // later runs reuse it.
                if (!GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(pathCartellaLavoro, ClsFramework.GetCartellaLog, false))
                {
                    errore = "Non è stata creata la cartella dei log.";
                    return false;
                }
                //Imposto percorso cartella dei Log
                string pathCartellaLog = System.IO.Path.Combine(pathCartellaLavoro, ClsFramework.GetCartellaLog);


                //Per problemi che se il contatore del file zip restituisce un path non esistente mi genera un'eccezione, apro sempre un path di lavoro nuovo
                string pathCartellaAppoggioTmp = ClsFramework.GetDataSistemaFormattata();
                if (!GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(pathCartellaLavoro, pathCartellaAppoggioTmp, false))
                {
                    errore = "Non è stata creata la cartella di lavoro.";
                    return false;
                }
                // From here the variable holds the full temporary path. That folder is deleted at
                // the end, and downloads go into its CARTELLA_SCARICATI subfolder.
                pathCartellaAppoggioTmp = System.IO.Path.Combine(pathCartellaLavoro, pathCartellaAppoggioTmp);

                if (!GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(pathCartellaAppoggioTmp, "CARTELLA_SCARICATI", false))
                {
                    errore = "Non è stata creata la cartella di lavoro scaricati.";
                    return false;
                }
                string pathCartellaAppoggio = System.IO.Path.Combine(pathCartellaAppoggioTmp, "CARTELLA_SCARICATI");

                // Day, month and year are joined without zero padding, so day 5 of month 3 gives
                // 5_3_ followed by the year, for both ends of the range.
                String nomeZip = "DDTEmessi_Da_" + daData.Day + "_" + daData.Month + "_" + daData.Year
                                    + "_A_" + aData.Day + "_" + aData.Month + "_" + aData.Year + ".zip";
                string downloadFilePath = cartellaDownloadZip + "\\" + nomeZip;


                //imposto nome file di LOG errori se il documento è occupato
                string filePathErroriOccupati = System.IO.Path.Combine(pathCartellaLog, ClsFramework.GetDataSistemaFormattata() + ".txt");


                DB.HH_Clienti_GetDoc_Collection listaClienti = DB.HH_Clienti_GetDoc.GetAllCollection();
                // A missing or empty client table ends the run, because the client filter below
                // needs at least one code.
                if (listaClienti == null || listaClienti.Count == 0)
                {
                    errore = "Lista Clienti vuota nella tabella HH_Clienti_GetDoc";
                    return false;
                }


                DB.HH_Parametri_GetDoc_Collection DDTEmessiParametri = DB.HH_Parametri_GetDoc.GetAllCollection();
                if (DDTEmessiParametri == null || DDTEmessiParametri.Count == 0)
                {
                    errore = "Parametri non valorizzati, verificare la tabella HH_Parametri_GetDoc.";
                    return false;
                }   
                // The configuration table must hold exactly one row, since everything after this
                // reads only row 0.
                if(DDTEmessiParametri.Count != 1)
                {
                    errore = "Parametri non valorizzati correttamente, verificare la tabella HH_Parametri_GetDoc.";
                    return false;
                }
                if(!DDTEmessiParametri[0].CodiceCategoria.HasValue)
                {
                    errore = "Parametri non valorizzati correttamente, verificare la tabella HH_Parametri_GetDoc, valorizzare il campo Codice Categoria.";
                    return false;
                }

                ClsCategoria objCategoria = new ClsCategoria(null);
                int codiceCategoria = DDTEmessiParametri[0].CodiceCategoria.Value;
                // Loads the category's definition from the configured code, including the CorpoCAT
                // fields searched further down.
                if(!objCategoria.ValorizzaClasseCategoriaByCodice(codiceCategoria))
                {
                    errore = "Errore nella valorizzazione della categoria: " + DDTEmessiParametri[0].NomeTabDDTEmessi + " codice categoria: " + codiceCategoria;
                    return false;
                }

                List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();

                List<String> listaCodiciClienti = new List<string>();
                foreach (var item in listaClienti) {
                    listaCodiciClienti.Add(item.CodCliente.ToString());
                }

                // Client codes become a parenthesised list for the IN operator. Codes 12 and 40
                // give "(12 , 40)".
                string s = "(" + String.Join(" , ", listaCodiciClienti.ToArray()) + ")";
                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                filtro.NomeFiltro = DDTEmessiParametri[0].CampoCodClienteDDTEm;
                filtro.Operatore = " IN ";
                filtro.Valore = s;
                filtro.Tipo = Tipo.GetTipoGenericByLettera("N");
                filtri.Add(filtro);

                ClsFiltroGenerico filtro2 = new ClsFiltroGenerico();
                filtro2.NomeFiltro = DDTEmessiParametri[0].CampoDataDDTEm;
                // Operator "da" with Valore and Valore2 selects dates from daData to aData. Both
                // dates are formatted with ToShortDateString, which follows the current culture.
                filtro2.Operatore = "da";
                filtro2.Tipo = Tipo.GetTipoGenericByLettera("D");
                filtro2.Valore = daData.ToShortDateString();
                filtro2.Valore2 = aData.ToShortDateString();
                filtri.Add(filtro2);

                // When the document definition for the configured code has GestisciRevisioni set,
                // only rows whose "Ultima Revisione" field equals "S" are kept. This applies only
                // if the category has a field with that name; otherwise no revision filter is
                // added.
                if (ClsDocumento.GetDocumentoById(codiceCategoria).GestisciRevisioni)
                {
                    ClsFiltroGenerico filtro3 = new ClsFiltroGenerico();
                    //recupero il campo di ultima revisione
                    CorpoCategoria UltimaRevisioneTesta = objCategoria.CorpoCAT.Find(p => p.Nome == "Ultima Revisione");
                    if (UltimaRevisioneTesta != null)
                    {
                        filtro3.NomeFiltro = UltimaRevisioneTesta.Nome;
                        filtro3.Tipo = Tipo.GetTipoGenericByLettera(UltimaRevisioneTesta.Tipo);
                        filtro3.Operatore = "=";
                        filtro3.Valore = "S";
                        filtri.Add(filtro3);
                    }
                }


                // Restricts the result to the framework's current company code.
                ClsFiltroGenerico filtro4 = new ClsFiltroGenerico();
                filtro4.NomeFiltro = "CodiceDitta";
                filtro4.Operatore = "=";
                filtro4.Valore = ClsFramework.CodiceDitta;
                filtro4.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtri.Add(filtro4);

                DataTable dtDocumenti = objCategoria.GetRecordCategoria(false,0, filtri);

                

                if (dtDocumenti == null || dtDocumenti.Rows.Count == 0)
                {
                    errore = "Nessun Documento trovato.";
                    return false;
                }

                // Each result row needs an IdCampo column that converts to an integer. Each id is
                // paired with the category code to form a Documento.
                List<int> listaFilesDaElaborare =  dtDocumenti.AsEnumerable().Select(x => Convert.ToInt32(x["IdCampo"])).ToList();

                List<Documento> lista_documenti = new List<Documento>();

                foreach (int idDocumento in listaFilesDaElaborare)
                {
                    lista_documenti.Add(new Documento(codiceCategoria, idDocumento));
                }

                List<Documento> lista_documenti_non_scaricati = new List<Documento>();

                // Writes the archive to downloadFilePath, using pathCartellaAppoggio as the
                // download area. The call also sets errore and fills the list of documents it
                // could not retrieve, and its boolean becomes the method's result.
                bool bEsito = ClsZip.ComprimiCartella(lista_documenti, downloadFilePath, false, false, "", false, "", false, pathCartellaAppoggio, out pathCartellaAppoggio, out errore,out lista_documenti_non_scaricati);


                // Compongo l'elenco dei file occupati
                if (lista_documenti_non_scaricati != null && lista_documenti_non_scaricati.Count > 0)
                {
                    string mailOccupati = "LISTA FILE CHE IL SISTEMA NON E' RIUSCITO A SCARICARE";
                    string line = "------------------------------------------------------";
                    // Each unfetched document is reloaded and described by its number, year and
                    // series, found by the field names held in the configuration row. A field that
                    // is not found is simply left out of that line.
                    foreach (Documento doc in lista_documenti_non_scaricati)
                    {
                        ClsDocumento objDoc = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento);
                        mailOccupati += Environment.NewLine + line + Environment.NewLine + "File per il DDT ";
                        //NUMERO                 
                        ValoriCorpoDocumento cp_num = objDoc.ValoriCorpo.Find(x => x.CorpoCat.Nome == DDTEmessiParametri[0].CampoNumeroDDTEm);
                        if (cp_num != null)
                            mailOccupati += " Numero " + cp_num.Valore;
                        //ANNO                 
                        ValoriCorpoDocumento cp_anno = objDoc.ValoriCorpo.Find(x => x.CorpoCat.Nome == DDTEmessiParametri[0].CampoAnnoDDTEm);
                        if (cp_anno != null)
                            mailOccupati += " - anno  " + cp_anno.Valore;
                        //SERIE                 
                        ValoriCorpoDocumento cp_serie = objDoc.ValoriCorpo.Find(x => x.CorpoCat.Nome == DDTEmessiParametri[0].CampoSerieDDTEm);
                        if (cp_serie != null)
                            mailOccupati += " - serie " + cp_serie.Valore;
                    }  

                    // Opening with OpenOrCreate and closing at once makes sure the log file exists
                    // before the append below. The StreamWriter's true argument appends, so a
                    // second write to the same file name adds to it instead of overwriting.
                    new System.IO.FileStream(filePathErroriOccupati, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite).Close();

                    //scrivo righe sul file di log degli occupati
                    System.IO.StreamWriter objScrittore = new System.IO.StreamWriter(filePathErroriOccupati, true);
                    objScrittore.WriteLine(mailOccupati);
                    objScrittore.Flush();
                    objScrittore.Close();

                }

				//ELIMINO CARTELLA DI LAVORO
                if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathCartellaAppoggioTmp))
                {
                    try
                    {
                        // A failed deletion only appends a warning to errore. The zip result
                        // returned below does not change.
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory(pathCartellaAppoggioTmp, false);
                    }
                    catch (Exception)
                    {
                        errore += "Attenzione non è stato possibile cancellare la cartella di lavoro.";
                    }
                }
						
                return bEsito;
            }
            catch (Exception ex)
            {
                // Replaces any message set earlier, including one from the zip step.
                errore = ex.ToString();
                
                return false;
            }
        }



    }
}
