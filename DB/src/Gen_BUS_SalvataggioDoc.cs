/*
 * Gives typed access to the BUS_SalvataggioDoc table: a list type that holds loaded rows along
 * with a paging total, and a query type that describes the table to the shared EntityQuery base.
 * The query's constructor fills in the base select texts and a column-to-SqlDbType map. The base
 * then turns them into a SqlCommand, and both fetch methods hand that command to
 * BUS_SalvataggioDoc.GetByDataReader, which runs it and returns the collection.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    //--------------------------------------------------------
    [Serializable]
    public class BUS_SalvataggioDoc_Collection: List<BUS_SalvataggioDoc>
    {
        /// <summary>
        /// Stays 0 unless a caller assigns it; nothing in this class computes it.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public BUS_SalvataggioDoc_Collection()
	    {

	    }
        /// <summary>
        /// Separate from Count: Count is the number of items held in this list, while this is
        /// whatever the loader assigns, so after a paged read the two can differ.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            set 
            {
                this._totaleRighePerPaginazione = value; 
            }
            get
            {
                return this._totaleRighePerPaginazione; 
            }
        }
	}
	
	//--------------------------------------------------------
	public class BUS_SalvataggioDoc_Query: EntityQuery
	{
		/// <summary>
		/// All base fields are set here, before any filter can be added or a command built from
		/// them.
		/// </summary>
		public BUS_SalvataggioDoc_Query()
		{
			//------------------------------------------------------------------
			this.select = "SELECT * FROM (SELECT * FROM BUS_SalvataggioDoc) AS BUS_SalvataggioDoc";
			// TOP 1 sits inside the derived table, so it picks one row of the whole table before
			// any outer clause is applied.
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_SalvataggioDoc) AS BUS_SalvataggioDoc";
			//---------------------------------------------
		    EntityQuery_ColumnSqlDbType _colsTipi = new EntityQuery_ColumnSqlDbType();  
			// Each name must match a column of the table and carries its SqlDbType, for example
			// td_anno is SmallInt while td_numord is Int.
			_colsTipi.Add("Id", SqlDbType.Int);
			_colsTipi.Add("CodiceCategoria", SqlDbType.Int);
			_colsTipi.Add("ChiaveRecordCategoria", SqlDbType.Int);
			_colsTipi.Add("DaArchiviazioneAutomatica", SqlDbType.NVarChar);
			_colsTipi.Add("codditt", SqlDbType.NVarChar);
			_colsTipi.Add("td_tipork", SqlDbType.NVarChar);
			_colsTipi.Add("td_anno", SqlDbType.SmallInt);
			_colsTipi.Add("td_serie", SqlDbType.NVarChar);
			_colsTipi.Add("td_numord", SqlDbType.Int);
			_colsTipi.Add("tm_tipork", SqlDbType.NVarChar);
			_colsTipi.Add("tm_anno", SqlDbType.SmallInt);
			_colsTipi.Add("tm_serie", SqlDbType.NVarChar);
			_colsTipi.Add("tm_numdoc", SqlDbType.Int);
			_colsTipi.Add("ar_codart", SqlDbType.NVarChar);
			_colsTipi.Add("an_conto", SqlDbType.Int);
			// pn_datreg is the only DateTime column in this map.
			_colsTipi.Add("pn_datreg", SqlDbType.DateTime);
			_colsTipi.Add("pn_numreg", SqlDbType.Int);
			_colsTipi.Add("DaAssociazioneDifferita", SqlDbType.NVarChar);
			_colsTipi.Add("td_numrda", SqlDbType.Int);
			_colsTipi.Add("to_rdotipork", SqlDbType.NVarChar);
			_colsTipi.Add("to_rdoanno", SqlDbType.SmallInt);
			_colsTipi.Add("to_rdoserie", SqlDbType.NVarChar);
			_colsTipi.Add("to_rdonum", SqlDbType.Int);
			_colsTipi.Add("co_comme", SqlDbType.Int);
			_colsTipi.Add("tb_codcage", SqlDbType.SmallInt);
			_colsTipi.Add("AziendaBusiness", SqlDbType.NVarChar);
			_colsTipi.Add("DaArchiviazioneConBarcode", SqlDbType.NVarChar);
			_colsTipi.Add("td_vers", SqlDbType.Int);
			_colsTipi.Add("le_codlead", SqlDbType.Int);
			_colsTipi.Add("op_codoppo", SqlDbType.Int);
			_colsTipi.Add("PRINCIPALE", SqlDbType.NVarChar);
			_colsTipi.Add("MO_TIPORK", SqlDbType.NVarChar);
			_colsTipi.Add("MO_ANNO", SqlDbType.SmallInt);
			_colsTipi.Add("MO_SERIE", SqlDbType.NVarChar);
			_colsTipi.Add("MO_NUMORD", SqlDbType.Int);
			_colsTipi.Add("MO_RIGA", SqlDbType.Int);
			_colsTipi.Add("MM_TIPORK", SqlDbType.NVarChar);
			_colsTipi.Add("MM_ANNO", SqlDbType.SmallInt);
			_colsTipi.Add("MM_SERIE", SqlDbType.NVarChar);
			_colsTipi.Add("MM_NUMDOC", SqlDbType.Int);
			_colsTipi.Add("MM_RIGA", SqlDbType.Int);
			_colsTipi.Add("MO_VERS", SqlDbType.Int);
			_colsTipi.Add("alo_lotto", SqlDbType.Int);
			_colsTipi.Add("alo_codart", SqlDbType.NVarChar);
			_colsTipi.Add("alo_codalf", SqlDbType.NVarChar);
			_colsTipi.Add("IdAssociazioneMultifile", SqlDbType.Int);
			_colsTipi.Add("tb_codcena", SqlDbType.SmallInt);
			_colsTipi.Add("ae_codcesp", SqlDbType.Int);
			_colsTipi.Add("rl_matric", SqlDbType.NVarChar);
			_colsTipi.Add("op_codchia", SqlDbType.Int);
			_colsTipi.Add("ap_codattp", SqlDbType.Int);
			_colsTipi.Add("tb_codprob", SqlDbType.Int);
			_colsTipi.Add("nnc_numcontr", SqlDbType.Int);
			_colsTipi.Add("CodAnagra", SqlDbType.Int);
			_colsTipi.Add("tb_codvett", SqlDbType.SmallInt);
			_colsTipi.Add("em_idmsgest", SqlDbType.NVarChar);
			//----
			this.ColumnCollectionSqldbtype = _colsTipi;
		}

		/// <summary>
		/// Ritorna collection
		/// </summary>
		/// <returns>BUS_SalvataggioDoc_Collection</returns>
        public BUS_SalvataggioDoc_Collection GetCollection()
        {
			// The base builds the command from the select text and the column map; GetByDataReader
			// executes it and returns the resulting collection.
			return BUS_SalvataggioDoc.GetByDataReader(this.GetSqlCommand());
        }
		/// <summary>
		/// Ritorna collection paginata e ordinata
		/// </summary>
		/// <returns>BUS_SalvataggioDoc_Collection</returns>
		/// <param name="numPagina">Numero di pagina da leggere</param>
		/// <param name="dimPagina">Dimensione della pagina da restituire</param>
		/// <param name="ordineGriglia">Campi da ordinare</param>
        public BUS_SalvataggioDoc_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
			// The page number, page size and ordering are passed through unchanged; numPagina may
			// be null.
			return BUS_SalvataggioDoc.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
}

    //--------------------------------------------------------
} // Chiusura Namespace
