/*
 * Serves search-index data for documents stored in category ("prospettiva") tables.
 * GetXmlIndiciRicera finds the category, reads which category fields map to which XML tags for a
 * document type, and groups fields that share a tag into one concatenated expression. It then runs
 * a FOR XML PATH query that returns the whole index as one XML string. When no mapping exists, the
 * input is treated as a notification: the parent record is resolved through FE_Consolle tables,
 * and notification columns are added to the XML. RicercaEstesaWcf assembles a SELECT over a
 * category table with optional filter and visibility clauses and returns the resulting DataTable.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using System.Data;
using Utility;

namespace DB
{
    public static partial class EntityDinamica
    {
        
        /// <summary>
        /// Returns false and appends a message to Errore in three cases: the category is missing,
        /// no field mapping is found, or the final query returns no rows. Because Errore is
        /// appended to, earlier text is kept. strXml is assigned only on success.
        /// </summary>
        public static bool GetXmlIndiciRicera(string CodTipoDocumento, string codDitta, string CodCategoriaDoc, string idDoc, ref String strXml, ref String Errore)
        {
            
            bool bFatturaPa = false;

            String CodCategoria = CodCategoriaDoc;
            String idDocumento = idDoc;
            
            // The prefix is the enum member's name, prepended to the category's Descrizione to
            // form the table name.
            String Prefisso = ClsStrutture.Prefisso.PRO_.ToString();

            //query per estrarre gli attributi
            String queryAttributi =" SELECT StrutturaProspettive.posizione ,StrutturaProspettive.Tipo, AttributoConservazione as TagXml, StrutturaProspettive.Nome AS NomeCampo   FROM     AS_TipiDocumento_Corpo INNER JOIN  AS_CampiCategorie         ON AS_TipiDocumento_Corpo.CodCampo = AS_CampiCategorie.CodCampoTipoDocumento  INNER JOIN  StrutturaProspettive        ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda AND AS_CampiCategorie.CodCampoCategoria = StrutturaProspettive.NumCampo INNER JOIN   AS_Categorie        ON AS_CampiCategorie.CodCategoria = AS_Categorie.CodCategoria AND AS_TipiDocumento_Corpo.CodTipoDocumento = AS_Categorie.CodTipoDocumento  WHERE        (AS_CampiCategorie.CodCategoria = @CodCategoria) AND (AS_TipiDocumento_Corpo.CodTipoDocumento = @CodTipoDocumento) order by StrutturaProspettive.posizione ";
                        
            TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(CodCategoria);
            if (testataProspettiva == null)
            {
                Errore += "Categoria non trovata. Codice categoria: '" + CodCategoria + "'";
                return false;
            }

            // The bracketed table name, with leading spaces, is reused in FROM, in the JOIN
            // conditions and in WHERE.
            String tabellaProspettive = "   [" + Prefisso + testataProspettiva.Descrizione + "]";

            SqlCommand cmdGetAttributi = new SqlCommand();
            cmdGetAttributi.CommandText = queryAttributi;

            SqlParameter par1 = new SqlParameter("@CodCategoria", CodCategoria);
            par1.SqlDbType = System.Data.SqlDbType.Int;
            cmdGetAttributi.Parameters.Add(par1);
            SqlParameter par2 = new SqlParameter("@CodTipoDocumento", CodTipoDocumento);
            par2.SqlDbType = System.Data.SqlDbType.Int;
            cmdGetAttributi.Parameters.Add(par2);


            System.Data.DataTable dtAttributi = TnetSql.ExecuteReader(cmdGetAttributi);
            // With no mapping for this category, the category and id are looked up as a
            // notification. If a row is found, CodCategoria and idDocumento switch to the parent
            // record's values and bFatturaPa is set. The attribute query is then re-run with the
            // possibly changed category, keeping the same CodTipoDocumento.
            if (dtAttributi == null || dtAttributi.Rows.Count == 0)
            {

                //allora deve essere un fatturaPa che ha come parametro l id notifica.....

                string queryCategoria = " SELECT FE_Consolle.CodiceCategoria as CodiceCategoria, FE_Consolle.ChiaveRecordCategoria as ChiaveRecordCategoria  FROM            FE_Consolle_Notifiche INNER JOIN                         FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record WHERE        (FE_Consolle_Notifiche.CodiceCategoria = @CodiceCategoria) AND (FE_Consolle_Notifiche.ChiaveRecordCategoria = @ChiaveRecordCategoria)";

               SqlCommand cmdGetInfoFatturaPA = new SqlCommand();
                cmdGetInfoFatturaPA.CommandText = queryCategoria;

                SqlParameter par1a = new SqlParameter("@CodiceCategoria", CodCategoriaDoc);
                par1a.SqlDbType = System.Data.SqlDbType.Int;
                cmdGetInfoFatturaPA.Parameters.Add(par1a);
                SqlParameter par2a = new SqlParameter("@ChiaveRecordCategoria", idDoc);
                par2a.SqlDbType = System.Data.SqlDbType.Int;
                cmdGetInfoFatturaPA.Parameters.Add(par2a);
                
                System.Data.DataTable dtFatturaPA = TnetSql.ExecuteReader(cmdGetInfoFatturaPA);


                if (dtFatturaPA != null && dtFatturaPA.Rows.Count > 0)
                {
                    //allora è una fatturaPA
                    CodCategoria = dtFatturaPA.Rows[0]["CodiceCategoria"].ToString();
                    idDocumento = dtFatturaPA.Rows[0]["ChiaveRecordCategoria"].ToString();
                    testataProspettiva = TestataProspettiva.GetByPk(CodCategoria);
                    if (testataProspettiva == null)
                    {
                        Errore += "Categoria non trovata. Codice categoria: '" + CodCategoria + "'";
                        return false;
                    }
                     tabellaProspettive = "   [" + Prefisso + testataProspettiva.Descrizione + "]";
                    bFatturaPa = true;
                   
                }

                cmdGetAttributi.Parameters["@CodCategoria"].Value = CodCategoria;
                
                dtAttributi = TnetSql.ExecuteReader(cmdGetAttributi);
               
                if (dtAttributi == null || dtAttributi.Rows.Count == 0)
                {
                    Errore += "Nessuna associazione categoria tipo documento trovata. Categoria: '" + testataProspettiva.Descrizione + "' codice tipo documento: '" + CodTipoDocumento + "'";
                    return false;
                }
            }

            // The final query has the form: select u.concat from (select <expr> as <tag>, ... FOR
            // XML PATH(''), TYPE) AS u(concat). The inner query yields a single XML value in which
            // each alias becomes an element. The caller reads it from the first cell.
            String queryStrXml = "select u.concat from (select ";
            
            bool bFirst = true;

            // This table holds one row per distinct TagXml, pairing the tag with the SQL
            // expression that produces its value.
            System.Data.DataTable dtAttributiSel = new System.Data.DataTable();
            System.Data.DataColumn dc = new System.Data.DataColumn();
            dc.DataType = System.Type.GetType("System.String");
            dc.ColumnName = "TagXml";
            dtAttributiSel.Columns.Add(dc);
            System.Data.DataColumn dc1 = new System.Data.DataColumn();
            dc1.DataType = System.Type.GetType("System.String");
            dc1.ColumnName = "NomeCampo";
            dtAttributiSel.Columns.Add(dc1);

            
            //faccio un giro e tolgo gli attributi con spp
            foreach (DataRow dr in dtAttributi.Rows)
            {

                // Only the first row carrying a given tag builds that tag's entry; later rows with
                // the same tag are skipped here.
                if (dtAttributiSel.AsEnumerable().Where(x => x.Field<String>("TagXml") == dr["TagXml"].ToString()).ToList().Count == 0)
                {
                    //aggiungo
                    DataRow drInsert = dtAttributiSel.NewRow();
                    drInsert["TagXml"] = dr["TagXml"];
                    List<DataRow> lstRecordsAttributi = dtAttributi.AsEnumerable().Where(x => x.Field<String>("TagXml") == dr["TagXml"].ToString()).ToList();
                    //se ho un solo attributo passo quello direttamente
                    if (lstRecordsAttributi.Count == 1)
                    {
                        // A tag fed by a single field uses the bracketed column directly.
                        drInsert["NomeCampo"] = "[" + dr["NomeCampo"] + "]";
                    }
                    else
                    {
                        // Several fields on one tag are each cast to VARCHAR(8000) and
                        // concatenated in posizione order. The separator is '/' if any of them is
                        // type N or V, otherwise nothing. For example, numeric fields holding 12
                        // and 345 give "12/345".
                        List<DataRow> lstRecordsAttributiSpp = dtAttributi.AsEnumerable().Where(x => x.Field<String>("TagXml") == dr["TagXml"].ToString() && (x.Field<String>("Tipo") == "N" || x.Field<String>("Tipo") == "V")).ToList();
                        String concatIndiciRicerca = "+";
                        if (lstRecordsAttributiSpp != null && lstRecordsAttributiSpp.Count > 0)
                        {
                            concatIndiciRicerca = "+ '/' +";
                        }

                        //se ho più attributi aggreggo più attributi
                        for (int i = 0; i < lstRecordsAttributi.Count ; i++)
                        {
                            if (i != 0)
                            {
                                // The cell starts as DBNull, and the first += concatenates onto it
                                // as empty text.
                                drInsert["NomeCampo"] += concatIndiciRicerca;
                            }
                            drInsert["NomeCampo"] += " CAST( [" + lstRecordsAttributi[i]["NomeCampo"] + "] AS VARCHAR(8000)) ";

                        }


                    }




                    dtAttributiSel.Rows.Add(drInsert);
                }


            }



            foreach (DataRow dr in dtAttributiSel.Rows)
            {
                if (bFirst)
                {
                    bFirst = false;
                }
                else
                {
                    queryStrXml += ",";
                }

               

                // TagXml becomes the column alias and is inserted without brackets, so it also
                // becomes the XML element name.
                queryStrXml += dr["NomeCampo"] + " as " + dr["TagXml"];
             
            }

            if (bFatturaPa)
            {
           
                //aggiungo gli attributi per esito ricevuta
                queryStrXml += ",FE_Consolle.CodiceDitta+'_'+CONVERT(varchar(9), FE_Consolle.CodiceCategoria) +'_'+CONVERT(varchar(9), FE_Consolle.ChiaveRecordCategoria) as iddocumentopadre,  FE_Consolle_Notifiche.DataArrivoMail AS datanotifica,       CASE FE_Consolle_Notifiche.TipoSDI         WHEN 1 THEN 'scarto dello SDI'         WHEN 2 THEN 'consegnato a PA'         WHEN 3 THEN 'mancata consegna a PA'         WHEN 4 THEN 'impossibilità di recapito fattura alla PA'         WHEN 5 THEN 'accettazione della PA'         WHEN 6 THEN 'rifiuto della PA'         WHEN 7 THEN 'decorrenza termini entro il quale la PA doveva rispondere'         ELSE ''      END  as tiponotifica, \t FE_Consolle_Notifiche.Id_Notifica AS identificativonotifica\t,isnull( FE_Consolle_Notifiche.MessaggeId,'') as messaggeid  ";

            }


            queryStrXml += " from " + tabellaProspettive;

            if (bFatturaPa) //deve prendermi il metadato sul padre
            {
                // Links the category row to its FE_Consolle parent on IdCampo and company, and
                // from the parent to its notifications.
                queryStrXml += "innER JOIN  FE_Consolle ON " + tabellaProspettive + ".IdCampo = FE_Consolle.ChiaveRecordCategoria  AND " + tabellaProspettive + ".CodiceDitta = FE_Consolle.CodiceDitta innER JOIN     FE_Consolle_Notifiche ON FE_Consolle.ID_Record = FE_Consolle_Notifiche.ID_Record ";
            }

            queryStrXml += " where" + tabellaProspettive + ".CodiceDitta=@CodiceDitta and IdCampo=@IdCampo  ";


            if (bFatturaPa)
            {
                // The parent filters use the resolved category and id. The notification filters
                // use the original inputs CodCategoriaDoc and idDoc, so only the requested
                // notification is matched.
                queryStrXml += " And (FE_Consolle.CodiceCategoria = @FECodiceCategoria)   AND FE_Consolle.ChiaveRecordCategoria=@FEChiaveRecordCategoria  AND FE_Consolle_Notifiche.CodiceCategoria=@FE_NCodiceCategoria AND FE_Consolle_Notifiche.ChiaveRecordCategoria=@FE_NChiaveRecordCategoria";

            }



            queryStrXml += " FOR XML PATH('') ,TYPE) AS u(concat)";


            SqlCommand cmdGetStrXml = new SqlCommand();

            if (bFatturaPa)
            {
                SqlParameter pFeCodCat = new SqlParameter("@FECodiceCategoria", CodCategoria);
                pFeCodCat.SqlDbType = System.Data.SqlDbType.Int;
                cmdGetStrXml.Parameters.Add(pFeCodCat);
                SqlParameter pFeidDocPadre = new SqlParameter("@FEChiaveRecordCategoria", idDocumento);
                pFeidDocPadre.SqlDbType = System.Data.SqlDbType.Int;
                cmdGetStrXml.Parameters.Add(pFeidDocPadre);
                SqlParameter pFeCodCatIndice = new SqlParameter("@FE_NCodiceCategoria", CodCategoriaDoc);
                pFeCodCatIndice.SqlDbType = System.Data.SqlDbType.Int;
                cmdGetStrXml.Parameters.Add(pFeCodCatIndice);
                SqlParameter pFeidDocIndice = new SqlParameter("@FE_NChiaveRecordCategoria", idDoc);
                pFeidDocIndice.SqlDbType = System.Data.SqlDbType.Int;
                cmdGetStrXml.Parameters.Add(pFeidDocIndice);
            }

            SqlParameter pCodDit = new SqlParameter("@CodiceDitta", codDitta);
            pCodDit.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmdGetStrXml.Parameters.Add(pCodDit);
            // IdCampo takes the resolved idDocumento, which is the parent record's id for
            // notifications.
            SqlParameter pIdCampo = new SqlParameter("@IdCampo", idDocumento);
            pIdCampo.SqlDbType = System.Data.SqlDbType.Int;
            cmdGetStrXml.Parameters.Add(pIdCampo);

            cmdGetStrXml.CommandText = queryStrXml;


            System.Data.DataTable dt = TnetSql.ExecuteReader(cmdGetStrXml);
            if (dt != null && dt.Rows.Count > 0)
            {
                strXml = dt.Rows[0][0].ToString();
                return true;
            }
            else
            {
                Errore += "Non è stato possibile definire gli attributi degli indici di ricerca. Categoria: '" + CodCategoria + "' Documento: '" + idDocumento + "'";
                return false;
            }



        }
        /// <summary>
        /// Funzione per la ricerca estesa in DocsPaWcf validata MEV FEP
        /// </summary>
        public static System.Data.DataTable RicercaEstesaWcf(int idCategoria, List<ClsFiltroGenerico> lstFiltri, String TipoFiltroAndOR, bool bVisibile, String login)
        {
            // An unknown category yields an empty DataTable with no columns instead of an error.
            TestataProspettiva testataProspettive = TestataProspettiva.GetByPk(idCategoria);

            if (testataProspettive == null)
            {
                return new System.Data.DataTable();
            }

            String sqlQuery = String.Empty;

            // NomeFileOriginaleRegola is a trimmed copy of the file name, placed before all of the
            // category table's own columns.
            String strSelect = "SELECT rtrim(ltrim(T1.NomeFileOriginale)) as NomeFileOriginaleRegola ,T1.* ";

            StrutturaProspettive_Collection struttura = StrutturaProspettive.GetByCodice(idCategoria);
            //FROM 
            String strFrom = "FROM  [" + ClsStrutture.Prefisso.PRO_ + testataProspettive.Descrizione + "] T1 LEFT OUTER JOIN BUS_SalvataggioDoc T2 ON T1.IdCampo = T2.ChiaveRecordCategoria  AND T2.CodiceCategoria = " + idCategoria.ToString() + " AND T2.PRINCIPALE = 'S' ";

         
            String strWhere = String.Empty;

        
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                // When non-empty, the clause from CostruisciFiltri is treated as already
                // containing WHERE, since the visibility clause is then joined with AND.
                strWhere = CostruisciFiltri(lstFiltri, TipoFiltroAndOR, false);
            }

           

            sqlQuery = strSelect + strFrom + strWhere;

            String strAuthorization = String.Empty;

            // Passing bVisibile as true skips the visibility restriction entirely.
            if (!bVisibile)
            {
                //costruisce la clausola where per l'estrazione
                //dei soli documenti visibili   
                strAuthorization = EstraiWhereVisibilitaEstesa(login, idCategoria, false);
            }

            if (!String.IsNullOrEmpty(strAuthorization))
            {

                if (!String.IsNullOrEmpty(strWhere))
                {
                    sqlQuery += " AND ";
                }
                else
                {
                    sqlQuery += " WHERE ";
                }

                // The parentheses keep any OR inside the visibility clause from combining with the
                // filter conditions.
                sqlQuery += "(" + strAuthorization + ")";
            
            }

            // Returns the most recently modified documents first, with IdCampo breaking ties.
            sqlQuery += " ORDER BY DataUltimaModifica DESC, IdCampo DESC ";

            return  TnetSql.ExecuteReader(sqlQuery);
        }
    }
}
