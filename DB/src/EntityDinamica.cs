/*
 * Gives data-access helpers over per-category document tables, whose table name is a prefix plus
 * the category description read from TestataProspettiva. Each method resolves the category, builds
 * SQL text by concatenation (with parameters for the ditta and some values), and runs it through
 * TnetSql. The checks for lotto membership and signed documents, together with GetVersioneAttiva
 * and ResetRevisionePadre, sit around EseguiCancellazioneDocumento, which queues several commands
 * and runs them as one transaction. The search methods join a FROM clause, the filter text from
 * CostruisciFiltri and a visibility clause from EstraiWhereVisibilitaEstesa, linking the last with
 * AND or WHERE depending on whether filters were built. Many methods catch exceptions and return
 * false, empty or null, but the count, select, extended-search and permission methods let
 * exceptions reach the caller.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Utility;

namespace DB
{
    public static partial class EntityDinamica
    {
        /// <summary>
        /// esegui controlli prima di eseguire cancellazione DI UN DOCUMENTO
        /// </summary>
        /// <param name="listaDocumenti"></param>
        /// <param name="codcategoria"></param>
        /// <returns></returns>
        public static bool chkIsInlotto(List<int> listaDocumenti,int codcategoria)
        {
            // Returns true when at least one lotto row links any of the listed document ids within
            // this category. Any exception also yields false, so a failed query reads the same as
            // "not in a lotto". An empty list produces "in ( )", which SQL Server rejects, so it
            // ends in the catch and returns false.
            try
            {
                SqlCommand cmd = new SqlCommand();
                // The ids are joined with commas, e.g. [4, 7] becomes "in (4,7 )". Codice and
                // Stato are selected, but only the row count is used.
                DataTable dt = TnetSql.ExecuteReader(" SELECT AS_Lotti_Testata.Codice,  AS_Lotti_Testata.Stato " +
                                                     " FROM   AS_Lotti_Corpo INNER JOIN " +
                                                     "                  AS_Lotti_Testata ON AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice " +
                                                     " WHERE (AS_Lotti_Corpo.CodCategoria = " + codcategoria + ") AND(AS_Lotti_Corpo.CodCampo " + 
                                                     " in  (" + string.Join(",", listaDocumenti.Select(x => x.ToString()).ToArray()) + " ) )");

                // A null table from the reader is treated the same as no rows.
                if (dt != null && dt.Rows.Count > 0)
                {
                    return true;
                }

                return false;
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        /// <summary>
        /// esegui controlli prima di eseguire cancellazione DI UN DOCUMENTO
        /// </summary>
        /// <param name="listaDocumenti"></param>
        /// <param name="codcategoria"></param>
        /// <returns></returns>
        public static bool chkFirmati(List<int> listaDocumenti, int codcategoria)
        {
            try
            {
                // An empty name means the category was not found or its lookup failed. The query
                // is then skipped and the method returns false.
                string nomeCategoria = TrovaNomeCategoria(codcategoria);
                if (nomeCategoria != "")
                {
                    SqlCommand cmd = new SqlCommand();
                    // Only rows that are both the latest revision and digitally signed count. The
                    // table name is "P_" plus the category description, in brackets.
                    DataTable dt = TnetSql.ExecuteReader(" select [IdCampo] " +
                                                         " from   [" + "P_" + nomeCategoria + "] " +
                                                         " Where   " +
                                                         " [IdCampo] in  (" + string.Join(",", listaDocumenti.Select(x => x.ToString()).ToArray()) + " )" +
                                                         " AND   [Ultima Revisione]='S' and   " +
                                                         " [FirmaDigitale]='S'");

                    if (dt != null && dt.Rows.Count > 0)
                    {
                        return true;
                    }
                }

                return false;
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        /// <summary>
        /// Funzione che aggiorna la lista dei documenti da aggiornare visibili se vi sono delle revisioni
        /// </summary>
        /// <param name="listaDocumentiCompleta"></param>
        /// <returns></returns>
        public static Dictionary<int, List<int>> GetVersioneAttiva(Dictionary<int, List<int>> listaDocumentiCompleta) 
        {
            // Keeps, for each category key, only the ids whose row is the latest revision. For
            // example {3: [10, 11, 12]}, where only 12 has 'S', becomes {3: [12]}. A category with
            // an unknown name or no matching rows is left out of the result, not mapped to an
            // empty list.
            try
            {
                Dictionary<int, List<int>> dictDocumenti = new Dictionary<int, List<int>>();

                foreach (var listaDoc in listaDocumentiCompleta)
                {
                    string nomeCategoria = TrovaNomeCategoria(listaDoc.Key);
                    if (nomeCategoria != "")
                    {
                        SqlCommand cmd = new SqlCommand();
                        DataTable dt = TnetSql.ExecuteReader(" select [IdCampo] "+
                                                             " from   ["+"P_"+ nomeCategoria + "] "+
                                                             " Where   "+
                                                             " [IdCampo] in  (" + string.Join(",", listaDoc.Value.Select(x => x.ToString()).ToArray()) + " ) " +
                                                             " and   [Ultima Revisione]='S'");

                        if (dt != null && dt.Rows.Count > 0)
                        {
                            // Field<int> needs IdCampo to be an int column. Any conversion error
                            // goes to the catch, which drops every category gathered so far.
                            List<int> listaDocumenti = dt.AsEnumerable().Select(row => row.Field<int>("IdCampo")).ToList();
                            dictDocumenti.Add(listaDoc.Key, listaDocumenti);
                        }
                    }
                }

                return dictDocumenti;
            }
            catch (Exception ex)
            {
                // Any failure, even after some categories have succeeded, returns an empty
                // dictionary, so callers cannot tell an error from "nothing visible".
                return new Dictionary<int, List<int>>();
            }
        }

        /// <summary>
        /// funzione che controllo se un documento è univoco oppure no
        /// </summary>
        /// <param name="codiceCat"></param>
        /// <param name="iddocumento"></param>
        /// <param name="codiceditta"></param>
        /// <param name="NomeCampo"></param>
        /// <param name="TipoCampo"></param>
        /// <param name="valore"></param>
        /// <returns></returns>
        public static bool chekCampoUnivocoDuplicatro(int codiceCat, int iddocumento, string codiceditta, string NomeCampo, string TipoCampo, string valore)
        {
            // Returns true when no other latest-revision row of the same ditta holds the value. It
            // returns false on a duplicate, on an unknown category or on any exception, so a
            // failure is reported as a duplicate.
            try
            {
                string nomeCategoria = TrovaNomeCategoria(codiceCat);
                if (nomeCategoria == "")
                {
                    return false;
                }
                SqlCommand cmd = new SqlCommand();
                // The column name is placed into the SQL text inside brackets, while the value and
                // the ditta go in as parameters.
                string sql = " select * " +
                            " from   [" + "P_" + nomeCategoria + "] " +
                            " Where [" + NomeCampo + "]=@ValoreCampo " +
                            " and [CodiceDitta] =@codDitta ";
                sql += " AND  [Ultima Revisione]='S'";

                // A positive id excludes the document itself, so re-saving an existing document
                // does not count as a duplicate of itself. With 0 or a negative id (a new
                // document), the whole table is checked.
                if (iddocumento>0)
                {
                    sql += " AND  [IdCampo]<>@idcampo";
                    SqlParameter spIdDoc = new SqlParameter("@idcampo", iddocumento);
                    spIdDoc.SqlDbType = SqlDbType.Int;
                    cmd.Parameters.Add(spIdDoc);
                }

                // The parameter type defaults to NVarChar. The letters N, V and D, after trim and
                // upper-casing, switch it to Int, Float and DateTime; any other letter keeps
                // NVarChar. A value that cannot be converted to the chosen type fails at execution
                // and returns false through the catch. A null TipoCampo also ends in the catch.
                SqlParameter spValoreCampoUnico = new SqlParameter("@ValoreCampo", valore);
                spValoreCampoUnico.SqlDbType = SqlDbType.NVarChar;
                if (TipoCampo.Trim().ToUpper() == "N")
                {
                    spValoreCampoUnico.SqlDbType = SqlDbType.Int;
                }
                if (TipoCampo.Trim().ToUpper() == "V")
                {
                    spValoreCampoUnico.SqlDbType = SqlDbType.Float;
                }
                if (TipoCampo.Trim().ToUpper() == "D")
                {
                    spValoreCampoUnico.SqlDbType = SqlDbType.DateTime;
                }
                cmd.Parameters.Add(spValoreCampoUnico);
                // AddWithValue infers the type from the string, so the ditta is sent as text.
                cmd.Parameters.AddWithValue("@codDitta", codiceditta);
                cmd.CommandText = sql;

                // This overload runs the prepared command with its parameters, unlike the
                // plain-text calls elsewhere in the file.
                DataTable dtCampoUnivoco = TnetSql.ExecuteReader(cmd);
                if (dtCampoUnivoco != null && dtCampoUnivoco.Rows.Count > 0)
                {
                    return false;
                }

                return true;
            }
            catch(Exception ex)
            {
                return false;
            }
        }

        /// <summary>
        /// funzione per ristabile la catena originale delle revisioni dopo una cancellazione
        /// </summary>
        /// <param name="codiceCat"></param>
        /// <returns></returns>
        public static bool ResetRevisionePadre(int codiceCat)
        {
            // The update has no WHERE clause. Every row of the category table becomes a latest
            // revision and its own revision parent, which flattens all revision chains at once.
            try
            {
                string nomeCategoria = TrovaNomeCategoria(codiceCat);
                if (nomeCategoria == "")
                {
                    return false;
                }

                 // Returns true once the statement runs, whatever the number of rows affected. An
                 // unknown category or any exception returns false.
                 TnetSql.ExecuteNonQuery(" update  ["+ "P_" + nomeCategoria + "] "+
                                                  " Set [Ultima Revisione]='S' , "+
                                                  " [Padre Revisione] = [IdCampo]");


                return true;
            }
            catch(Exception ex)
            {
                return false;
            }
        }

        /// <summary>
        /// funzione che crea il record di log su email archiviate 
        /// </summary>
        /// <param name="emailID"></param>
        /// <param name="utente"></param>
        /// <param name="ditta"></param>
        /// <param name="dataCreazione"></param>
        /// <param name="pathCartellaTemp"></param>
        /// <param name="parametri"></param>
        /// <param name="tipoArch"></param>
        /// <param name="nomeFile"></param>
        /// <param name="datiEmail"></param>
        /// <param name="elaborazione"></param>
        public static void LogOutlook(string emailID, string utente, string ditta, DateTime dataCreazione, string pathCartellaTemp, string parametri, string tipoArch, string nomeFile, string datiEmail, bool elaborazione) 
        {
            // Inserts one log row per call, with every value passed as a parameter. The using
            // block disposes the command after execution.
            using (SqlCommand cmd = new SqlCommand("INSERT INTO [LogOutlookAddin] (Email_ID, Utente, Ditta, DataCreazione, PathCartellaTemp, Parametri, TipoArchiviazione, NomeFile, DatiEmail, Elaborazione) VALUES (@emailID, @utente, @ditta, @dataCreazione, @pathCartellaTemp, @parametri, @tipoArchiviazione, @nomeFile, @datiEmail, @elaborazione) "))
            {
                cmd.Parameters.AddWithValue("@emailID", emailID);
                cmd.Parameters.AddWithValue("@utente", utente);
                cmd.Parameters.AddWithValue("@ditta", ditta);
                cmd.Parameters.AddWithValue("@dataCreazione", dataCreazione);
                cmd.Parameters.AddWithValue("@pathCartellaTemp", pathCartellaTemp);
                cmd.Parameters.AddWithValue("@parametri", parametri);
                cmd.Parameters.AddWithValue("@tipoArchiviazione", tipoArch);
                cmd.Parameters.AddWithValue("@nomeFile", nomeFile);
                cmd.Parameters.AddWithValue("@datiEmail", datiEmail);
                // The flag is already a bool, so the conversion leaves its value unchanged and it
                // is stored as a bit.
                cmd.Parameters.AddWithValue("@elaborazione", Convert.ToBoolean(elaborazione));

                try
                {
                    // A SqlException is rethrown as a plain Exception that keeps the message and
                    // the original as inner exception. Other exceptions propagate unchanged.
                    TnetSql.ExecuteNonQuery(cmd);
                }
                catch (SqlException sqlEx)
                {
                    throw new Exception(sqlEx.Message, sqlEx);
                }
            }
        }

        /// <summary>
        /// Funzione di eliminazione del documento
        /// </summary>
        /// <param name="isUtenteAmministratore"></param>
        /// <param name="login"></param>
        /// <param name="codiceDitta"></param>
        /// <param name="nomeCategoria"></param>
        /// <param name="idCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <param name="codLottoAssociato"></param>
        /// <param name="errore"></param>
        public static bool EseguiCancellazioneDocumento(bool isUtenteAmministratore, string login, string codiceDitta, string nomeCategoria, int idCategoria, int idDocumento, int codLottoAssociato, out string errore)
        {
            // Nothing touches the database until ExecuteTransaction. Each step only adds a command
            // to the collection, so an early return leaves every table as it was.
            errore = string.Empty;
            bool res = true;
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            try
            {
                /// elimino i fascicoli associati
                SqlCommand cmdFascicoliAssociati = new SqlCommand(" DELETE "+
                                                                  " FROM    [Fascicoli_Corpo] "+
                                                                  " WHERE   [CodProspettiva] ="+ idCategoria +" AND "+
                                                                  " [ChiaveProspettiva] = "+ idDocumento +" AND "+
                                                                  " [CodiceDitta] = @codiceDitta");
                // A null ditta is sent as an empty string, so the comparison matches no row
                // instead of passing a null parameter.
                cmdFascicoliAssociati.Parameters.AddWithValue("@codiceDitta", codiceDitta ?? string.Empty);
                coll.AddCommand(cmdFascicoliAssociati);

                /// eliminio le ultime associazioni multifile
                SqlCommand cmdMultifileAssociati = new SqlCommand(" DELETE "+
                                                                  " FROM   [MultiFile_Associazione] "+
                                                                  " WHERE  [CodiceCategoria] = "+ idCategoria +" AND "+
                                                                  " [CodCampoCategoria] = "+ idDocumento +" AND "+
                                                                  " [CodiceDittaCategoria] = @codiceDitta");
                cmdMultifileAssociati.Parameters.AddWithValue("@codiceDitta", codiceDitta ?? string.Empty);
                coll.AddCommand(cmdMultifileAssociati);

                /// se il documento è associato ad un lotto devo eliminare i legami con quest'ultimo
                SqlCommand cmdDelDocInLotto = new SqlCommand();
                // Only a positive lotto code triggers the lotto unlinking. TogliRecordDaLotto
                // supplies the command and sets errore; if it returns false, the whole deletion is
                // abandoned with that message and nothing is executed.
                if (codLottoAssociato > 0)
                {
                    if (!QueryCustom.TogliRecordDaLotto(idCategoria, idDocumento, codLottoAssociato, isUtenteAmministratore, login, codiceDitta, out cmdDelDocInLotto, out errore))
                    {
                        return false;
                    }
                    coll.AddCommand(cmdDelDocInLotto);
                }

                //elimina il possibile record se è un documento appena inserito di BUS_SalvataggioDoc
                SqlCommand cmdBusSalvataggioDoc = new SqlCommand(" DELETE " +
                                                                " FROM    [BUS_SalvataggioDoc] " +
                                                                " WHERE   [CodiceCategoria] = "+ idCategoria + " AND " +
                                                                " [ChiaveRecordCategoria] = " + idDocumento + " ");

                coll.AddCommand(cmdBusSalvataggioDoc);

                // If the deleted document is the latest revision, this marks as latest the
                // highest-numbered other revision sharing its Padre Revisione. For example, with
                // revisions 1, 2 and 3 under parent 50, deleting 3 sets 2 to 'S'. If the document
                // is not the latest, the inner select is empty and no row changes. This must run
                // before cmdDelDoc, because the subquery reads the row being deleted.
                SqlCommand cmdRestoreRevision = new SqlCommand(" update  ["+ "P_" + nomeCategoria + "] "+
                                                                " Set [Ultima Revisione]='S' "+
                                                                " where  "+
                                                                " [CodiceDitta]=@codiceDitta AND "+
                                                                " [IdCampo] in "+
                                                                "(  Select top (1)  "+
                                                                " [IdCampo] "+
                                                                " from    ["+ "P_" + nomeCategoria + "] "+
                                                                " where   "+
                                                                " [Padre Revisione] in "+
                                                                " ( Select  "+
                                                                " [Padre Revisione]  "+
                                                                " from    ["+ "P_" + nomeCategoria + "] "+
                                                                " where   "+
                                                                " [IdCampo]="+idDocumento+" AND "+
                                                                " [CodiceDitta]=@codiceDitta AND "+
                                                                " [Ultima Revisione]='S' "+
                                                                " ) AND "+
                                                                " [Ultima Revisione]<>'S'  AND "+
                                                                " [CodiceDitta]=@codiceDitta   "+
                                                                " order by [Numero Revisione] desc) ");
                cmdRestoreRevision.Parameters.AddWithValue("@codiceDitta", codiceDitta ?? string.Empty);
                coll.AddCommand(cmdRestoreRevision);

                //eliminazione definitiva del documento
                SqlCommand cmdDelDoc = new SqlCommand(" DELETE " +
                                                      " FROM    [" + "P_" + nomeCategoria + "] " +
                                                      " WHERE   [IdCampo]=" + idDocumento+" AND " +
                                                      " CodiceDitta = @codiceDitta");
                cmdDelDoc.Parameters.AddWithValue("@codiceDitta", codiceDitta ?? string.Empty);

                // The document row is deleted last, after the linked fascicoli, multifile links,
                // lotto link and pending save record have been queued.
                coll.AddCommand(cmdDelDoc);

                // All queued commands run in the collection's order inside one transaction.
                TnetSql.ExecuteTransaction(coll);
            }
            catch (Exception ex)
            {
                // Any exception, including one from the transaction, gives false with its message
                // in errore.
                res = false;
                errore = ex.Message;
            }

            return res;
        }

        /// <summary>
        /// Funzione che restituisce il nome della categoria tramite il codice
        /// </summary>
        /// <param name="codiceCategoria"></param>
        /// <returns></returns>
        public static string TrovaNomeCategoria(int codiceCategoria)
        {
            // Returns the category's Descrizione, which is also the table-name suffix. An empty
            // string stands for both "no such category" and "lookup threw", and callers test for
            // "" to stop.
            try
            {
                TestataProspettiva tpEl = TestataProspettiva.GetByPk(codiceCategoria);

                return tpEl != null ? tpEl.Descrizione : string.Empty;
            }
            catch
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Funzione che resituisce il booleano se una categoria
        /// </summary>
        /// <param name="codiceCategoria"></param>
        /// <returns></returns>
        public static bool bcategoriaCategoriaCriptata(int codiceCategoria)
        {
            // True only when DocumentiCriptati is exactly "S" (case-sensitive). A missing category
            // or a lookup error gives false.
            try
            {
                TestataProspettiva tpEl = TestataProspettiva.GetByPk(codiceCategoria);

                return tpEl != null ? tpEl.DocumentiCriptati == "S" : false;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Loads every row of the category whose Documento Criptato is 'S' (when bCriptati) or 'N'.
        /// Rows holding NULL or any other value appear in neither set.
        /// </summary>
        public static bool getByCripto(bool bCriptati, int codiceCategoria, ref DataTable dtElencoRecord, ref string error)
        {
            try
            {
                TestataProspettiva tp = TestataProspettiva.GetByPk(codiceCategoria);

                if (tp == null)
                {
                    // A missing category overwrites error with the catalog description and leaves
                    // dtElencoRecord as the caller passed it.
                    error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreNonGestito0XXX_TPNull) + Environment.NewLine;

                    return false;
                }

                string sql = "SELECT *  " +
                             "  FROM [" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "]";

                if (bCriptati)
                {
                    sql += " where[Documento Criptato] = 'S'";
                }
                else
                {
                    sql += " where[Documento Criptato] = 'N'";
                }
                // Returns true even when the table has no rows. An empty set is a valid result
                // here.
                dtElencoRecord = TnetSql.ExecuteReader(sql);
                return true;
            }
            catch (Exception ex)
            {
                // On an exception, error is replaced by the full exception text and the table
                // reference is set to null.
                error = ex.ToString();
                dtElencoRecord = null;
                return false;
            }
        }

        /// <summary>
        /// Updates the file path and the encryption flag of one document in one ditta at once, so
        /// the stored path and the flag stay in step.
        /// </summary>
        public static bool SetFileCriptatoDecriptato(bool bCripta, string codDitta, int codiceCategoria, int iddocumento, string pathfile, ref string error)
        {
            try
            {
                TestataProspettiva tp = TestataProspettiva.GetByPk(codiceCategoria);

                if (tp == null)
                {
                    error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroreNonGestito0XXX_TPNull) + Environment.NewLine;

                    return false;
                }

                string sql = " update [" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "] " +
                          " set[PathFile] =@pathFile      ,";

                if (bCripta)
                {
                    sql += "   [Documento Criptato] = 'S' ";
                }
                else
                {
                    sql += "   [Documento Criptato] = 'N' ";
                }

                sql += " WHERE  IdCampo =" + iddocumento + " and CodiceDitta=@codDitta";

                SqlCommand cmd = new SqlCommand(sql);
                // A null path is stored as an empty string.
                cmd.Parameters.AddWithValue("@pathFile", pathfile ?? string.Empty);
                cmd.Parameters.AddWithValue("@codDitta", codDitta ?? string.Empty);

                // Returns true once the statement runs, whether or not a row matched the id and
                // ditta, since the affected count is not checked.
                TnetSql.ExecuteNonQuery(cmd);
                return true;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
                return false;
            }
        }

        public static List<int> GetListaIdDoc(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri)
        {
            // Adds an empty ordering and goes on down the overload chain, which then adds " AND "
            // and finally true for the revision flag.
            return GetListaIdDoc(bVisibile, login, codDitta, idCategoria, lstFiltri, string.Empty);
        }

        public static List<int> GetListaIdDoc(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string campiOrdinamento)
        {
            // Defaults the filter combination to " AND ".
            return GetListaIdDoc(bVisibile, login, codDitta, idCategoria, lstFiltri, campiOrdinamento, " AND ");
        }

        /// <summary>
        /// Funzione di ricerca con relativa restituzione di un int associato al campo ricerca
        /// </summary>
        /// <param name="idCategoria"></param>
        /// <param name="lstFiltri"></param>
        /// <param name="TipoFiltroAndOR"></param>
        /// <param name="bVisibile"></param>
        /// <param name="login"></param>
        /// <returns></returns>
        public static int GetValoriCount(int idCategoria, List<ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, bool bVisibile, string login) 
        {
            #region SELECT
            // Returns -1 for an unknown category. Otherwise the count is zero or more, since an
            // aggregate always yields one row. There is no catch, so SQL errors reach the caller.
            string strRes = string.Empty;
            
            /// query di selezione
            string sql = "SELECT isnull(Count(IdCampo),0) "; 

            TestataProspettiva tp = TestataProspettiva.GetByPk(idCategoria);
            if (tp == null)
            {
                return -1;
            }
            string join = "  FROM [" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "]";

            string filtri = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                // The visibility clause is later linked with AND whenever this text is non-empty,
                // so the code relies on it carrying its own WHERE.
                filtri = CostruisciFiltri(lstFiltri, TipoFiltroAndOR, false);
            }
	        #endregion

            /// concateniamo la stringa completa
            strRes = sql + join+ filtri;

            /// aggiungiamo al filtro il controllo di visibilità multifile
            string where = "";
            // With bVisibile true, no visibility restriction is added. With false, the login's
            // group and user rules apply; if they produce no clause, the query stays unrestricted.
            if (!bVisibile)
            {
                where = EstraiWhereVisibilitaEstesa(login, idCategoria, false, ClsStrutture.enumPermessi.Nessuno);
            }
            if (!string.IsNullOrEmpty(where))
            {
                if (!string.IsNullOrEmpty(filtri))
                {
                    strRes += " AND ";
                }
                else
                {
                    strRes += " WHERE ";
                }
                strRes += "(" + where + ")";
            }
            // The single count cell is read as text and converted to int.
            return Convert.ToInt32(TnetSql.ExecuteReader(strRes).Rows[0][0].ToString());
        }

        /// <summary>
        /// Funzione di ricerca con relativa restituzione del datatable selettivo
        /// </summary>
        /// <param name="idCategoria"></param>
        /// <param name="lstFiltri"></param>
        /// <param name="TipoFiltroAndOR"></param>
        /// <param name="top"></param>
        /// <param name="bVisibile"></param>
        /// <param name="login"></param>
        /// <returns></returns>
        public static DataTable GetValoriSelect(int idCategoria, List<ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, int top, bool bVisibile, string login)
        {
            #region SELECT
            /// query di selezione
            string sql = "";
            
            // An unknown category gives an empty DataTable, not null.
            TestataProspettiva tp = TestataProspettiva.GetByPk(idCategoria);
            if (tp == null)
            {
                return new DataTable();
            }

            /// aggiungiamo la selezione del top
            sql = "SELECT ";
            // A top of zero or less means no TOP clause, so all matching rows come back.
            if (top > 0)
            {
                sql += " TOP " + top.ToString() + " ";
            }

            /// costruiamo la select delle colonne solo per quelle visibili
            var lstStruttura =  StrutturaProspettive.GetByCodice(idCategoria).FindAll(x => x.Visibile == "S"
                                                                                     && x.NascondiAdUtente != "S");

            // Each column is aliased by its description; for example Nome "C1" with Descrizione
            // "Cliente" becomes "[C1] as [Cliente]".
            string colonne = string.Join(" , ", lstStruttura.Select(x => "["+ x.Nome+ "]"+ " as ["+x.Descrizione+"]").ToArray());

            if (colonne != string.Empty)
            {
                // At this point the text is only "SELECT " plus an optional TOP, so IdCampo is
                // always placed first whenever there are visible columns.
                if (!sql.Contains("IdCampo"))
                {
                    sql += "IdCampo , ";
                }
                sql += "  " + colonne + " ";
            }else
            {
                // With no visible columns the query falls back to every column, under the physical
                // names.
                sql += " * ";
            }

            string join = "  FROM [" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "]";

            string filtri = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                filtri = CostruisciFiltri(lstFiltri, TipoFiltroAndOR, false);
            }

	        #endregion
            /// concateniamo la stringa completa
            string strRes = sql + join+ filtri;

            /// aggiungiamo al filtro il controllo di visibilità multifile
            string where = "";
            // Same visibility handling as the count query: the clause is linked with AND after
            // built filters, or it opens the WHERE.
            if (!bVisibile)
            {
                where = EstraiWhereVisibilitaEstesa(login, idCategoria, false, ClsStrutture.enumPermessi.Nessuno);
            }
            if (!string.IsNullOrEmpty(where))
            {
                if (!string.IsNullOrEmpty(filtri))
                {
                    strRes += " AND ";
                }
                else
                {
                    strRes += " WHERE ";
                }
                strRes += "(" + where + ")";
            }
            // There is no catch, so SQL errors propagate to the caller.
            return TnetSql.ExecuteReader(strRes);
        }

        /// <summary>
        /// Funzione di ricerca con relativa restituzione del datatable selettivo per ricerca estesa
        /// </summary>
        /// <param name="idCategoria"></param>
        /// <param name="lstFiltri"></param>
        /// <param name="TipoFiltroAndOR"></param>
        /// <param name="top"></param>
        /// <param name="bVisibile"></param>
        /// <param name="login"></param>
        /// <returns></returns>
        public static DataTable GetRecordRicercaEstesa(int idCategoria, List<ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, int top, bool bVisibile, string login)
        {
            #region SELECT
            /// query di selezione
            string sql = "";

            // Same flow as GetValoriSelect, except that the PathFile column is always selected
            // even when it is hidden or not visible.
            TestataProspettiva tp = TestataProspettiva.GetByPk(idCategoria);
            if (tp == null)
            {
                return new DataTable();
            }

            /// aggiungiamo la selezione del top
            sql = "SELECT ";
            if (top > 0)
            {
                sql += " TOP " + top.ToString() + " ";
            }

            /// costruiamo la select delle colonne solo per quelle visibili
            var lstStruttura = StrutturaProspettive.GetByCodice(idCategoria).FindAll(x => (x.Visibile == "S"
                                                                                     && x.NascondiAdUtente != "S") 
                                                                                     || x.Nome == "PathFile");

            string colonne = string.Join(" , ", lstStruttura.Select(x => "[" + x.Nome + "]" + " as [" + x.Descrizione + "]").ToArray());

            if (colonne != string.Empty)
            {
                if (!sql.Contains("IdCampo"))
                {
                    sql += "IdCampo , ";
                }
                sql += "  " + colonne + " ";
            }
            else
            {
                sql += " * ";
            }

            string join = "  FROM [" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "]";

            string filtri = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                filtri = CostruisciFiltri(lstFiltri, TipoFiltroAndOR, false);
            }

            #endregion
            /// concateniamo la stringa completa
            string strRes = sql + join + filtri;

            /// aggiungiamo al filtro il controllo di visibilità multifile
            string where = "";
            if (!bVisibile)
            {
                where = EstraiWhereVisibilitaEstesa(login, idCategoria, false, ClsStrutture.enumPermessi.Nessuno);
            }
            if (!string.IsNullOrEmpty(where))
            {
                if (!string.IsNullOrEmpty(filtri))
                {
                    strRes += " AND ";
                }
                else
                {
                    strRes += " WHERE ";
                }
                strRes += "(" + where + ")";
            }
            return TnetSql.ExecuteReader(strRes);
        }

        /// <summary>
        /// Funzione di ricerca con relativa restituizoen di una lista di Int associata al campo di Ricerca
        /// </summary>
        /// <param name="bVisibile"></param>
        /// <param name="login"></param>
        /// <param name="idCategoria"></param>
        /// <param name="lstFiltri"></param>
        /// <param name="campiOrdinamento"></param>
        /// <returns></returns>
        public static List<int> GetListaIdDoc(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string campiOrdinamento,
                                              string TipoFiltroAndOR)
        {
            // Forwards with the revision flag set to true.
            return GetListaIdDoc(bVisibile, login, codDitta, idCategoria, lstFiltri, campiOrdinamento, TipoFiltroAndOR, true);
        }

        /// <summary>
        /// Funzione che controlla il permesso rispondendo per tipo
        /// </summary>
        /// <param name="login"></param>
        /// <param name="idCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <returns></returns>
        public static ClsStrutture.enumPermessi GetPermessoEsteso(string login, int idCategoria, int idDocumento)
        {
            // Tests permission levels from highest to lowest and returns the first level whose
            // visibility clause matches the document. This can cost up to three queries. An
            // unknown category makes tp null, and the exception that follows reaches the caller.
            TestataProspettiva tp = TestataProspettiva.GetByPk(idCategoria);
            var lstStrutt = StrutturaProspettive.GetByCodice(idCategoria);

            ClsStrutture.enumPermessi permesso = ClsStrutture.enumPermessi.Nessuno;
            string sql = string.Empty;

            sql = "SELECT IdCampo " +
                  "  FROM [" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "] WHERE idCampo=" + idDocumento;
            // The clause is requested with bFiltraPermessi true and a specific level, so only
            // rules for that level are included.
            string join = EstraiWhereVisibilitaEstesa(login, idCategoria, true, ClsStrutture.enumPermessi.FullControl);

            // An empty clause for a level skips that level instead of granting it.
            if (!string.IsNullOrEmpty(join))
            {
                DataTable dtrecord = TnetSql.ExecuteReader(sql + "  AND  " + join );

                if(dtrecord!= null && dtrecord.Rows.Count >0)
                {
                    return ClsStrutture.enumPermessi.FullControl;
                }
            }

            join = EstraiWhereVisibilitaEstesa(login, idCategoria, true, ClsStrutture.enumPermessi.Scrittura);

            if (!string.IsNullOrEmpty(join))
            {
                DataTable dtrecord = TnetSql.ExecuteReader(sql + "  AND  " + join);

                if (dtrecord != null && dtrecord.Rows.Count > 0)
                {
                    return ClsStrutture.enumPermessi.Scrittura;
                }
            }

            join = EstraiWhereVisibilitaEstesa(login, idCategoria, true, ClsStrutture.enumPermessi.Lettura);

            if (!string.IsNullOrEmpty(join))
            {
                DataTable dtrecord = TnetSql.ExecuteReader(sql + "  AND  " + join);

                if (dtrecord != null && dtrecord.Rows.Count > 0)
                {
                    return ClsStrutture.enumPermessi.Lettura;
                }
            }
            // If no level matches, the result is Nessuno.
            return permesso;
        }

        /// <summary>
        /// Works in two steps: GetListaIdDoc collects the ids allowed by the filters, the ditta and
        /// visibility, then the full rows are fetched with an IN list. No ids, or a null list from
        /// a failed search, leaves an empty DataTable and still returns true.
        /// </summary>
        public static bool GetDataTableDocumenti(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri, ref DataTable dtdocumenti, ref string strErrore)
        { 
            try
            {

                dtdocumenti = new DataTable();

                // Forwards the revision flag as true, matching the default overload.
                List<int> lstIddocumenti = GetListaIdDoc(bVisibile, login, codDitta, idCategoria, lstFiltri, string.Empty, " AND ", true);

                if (lstIddocumenti != null && lstIddocumenti.Count > 0)
                {

                    TestataProspettiva tp = TestataProspettiva.GetByPk(idCategoria);
                    var lstStrutt = StrutturaProspettive.GetByCodice(idCategoria);

                    string iddoc = string.Join(",", lstIddocumenti.Select(i => i.ToString()).ToArray());

                    //select per il datatable
                    string sqlcompleto = "SELECT *  " +
                         "  FROM [" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "] WHERE idcampo IN (" + iddoc + ")";


                    dtdocumenti = TnetSql.ExecuteReader(sqlcompleto);
                }

                return true;
            }
            catch (Exception ex)
            {
                // The exception text is appended to any message already in strErrore rather than
                // replacing it.
                strErrore = strErrore + ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Aggiornamento  per ricerca documenti per TIPOLOGIA CATEGORIA 1
        /// </summary>
        /// <param name="bVisibile"></param>
        /// <param name="login"></param>
        /// <param name="idCategoria"></param>
        /// <param name="lstFiltri"></param>
        /// <param name="campiOrdinamento"></param>
        /// <param name="TipoFiltroAndOR"></param>
        /// <returns></returns>
        public static List<int> GetListaIdDoc(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string campiOrdinamento,
                                              string TipoFiltroAndOR, bool bAggFiltroRevisione)
        {
            // The category lookup runs before the try, so an unknown category throws to the
            // caller. Failures inside the try return null instead.
            List<int> lstIddocumenti = new List<int>();

            TestataProspettiva tp = TestataProspettiva.GetByPk(idCategoria);
            var lstStrutt = StrutturaProspettive.GetByCodice(idCategoria);

            string sql = string.Empty;
            // The id is qualified with the table name because joined multifile tables can have
            // their own IdCampo. DISTINCT removes the repeats a join can create.
            string select = "SELECT distinct[" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "].IdCampo";
            string from = "  FROM [" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "]";
            string filtri = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                // Uses the two-argument overload here, while the count and select methods pass
                // false as a third argument.
                filtri = CostruisciFiltri(lstFiltri, TipoFiltroAndOR);
            }
            try
            {
                string filtroSalvaguardiaFiltroMultiplo = "";

                string where = string.Empty;
                //filtro generico visibilita multifile
                List<ClsFiltroGenerico> lstFiltroGenerico = new List<ClsFiltroGenerico>();
                // The structure must contain a CodiceDitta entry. Without one, sp is null, the
                // next line throws, and the method returns null.
                StrutturaProspettive sp = lstStrutt.Find(c => c.Nome.Equals("CodiceDitta"));
                ClsFiltroGenerico fg = new ClsFiltroGenerico();
                fg.NomeFiltro = sp.Nome;
                fg.Tipo = Tipo.GetTipoGenericByLettera("A");
                fg.Operatore = "=";
                // The ditta filter is added on every call, so results never cross dittas whatever
                // the user filters are.
                fg.Valore = codDitta;

                lstFiltroGenerico.Add(fg);

                if (!bVisibile)
                {
                    where = EstraiWhereVisibilitaEstesa(login, idCategoria, false, ClsStrutture.enumPermessi.Nessuno);
                }

                if (filtri != string.Empty)
                {
                    // User filters are wrapped in parentheses and the ditta filter is appended
                    // with AND, so OR-combined user filters cannot widen past the ditta. For
                    // example "WHERE a=1 OR b=2" becomes "WHERE ( a=1 OR b=2) AND <ditta filter>".
                    filtroSalvaguardiaFiltroMultiplo = CostruisciFiltri(lstFiltroGenerico, " AND ", true, "[" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "]").Replace("WHERE", "AND");
                    // A filter text that is only "WHERE" gets "1=1", so the wrapping does not
                    // produce empty parentheses.
                    if (filtri.Trim().ToLower() == "WHERE".ToLower())
                    {
                        filtri += " 1=1 ";
                    }
                    filtri = filtri.Replace("WHERE", "WHERE (") + ")";
                    filtri += " " + filtroSalvaguardiaFiltroMultiplo;
                }
                else
                {
                    // Without user filters, the ditta filter alone supplies the WHERE.
                    filtri = CostruisciFiltri(lstFiltroGenerico, " AND ", true, "[" + ClsStrutture.Prefisso.Categoria + tp.Descrizione + "]");
                }

                /// aggiungo i campi di multifile
                string campoMulti = string.Empty;
                string colMulti = string.Empty;
                string whereRevision = string.Empty;

                // Returns join text for the multifile tables named in the filters, plus a revision
                // condition in whereRevision.
                string sqlInner = GetsqlInnerTabMultifile(ClsStrutture.Prefisso.Categoria.ToString(), tp.Descrizione, lstFiltri, idCategoria, out campoMulti, out colMulti, out whereRevision);
                sql = select + from + sqlInner + filtri;
                // Holds the same query without the multifile joins, for the union below.
                string sqlWNOinner = select + from + filtri;

                /// caso 1 ho delle multifile nel filtro di ricerca
                //devo applicare solo il filtro inner sulle multifile dove presenti
                if (!string.IsNullOrEmpty(whereRevision))
                {
                    if (!string.IsNullOrEmpty(filtri))
                    {
                        sqlWNOinner += " AND ";
                    }
                    else
                    {
                        sqlWNOinner += " WHERE ";
                    }
                    sqlWNOinner += whereRevision;
                }

                /// caso 2 ho un filtro di visibilità multifile
                /// devo applicare un filtro and
                if (!string.IsNullOrEmpty(where))
                {
                    if (!string.IsNullOrEmpty(filtri))
                    {
                        sql += " AND ";
                        sqlWNOinner += " AND ";
                    }
                    else
                    {
                        sql += " WHERE ";
                        sqlWNOinner += " WHERE ";
                    }
                    sql += "(" + where + ")";
                    sqlWNOinner += "(" + where + ")";
                }

                /// caso 3 devo fare un uniona
                if (!string.IsNullOrEmpty(sqlInner))
                {
                    // With joins present, the result merges documents found through the multifile
                    // joins with those found without them. UNION also drops duplicate ids. In this
                    // case campiOrdinamento is not applied.
                    sql = sql + " union " +
                                sqlWNOinner;
                }
                else if (campiOrdinamento != string.Empty)
                {
                    // Ordering is applied only when there is no multifile join.
                    sql = sql + " Order by  " + campiOrdinamento;
                }


                // The first column of each row is converted to int.
                lstIddocumenti = TnetSql.ExecuteReader(sql).AsEnumerable().Select(x => Convert.ToInt32(x[0])).ToList();
            }
            catch
            {
                // Null, not an empty list, marks a failure, so callers must check for null.
                lstIddocumenti = null;
            }

            return lstIddocumenti;
        }

        /// <summary>
        /// Combines the group and user visibility clauses with OR, each in parentheses. For
        /// example, group "X" and user "Y" give " ( ( X ) OR (Y )) ". With only one, it is wrapped
        /// alone; with neither, the result is "", which callers treat as no restriction.
        /// </summary>
        public static string EstraiWhereVisibilitaEstesa(string login, int idCategoria, bool bFiltraPermessi, ClsStrutture.enumPermessi sPermesso = ClsStrutture.enumPermessi.Nessuno)
        {
            string whereMultiFileGruppo = EstraiWhereVisibilitaUtenteByGruppo(login, idCategoria, bFiltraPermessi, sPermesso);
            string whereMultiFileUtente = EstraiWhereVisibilitaUtenteByUtente(login, idCategoria, bFiltraPermessi, sPermesso);

            if (!string.IsNullOrEmpty(whereMultiFileGruppo) && !string.IsNullOrEmpty(whereMultiFileUtente))
            {
                return " ( ( " + whereMultiFileGruppo + " ) OR (" + whereMultiFileUtente + " )) ";
            }
            else if (!string.IsNullOrEmpty(whereMultiFileGruppo))
            {
                return " ( " + whereMultiFileGruppo + " ) ";
            }
            else if (!string.IsNullOrEmpty(whereMultiFileUtente))
            {
                return " ( " + whereMultiFileUtente + " ) ";
            }
            return "";
        }
    }
}
