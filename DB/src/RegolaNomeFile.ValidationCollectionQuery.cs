using System;
using System.Data;
using System.Data.SqlClient;
using System.Web;
using System.Collections.Generic;

namespace DB
{
	// classe utilizzata per inserire le regole di validazione dei campi 
	public class RegolaNomeFile_Validation
	{

	}

	// classe utilizzata per il passaggio dei risultati in uscita  // List
	[Serializable]
	public class RegolaNomeFile_Collection : List<RegolaNomeFile>
	{
		int _totaleRighePerPaginazione;


		public RegolaNomeFile_Collection()
		{
		}

		public int TotaleRighePerPaginazione
		{
			get { return this._totaleRighePerPaginazione; }
			set { this._totaleRighePerPaginazione = value; }
		}
	}

	// classe per la gestione dei parametri in input
	public class RegolaNomeFile_Query : EntityQuery
	{
		public RegolaNomeFile_Query()
			: base()
		{
			// campi per il recupero dei dati
			this.select = "SELECT * FROM (SELECT * FROM RegolaNomeFile) AS RegolaNomeFile";

			// nel caso in cui viene richiesto solamente il primo record
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM RegolaNomeFile) AS RegolaNomeFile";

			//definizione dei campi della tabella
			EntityQuery_ColumnSqlDbType myColSqlDbType = new EntityQuery_ColumnSqlDbType();

			myColSqlDbType.Add("CodCategoria", System.Data.SqlDbType.Int);
			myColSqlDbType.Add("Progressivo", System.Data.SqlDbType.Int);

			myColSqlDbType.Add("Utilizzo", System.Data.SqlDbType.VarChar);

			myColSqlDbType.Add("Valore", System.Data.SqlDbType.VarChar);
			myColSqlDbType.Add("NumCampo", System.Data.SqlDbType.Int);
			myColSqlDbType.Add("Lunghezza", System.Data.SqlDbType.Int);

			//imposto il tipo
			this.ColumnCollectionSqldbtype = myColSqlDbType;


		}





		public RegolaNomeFile_Collection GetCollection()
		{
			return RegolaNomeFile.GetByDataReader(this.GetSqlCommand());
		}
		public RegolaNomeFile_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return RegolaNomeFile.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));

		}

	}

	
}
