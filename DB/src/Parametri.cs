/*
 * Supports reading the Parametri table: a collection type that adds a paging total, and a query
 * class that configures the inherited query builder for that table. The query's constructor sets
 * the SELECT texts and the SQL type of each column. GetCollection and GetCollectionPaged then pass
 * the command built from that setup to Parametri.GetByDataReader, which turns it into a Parametri
 * collection. Parametri_Validation has no members.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using Utility;
namespace DB
{
	/// Classe per la validazione di un oggetto Parametri
	public class Parametri_Validation
	{
	}
	#region Parametri_Collection : List
	/// <summary>
	/// List of Parametri rows plus TotaleRighePerPaginazione, a plain settable count that stays 0
	/// unless something sets it.
	/// </summary>
	[Serializable()]	public class Parametri_Collection : System.Collections.Generic.List<Parametri>
	{
		private int _totaleRighePerPaginazione;
		public Parametri_Collection():base()
		{
		}
		public int TotaleRighePerPaginazione
		{
			set {_totaleRighePerPaginazione=value;}
			get {return _totaleRighePerPaginazione;}
		}
	}
	#endregion
	/// Classe QUERY con metodi condivisi.
	public class Parametri_Query:EntityQuery
	{
		/// <summary>
		/// Wraps the table in a derived table aliased Parametri; selectTop1 applies TOP 1 in the
		/// inner select, before anything added around it, so at most one row can come back.
		/// </summary>
		public Parametri_Query():base()
		{
			base.select="SELECT * FROM (SELECT * FROM Parametri) AS Parametri";
			base.selectTop1="SELECT * FROM (SELECT Top 1 * FROM Parametri) AS Parametri";
			#region ColumnSqlDbType
			// Each entry pairs a column name with the SqlDbType stored for it on the base query.
			// Text settings are NVarChar, MantieniNomeFileOriginaleInRevisione alone is VarChar,
			// Versione alone is Float, and the rest are Int.
			EntityQuery_ColumnSqlDbType c=new EntityQuery_ColumnSqlDbType();
			c.Add("id",SqlDbType.Int);
			c.Add("Versione",SqlDbType.Float);
			c.Add("instid",SqlDbType.Int);
			c.Add("IdRicercaEstesa",SqlDbType.Int);
			c.Add("CartellaAppoggioBackupDb",SqlDbType.NVarChar);
			c.Add("DestinazioneBackup",SqlDbType.NVarChar);
			c.Add("MessaggioAvvenutaIndicizzazione",SqlDbType.NVarChar);
			c.Add("PathBaseFileIndicizzati",SqlDbType.NVarChar);
			c.Add("MessaggioIndicizzazioneNonRiuscita",SqlDbType.NVarChar);
			c.Add("Fascicoli_VisibilitaDefault",SqlDbType.NVarChar);
			c.Add("MaxFileIndicizzatiSuCartella",SqlDbType.Int);
			c.Add("ComprimiFileInArchiviazione",SqlDbType.NVarChar);
			c.Add("SogliaCompressione",SqlDbType.Int);
			c.Add("MessaggioCompressioneNonRiuscita",SqlDbType.NVarChar);
			c.Add("FiltroAutomaticoInRicercaInCategoria",SqlDbType.NVarChar);
			c.Add("RicercaAutomaticamenteFascicoli",SqlDbType.NVarChar);
			c.Add("ValidazioneUtentiBusiness",SqlDbType.NVarChar);
			c.Add("CartellaAggiornamenti",SqlDbType.NVarChar);
			c.Add("AggiornamentiAutomatici",SqlDbType.NVarChar);
			c.Add("TopGriglia",SqlDbType.Int);
			c.Add("SmtpHost",SqlDbType.NVarChar);
			c.Add("SmtpPassword",SqlDbType.NVarChar);
			c.Add("SmtpUserName",SqlDbType.NVarChar);
			c.Add("SmtpPorta",SqlDbType.NVarChar);
			c.Add("CancellaRevisioni",SqlDbType.Int);
			c.Add("CancellaRevisioniBatch",SqlDbType.Int);
			c.Add("BloccaModificheRevisioni",SqlDbType.NVarChar);
			c.Add("SmtpEmailFrom",SqlDbType.NVarChar);
			c.Add("CodGruppoRicerca",SqlDbType.NVarChar);
			c.Add("VisualizzaTutteCategorieInRicerca",SqlDbType.NVarChar);
			c.Add("ChiudiFormRicerca",SqlDbType.NVarChar);
			c.Add("ControllaValidazioneXml",SqlDbType.NVarChar);
			c.Add("AbilitaModicheStatoFE",SqlDbType.NVarChar);
			c.Add("NumeroGiorniRecuperoEmail",SqlDbType.Int);
			c.Add("idCategoriaNotifiche",SqlDbType.Int);
			c.Add("idCategorieAllegati",SqlDbType.Int);
			c.Add("CodGruppoSuperWF",SqlDbType.NVarChar);
			c.Add("AbilitaActiveDirectory",SqlDbType.NVarChar);
			c.Add("urlWsDocEasy",SqlDbType.NVarChar);
			c.Add("AggiornaStatoDocEasyAutomatico",SqlDbType.NVarChar);
			c.Add("MantieniNomeFileOriginaleInRevisione",SqlDbType.VarChar);
			c.Add("SicurezzaUtente",SqlDbType.NVarChar);
			c.Add("SicurezzaPassword",SqlDbType.NVarChar);
			c.Add("SicurezzaDominio",SqlDbType.NVarChar);
			c.Add("SicurezzaAbilitata",SqlDbType.NVarChar);
			c.Add("AbilitaCreazioneAnteprime",SqlDbType.NVarChar);
			c.Add("CodGruppoProtocollo",SqlDbType.NVarChar);
			c.Add("ProduttoSoftware",SqlDbType.NVarChar);
			c.Add("NomeSoftware",SqlDbType.NVarChar);
			c.Add("AbilitaCheckInOut",SqlDbType.NVarChar);
			c.Add("AbilitaCheckInOutFileGrafici",SqlDbType.NVarChar);
			c.Add("AbilitaCheckInOutMantieniTipoFile",SqlDbType.NVarChar);
			c.Add("CodiceChk",SqlDbType.NVarChar);
			c.Add("ConveritaSicurezza",SqlDbType.Int);
			c.Add("ConveritaSMTP",SqlDbType.Int);
			c.Add("idCategoriaManuale",SqlDbType.Int);
			c.Add("idCategoriaFePassive",SqlDbType.Int);
			c.Add("urlWsDocEasyApi",SqlDbType.NVarChar);
			c.Add("NomeMacchinaDaemonAgg",SqlDbType.NVarChar);
			c.Add("NumeroGiorniRecuperoEmailFePassive",SqlDbType.Int);
			c.Add("VersioneComp",SqlDbType.Int);
			c.Add("idCategoriaNotifichePassive",SqlDbType.Int);
			// Assigning the finished map to ColumnCollectionSqldbtype hands it to the base class,
			// so a column added to the table needs an entry above to get a type here.
			ColumnCollectionSqldbtype=c;
			#endregion
		}
		/// <summary>
		/// Runs the base class's command through Parametri.GetByDataReader. The paged form passes
		/// page number, page size and grid order to GetSqlCommandPaged, and the page number may be
		/// null.
		/// </summary>
		public Parametri_Collection GetCollection()
		{
			return Parametri.GetByDataReader(GetSqlCommand());
		}
		public Parametri_Collection GetCollectionPaged(System.Nullable <int> numPagina,int dimPagina,string ordineGriglia)
		{
			return Parametri.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
