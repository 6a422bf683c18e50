/*
 * Collection and query builder for the RALVENIA_Parametri table. The query class declares the base
 * SELECT and each column's SQL type. It then hands its generated commands to
 * RALVENIA_Parametri.GetByDataReader, which fills the collection.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Sql;
using System.Data.SqlClient;

namespace DB
{
    #region RALVENIA_Parametri_Collection
    /// <summary>
    /// List of RALVENIA_Parametri entities returned by the query methods, plus a total-row count
    /// for paging that starts at 0.
    /// </summary>
    [Serializable]
    public class RALVENIA_Parametri_Collection : List<RALVENIA_Parametri>
    {
        #region Public Properties
        private int _totaleRighePerPaginazione = 0;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
    #endregion

    #region RALVENIA_Parametri_Query
    /// <summary>
    /// Query builder whose filtering and paging come from the inherited EntityQuery; this class
    /// adds the SELECT text and the column type map.
    /// </summary>
    public class RALVENIA_Parametri_Query : EntityQuery
    {
        #region Constructors

        public RALVENIA_Parametri_Query()
        {
            // Base SELECT and a one-row variant, each wrapping the table as a derived table under
            // its own name.
            select = "SELECT * FROM (SELECT * FROM RALVENIA_Parametri) AS RALVENIA_Parametri";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM RALVENIA_Parametri) AS RALVENIA_Parametri";
            // Maps each column name to its SqlDbType. Most columns are NVarChar; id, the idCat
            // columns, idCategorieRicevute and PercentualeControlloIntegrita are Int.
            // NumMinAnniVerif and NumGGAvviso are SmallInt, and UltimaModificaTipiDocumento is
            // DateTime.
            EntityQuery_ColumnSqlDbType columns = new EntityQuery_ColumnSqlDbType();
            columns.Add("id", SqlDbType.Int);
            columns.Add("PathBaseFileFirmati", SqlDbType.NVarChar);
            columns.Add("PathBaseLottiFirmati", SqlDbType.NVarChar);
            columns.Add("PathBaseLottiMasterizzati", SqlDbType.NVarChar);
            columns.Add("UltimaModificaTipiDocumento", SqlDbType.DateTime);
            columns.Add("ControlloValiditaCertificatoFirmaDigitale", SqlDbType.NVarChar);
            columns.Add("VerificaCRL", SqlDbType.NVarChar);
            columns.Add("RichiediTimestamp", SqlDbType.NVarChar);
            columns.Add("ProgrNumericiDaUno", SqlDbType.NVarChar);
            columns.Add("ServizioArchiviazioneSostitutiva", SqlDbType.NVarChar);
            columns.Add("PathBaseFileSolrilin", SqlDbType.NVarChar);
            columns.Add("CreazioneXmlSolrilinInChiusuraLotti", SqlDbType.NVarChar);
            columns.Add("CodGruppo", SqlDbType.NVarChar);
            columns.Add("PathPacchettiVersamento", SqlDbType.NVarChar);
            columns.Add("idCategorieRicevute", SqlDbType.Int);
            columns.Add("idCatIndicePdV", SqlDbType.Int);
            columns.Add("idCatIndicePdD", SqlDbType.Int);
            columns.Add("idCatRappContrInteg", SqlDbType.Int);
            columns.Add("NumMinAnniVerif", SqlDbType.SmallInt);
            columns.Add("NumGGAvviso", SqlDbType.SmallInt);
            columns.Add("CodGruppoVerificatore", SqlDbType.NVarChar);
            columns.Add("PercentualeControlloIntegrita", SqlDbType.Int);
            columns.Add("AmmettiTutteLeEsten", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype = columns;
        }
        #endregion

        #region Methods
        #region GetCollection
        /// <summary>
        /// Executes the command built by the inherited GetSqlCommand through
        /// RALVENIA_Parametri.GetByDataReader.
        /// </summary>
        public RALVENIA_Parametri_Collection GetCollection()
        {
            return RALVENIA_Parametri.GetByDataReader(GetSqlCommand());
        }
        #endregion

        #region GetCollectionPaged
        /// <summary>
        /// Paged variant: page number, page size and grid order go to the inherited
        /// GetSqlCommandPaged, and the resulting command is run by the same reader.
        /// </summary>
        public RALVENIA_Parametri_Collection GetCollectionPaged( Int32? numPagina, int dimPagina, string ordineGriglia)
        {
            return RALVENIA_Parametri.GetByDataReader(GetSqlCommandPaged( numPagina, dimPagina, ordineGriglia));
        }
        #endregion
        #endregion

    }
    #endregion    
}
