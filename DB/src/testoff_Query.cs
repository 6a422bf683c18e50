/*
 * Sets up the inherited EntityQuery for the testoff table and turns its commands into typed
 * collections. The constructor supplies the two base select texts and a map from each column name
 * to its SqlDbType. The public methods then take the command built by the inherited GetSqlCommand
 * or GetSqlCommandPaged and pass it to testoff.GetByDataReader, which returns a
 * testoff_Collection. Within this class the select texts and the type map are set only in the
 * constructor, so any retrieval depends on it.
 */
#region

using System;
using System.Data;
using System.Data.SqlClient;



#endregion

namespace DB
{
    /// <summary>
    /// Summary description for Entity Query Class
    /// </summary>
    public class testoff_Query : EntityQuery
    {
        #region "Constructors"

        /// <summary>
        /// Constructor
        /// </summary>
        public testoff_Query()
            : base()
        {
            // The whole table is wrapped in a derived table aliased with the table's own name, so
            // the outer query sees exactly the columns of testoff under their usual names.
            this.select = "SELECT * FROM (SELECT * FROM testoff) AS testoff";
            // TOP 1 is applied inside the subquery, so any condition placed on the outer query
            // filters that single row rather than the whole table.
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM testoff) AS testoff";

            // Column names are added here as plain strings with no check against the table, so
            // each must match the real column name as written.
            EntityQuery_ColumnSqlDbType primaryColumnSqldbtype = new EntityQuery_ColumnSqlDbType();
            primaryColumnSqldbtype.Add("codditt", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_codlead", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_tipork", SqlDbType.VarChar);
            // td_anno is SmallInt, so a value used for it must fit in the range -32768 to 32767.
            primaryColumnSqldbtype.Add("td_anno", SqlDbType.SmallInt);
            primaryColumnSqldbtype.Add("td_serie", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_numord", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_vers", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_codoppo", SqlDbType.Int);
            // SQL Server DateTime starts at 1753-01-01, so earlier dates cannot be stored in
            // td_datord or the other DateTime columns listed here.
            primaryColumnSqldbtype.Add("td_datord", SqlDbType.DateTime);
            primaryColumnSqldbtype.Add("td_riferim", SqlDbType.VarChar);
            // Text is SQL Server's legacy large string type; td_ca, td_oggetto, td_desconsx,
            // td_note and several other columns use it, while short codes such as td_riferim are
            // VarChar.
            primaryColumnSqldbtype.Add("td_ca", SqlDbType.Text);
            primaryColumnSqldbtype.Add("td_oggetto", SqlDbType.Text);
            primaryColumnSqldbtype.Add("td_opinc", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_tipobf", SqlDbType.SmallInt);
            primaryColumnSqldbtype.Add("td_datcons", SqlDbType.DateTime);
            primaryColumnSqldbtype.Add("td_consggconf", SqlDbType.SmallInt);
            primaryColumnSqldbtype.Add("td_desconsx", SqlDbType.Text);
            primaryColumnSqldbtype.Add("td_codpaga", SqlDbType.SmallInt);
            primaryColumnSqldbtype.Add("td_despagax", SqlDbType.Text);
            primaryColumnSqldbtype.Add("td_validgg", SqlDbType.SmallInt);
            primaryColumnSqldbtype.Add("td_modfatt", SqlDbType.Text);
            primaryColumnSqldbtype.Add("td_modresa", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_modsped", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_modinst", SqlDbType.Text);
            primaryColumnSqldbtype.Add("td_modalt1", SqlDbType.Text);
            primaryColumnSqldbtype.Add("td_modalt2", SqlDbType.Text);
            primaryColumnSqldbtype.Add("td_codagen", SqlDbType.SmallInt);
            primaryColumnSqldbtype.Add("td_listino", SqlDbType.SmallInt);
            // td_scont1, td_scont2, td_scopag and td_cambio are Float, an approximate numeric,
            // whereas td_bolli, the td_spe and td_tot columns and td_abbuono are Decimal, an exact
            // numeric; each entry should keep the type the table really has.
            primaryColumnSqldbtype.Add("td_scont1", SqlDbType.Float);
            primaryColumnSqldbtype.Add("td_scont2", SqlDbType.Float);
            primaryColumnSqldbtype.Add("td_scopag", SqlDbType.Float);
            primaryColumnSqldbtype.Add("td_bolli", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_speinc", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_speacc", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_speaccv", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_valuta", SqlDbType.SmallInt);
            primaryColumnSqldbtype.Add("td_cambio", SqlDbType.Float);
            primaryColumnSqldbtype.Add("td_scorpo", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_note", SqlDbType.Text);
            primaryColumnSqldbtype.Add("td_flevas", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_flstam", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_confermato", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_rilasciato", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_opevas", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_datevas", SqlDbType.DateTime);
            primaryColumnSqldbtype.Add("td_datconf", SqlDbType.DateTime);
            primaryColumnSqldbtype.Add("td_oprila", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_datrila", SqlDbType.DateTime);
            primaryColumnSqldbtype.Add("td_porto", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_conto", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_coddest", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_coddest2", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_codese", SqlDbType.SmallInt);
            primaryColumnSqldbtype.Add("td_codagen2", SqlDbType.SmallInt);
            primaryColumnSqldbtype.Add("td_flspinc", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_flboll", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_abbuono", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_totomag", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_totdoc", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_totdocv", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_totmerce", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_totmercev", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_totlordo", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_totlordov", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_abi", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_cab", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_banc1", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_banc2", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_ultagg", SqlDbType.DateTime);
            primaryColumnSqldbtype.Add("td_bolliv", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_speincv", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_abbuonov", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_totomagv", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_ccambiati", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_speimb", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_speimbv", SqlDbType.Decimal);
            primaryColumnSqldbtype.Add("td_opnome", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_codcfam", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_pathfile1", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_pathfile2", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_pathfilefin", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_codcrac", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_abband", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_annull", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_chiuso", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_codchia", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_clidatrasf", SqlDbType.VarChar);
            primaryColumnSqldbtype.Add("td_codattp", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_contfatt", SqlDbType.Int);
            primaryColumnSqldbtype.Add("td_opnomeinc", SqlDbType.VarChar);

            // Hands the finished map to the inherited ColumnCollectionSqldbtype property,
            // replacing any earlier value.
            this.ColumnCollectionSqldbtype = primaryColumnSqldbtype;
        }
        #endregion
        

        #region "Public Data Retrieval"

        /// <summary>
        /// Returns an Entity Collection from a SqlCommand
        /// </summary>
        public testoff_Collection GetCollection()
        {
            // The inherited GetSqlCommand builds the command; testoff.GetByDataReader runs it and
            // maps the rows into a testoff_Collection.
            return testoff.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// Get a paged collection
        /// </summary>
        /// <param name="numPagina">Indice della pagina (null = no paginazione)</param>
        /// <param name="dimPagina">Dimensione della pagina</param>
        /// <param name="ordineGriglia">Ordinamento per colonna</param>
        public testoff_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // Page number, page size and ordering are forwarded unchanged to the inherited
            // GetSqlCommandPaged; no check is made on them here.
            return testoff.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion

        /// <summary>
        /// Ritorna la collection sulla base del database passato
        /// </summary>
        /// <param name="idDb">Identificativo DB-name di cui eseguire query</param>
        /// <returns>DbCollection risultato query su DB specificato</returns>
        public testoff_Collection GetCollection(string idDb)
        {
            // Builds the same command as the parameterless GetCollection; the only difference is
            // the idDb argument forwarded to the two-argument testoff.GetByDataReader.
            return testoff.GetByDataReader(GetSqlCommand(), idDb);
        }
    }
}
