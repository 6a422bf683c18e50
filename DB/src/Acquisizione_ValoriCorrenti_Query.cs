/*
 * Builds filtered and paged reads of the Acquisizione_ValoriCorrenti table on top of EntityQuery.
 * The constructor sets the base SELECT texts and a map from column name to SqlDbType, which uses
 * the same types as the entity's AddParameters. GetCollection and GetCollectionPaged pass the
 * SqlCommand built by the base class to Acquisizione_ValoriCorrenti.GetByDataReader, which runs it
 * and turns its rows into a typed collection.
 */
using System;
using System.Data;

namespace DB
{
	public class Acquisizione_ValoriCorrenti_Query: EntityQuery
	{
		/// <summary>
	    /// Returns a
	    /// <see cref="Acquisizione_ValoriCorrenti_Query"/> object.
	    /// </summary>		
		public Acquisizione_ValoriCorrenti_Query(): base()
		{
			// The table is wrapped in a derived table aliased with its own name, so column
			// references keep resolving against that alias.
			select = "SELECT * FROM (SELECT * FROM Acquisizione_ValoriCorrenti) AS Acquisizione_ValoriCorrenti";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Acquisizione_ValoriCorrenti) AS Acquisizione_ValoriCorrenti";
			
			// Gives each column's SqlDbType, keyed by the Columns constants, so the names must
			// match those in the entity class.
			ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();			
								
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.CodiceProfilo, SqlDbType.SmallInt);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.Utente, SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.TipoAcquisizione, SqlDbType.SmallInt);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.Alimentazione, SqlDbType.SmallInt);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.TipoImmagine, SqlDbType.SmallInt);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.Luminosita, SqlDbType.Int);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.Contrasto, SqlDbType.Int);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.Risoluzione, SqlDbType.SmallInt);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.FormatoPagina, SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.Deskew, SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.Duplex, SqlDbType.VarChar);
			ColumnCollectionSqldbtype.Add(Acquisizione_ValoriCorrenti.Columns.EliminaPagineBianche, SqlDbType.VarChar);
			
		}
				
		#region GetCollection
		
		/// <summary>
		/// Runs GetSqlCommand through GetByDataReader, which supplies the connection.
		/// </summary>
		public Acquisizione_ValoriCorrenti_Collection GetCollection()
		{
			return Acquisizione_ValoriCorrenti.GetByDataReader(GetSqlCommand());
		}
		
		#endregion GetCollection
				
		#region GetCollectionPaged
		
		/// <summary>
		/// Same path with the paged command. If its rows carry a totaleRigheQuery column, the
		/// result's TotaleRighePerPaginazione holds the overall count.
		/// </summary>
		public Acquisizione_ValoriCorrenti_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
		
			return Acquisizione_ValoriCorrenti.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		
		#endregion GetCollectionPaged
		 
		#region Funzioni Aggiuntive

		/*INIZIO BLOCCO PERSONALIZZATO - COMPILAZIONE MANUALE*/



		/*FINE BLOCCO PERSONALIZZATO - COMPILAZIONE MANUALE*/		
		
		#endregion Funzioni Aggiuntive
	} 
}
