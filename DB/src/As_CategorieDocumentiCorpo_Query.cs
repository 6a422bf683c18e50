/*
 * Builds a query that returns each field of a category from StrutturaProspettive, with its base
 * table, its primary-key flag and, where one is linked, the matching document-type field. Rows are
 * read into an As_CategorieDocumentiCorpo_Collection, whose Save treats a non-null Expr10 as a
 * linked field. The column type map set in the constructor is handed to the EntityQuery base
 * through ColumnCollectionSqldbtype, and criteria are added before GetCollection or
 * GetCollectionPaged runs, as GetByPk in AS_Categorie_Temp does with AddWhereUguale.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace DB
{
    /// <summary>
    /// This class is intended to make it more convenient to run queries that
    /// return results set of type <see cref="As_CategorieDocumentiCorpo"/> instances.
    /// </summary>
    public class As_CategorieDocumentiCorpo_Query : EntityQuery
    {
        public As_CategorieDocumentiCorpo_Query()
        {
            // sqlSelect and sqlSelectJoin are static fields, so they are set before this
            // constructor runs. Wrapping the join in a derived table lets conditions and ordering
            // on the outer query use the aliased names, such as Expr10 or CategoriaDescrizione,
            // instead of the qualified source columns.
            this.select = "SELECT * FROM (SELECT " + sqlSelect + "  FROM " + sqlSelectJoin + ") AS As_CategorieDocumentiCorpo";
            // Top 1 is applied inside the derived table, so the single row is chosen before any
            // condition placed on the outer query is applied.
            this.selectTop1 = "SELECT * FROM (SELECT Top 1  " + sqlSelect + "  FROM " + sqlSelectJoin + ") AS As_CategorieDocumentiCorpo";

            EntityQuery_ColumnSqlDbType ColumnSqlDbType = new EntityQuery_ColumnSqlDbType();

            // The names here follow the aliases produced by sqlSelect, not the source columns.
            // Descrizione, Tipo and Lunghezza are the document-type field's values, while their
            // Categoria-prefixed forms come from StrutturaProspettive.
            ColumnSqlDbType.Add("CategoriaDescrizione", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CategoriaTipo", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CategoriaLunghezza", System.Data.SqlDbType.SmallInt);
            ColumnSqlDbType.Add("Descrizione", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("Tipo", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("Lunghezza", System.Data.SqlDbType.SmallInt);
            ColumnSqlDbType.Add("ProgressivoNumerico", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("ProgressivoDataDa", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("ProgressivoDataA", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("Categoria", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("DescrizioneTabellaBase", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CodScheda", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("NumCampo", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("CodGruppo", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("CodCategoria", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("CodCampoCategoria", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("CodCampoTipoDocumento", System.Data.SqlDbType.Int);
            // Expr10 is CampiAssociati.CodCampo, the linked document-type field. It is null when
            // the left join finds no link for this category field.
            ColumnSqlDbType.Add("Expr10", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("CodTipoDocumento", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("CampoDiSistema", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("Visibile", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CampoRottura", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("Obbligatorio", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CampoControlloProgrLottoPrecedenti", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CodiceMetadatoSolrilin", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("DataInizioValiditaDocumenti", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("DataFineValiditaDocumenti", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CodCampo", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("Nome", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("ValDefault", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CampoAggiuntivo", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("Univoco", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CampoCategoriaObbligatorio", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("Metadato", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("NascondiAdUtente", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("CodTabella", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("Posizione", System.Data.SqlDbType.Int);
            ColumnSqlDbType.Add("ChiavePrimaria", System.Data.SqlDbType.VarChar);
            ColumnSqlDbType.Add("ammettiSpazio", System.Data.SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = ColumnSqlDbType;
        }

        /// <summary>
        /// Return the collection of <see cref="As_CategorieDocumentiCorpo"/> items that
        /// match the criteria of this query.
        /// </summary>
        /// <returns></returns>
        public As_CategorieDocumentiCorpo_Collection GetCollection()
        {

            // The command built from select and the criteria added so far is executed, and its
            // rows are read into a new collection.
            return As_CategorieDocumentiCorpo.GetByDataReader(GetSqlCommand());

        }



        /// <summary>
        /// Return the collection of <see cref="As_CategorieDocumentiCorpo"/> items that
        /// match the criteria of this query.
        /// </summary>
        /// <returns></returns>
        public As_CategorieDocumentiCorpo_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
        {
            // This works like GetCollection but uses the paged command. The page number, which may
            // be null, the page size and the grid order are passed on unchanged.
            return As_CategorieDocumentiCorpo.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #region UserCode

        /// <summary>
        /// StrutturaProspettive.Descrizione, Tipo, Lunghezza and Obbligatorio are aliased because
        /// the same names come from CampiAssociati, which carries AS_TipiDocumento_Corpo.*.
        /// ammettiSpazio is left unqualified, so only one joined source may have a column of that
        /// name, or SQL Server rejects the query as ambiguous.
        /// </summary>
        private static string sqlSelect = @" StrutturaProspettive.Descrizione AS CategoriaDescrizione,  " +
    "StrutturaProspettive.Tipo AS CategoriaTipo, " +
    "StrutturaProspettive.Lunghezza AS CategoriaLunghezza,  " +
    "CampiAssociati.Descrizione,CampiAssociati.Tipo,  " +
    @"CampiAssociati.Lunghezza, 
                         CampiAssociati.ProgressivoNumerico,  
                         CampiAssociati.ProgressivoDataDa,   
                         CampiAssociati.ProgressivoDataA,   " +
    "Tabelle.Descrizione AS DescrizioneTabellaBase, " +
    @"StrutturaProspettive.CodScheda,  
                         StrutturaProspettive.NumCampo,  
                         StrutturaProspettive.CodGruppo,   
                         CampiAssociati.CodCategoria,  
                         CampiAssociati.CodCampoCategoria,   
                         CampiAssociati.CodCampoTipoDocumento, 
                         CampiAssociati.CodCampo AS Expr10,  
                         CampiAssociati.CodTipoDocumento, 
                         StrutturaProspettive.CampoDiSistema,     
                         StrutturaProspettive.Visibile, 
                         CampiAssociati.CampoRottura,  
                         CampiAssociati.Obbligatorio,   
                         CampiAssociati.CampoControlloProgrLottoPrecedenti, 
                         CampiAssociati.CodiceMetadatoSolrilin, 
                         CampiAssociati.DataInizioValiditaDocumenti, 
                         CampiAssociati.DataFineValiditaDocumenti, 
                         StrutturaProspettive.CodCampo, 
                         StrutturaProspettive.Nome,   
                         StrutturaProspettive.ValDefault, 
                         StrutturaProspettive.CampoAggiuntivo,   
                         StrutturaProspettive.Univoco, 
                         StrutturaProspettive.Obbligatorio AS campoCategoriaObbligatorio,  
                         StrutturaProspettive.Metadato, 
                         StrutturaProspettive.NascondiAdUtente, 
                         CampiTabella.ChiavePrimaria , StrutturaProspettive.CodTabella, 
                         StrutturaProspettive.Posizione ,ammettiSpazio";

        /// <summary>
        /// Every StrutturaProspettive row is kept, because every join is a left outer join.
        /// CampiAssociati matches a category field only when four things line up: a document-type
        /// header, its body field, a category of that document type, and an AS_CampiCategorie link
        /// to that body field. It joins on CodCategoria = CodScheda and CodCampoCategoria =
        /// NumCampo. For example, if field 3 of category 7 is linked to document-type field 12,
        /// that row gets Expr10 = 12. An unlinked field 4 gets null in every CampiAssociati column.
        /// </summary>
        private static string sqlSelectJoin = @" StrutturaProspettive LEFT OUTER JOIN Tabelle 
                                           ON StrutturaProspettive.CodTabella = Tabelle.Codice 
                                           LEFT OUTER JOIN CampiTabella 
                                           ON CampiTabella.CodTabella = Tabelle.Codice 
                                           and CampiTabella.CodCampo=StrutturaProspettive.CodCampo 
Left outer join(
	select AS_Categorie.CodCategoria, CodCampoCategoria, CodCampoTipoDocumento, CodClasseRaggruppamento, AS_TipiDocumento_Corpo.*
	from 
	AS_TipiDocumento_Testata inner join 
	AS_TipiDocumento_Corpo on AS_TipiDocumento_Corpo.CodTipoDocumento  =AS_TipiDocumento_Testata.codice
	inner join AS_Categorie on   AS_Categorie.CodTipoDocumento=AS_TipiDocumento_Testata.codice
	inner join AS_CampiCategorie on  AS_Categorie.CodCategoria=AS_CampiCategorie.CodCategoria
	and AS_CampiCategorie.CodCampoTipoDocumento=AS_TipiDocumento_Corpo.CodCampo

	)          as CampiAssociati on CampiAssociati.CodCategoria=StrutturaProspettive.CodScheda and CampiAssociati.CodCampoCategoria=StrutturaProspettive.NumCampo ";

        #endregion
    }
}
