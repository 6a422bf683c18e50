/*
 * Holds the list type and the query builder used to read rows of the FE_Parametri table. The query
 * constructor sets two SELECT texts, one over all rows and one over the first row only, and
 * registers a SqlDbType for each listed column with the EntityQuery base through
 * ColumnCollectionSqldbtype. Callers add conditions through the base class, then call
 * GetCollection or GetCollectionPaged. Both build a command with inherited methods and pass it to
 * FE_Parametri.GetByDataReader, which reads the rows into an FE_Parametri_Collection.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Marked serializable so the list can pass through .NET serialization. The rows in it
	/// serialize only if FE_Parametri is serializable too.
	/// </summary>
	[Serializable]
	public class FE_Parametri_Collection : List<FE_Parametri>
	{
		/// <summary>
		/// Starts at 0 and is changed only by whoever fills the list, so 0 can also mean that no
		/// total was supplied.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public FE_Parametri_Collection() {}
		/// <summary>
		/// On a paged read this differs from Count. Count is the rows on the current page, while
		/// this is the total over all pages, e.g. a page of 10 rows out of 237.
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get { return this._totaleRighePerPaginazione; }
			set { this._totaleRighePerPaginazione = value; }
		}
	}
	
	/// <summary>
	/// Query builder for FE_Parametri. It has no state of its own beyond what it hands to the
	/// EntityQuery base in the constructor.
	/// </summary>
	public class FE_Parametri_Query : EntityQuery
	{
		/// <summary>
		/// All setup happens here, so every instance starts with the same SELECT texts and the same
		/// column-type map.
		/// </summary>
		public FE_Parametri_Query() :
			base()
		{
			// The table is wrapped in a derived table that has the table's own name as its alias.
			// Any text appended after this one therefore sees the same column names as the table
			// itself.
			this.select =
				"SELECT * FROM (SELECT * FROM FE_Parametri) AS FE_Parametri";
			// Top 1 sits inside the derived table, so the single row is chosen first. Any
			// condition appended afterwards is applied only to that row and may match nothing,
			// even when other rows would match.
			this.selectTop1 =
				"SELECT * FROM (SELECT Top 1 * FROM FE_Parametri) AS FE_Parametri";
			// Maps each column name to its SqlDbType. The names are written as the table spells
			// them, so renaming a column in the table means renaming it here as well.
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("DittaImprontaInf", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Tramisttente_IdPaese", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Tramisttente_IdCodice", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("ProgressivoInvio", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("FormatoTrasmissione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Trasmittente_Telefono", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Trasmittente_Email", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_IdPaese", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_IdCodice", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_CodiceFiscale", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Denominazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Nome", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Cognome", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Titolo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_CodEori", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_AlboProfessionale", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_ProvinciaAlbo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_NumeroIscrizioneAlbo", SqlDbType.NVarChar);
			// This is the only DateTime column in the map. All the others are NVarChar, Bit,
			// Decimal or Int.
			columnCollectionSqldbtype.Add("Cedente_DataIscrizioneAlbo", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("Cedente_RegimeFiscale", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Indirizzo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_NumeroCivico", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Cap", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Comune", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Provincia", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Nazione", SqlDbType.NVarChar);
			// The *_Presente columns are registered as Bit, so their values are typed as
			// true/false rather than as text.
			columnCollectionSqldbtype.Add("Cedente_Organiz_Presente", SqlDbType.Bit);
			columnCollectionSqldbtype.Add("Cedente_Organiz_Indirizzo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Organiz_NumeroCivico", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Organiz_Cap", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Organiz_Comune", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Organiz_Provincia", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Organiz_Nazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Rea_Presente", SqlDbType.Bit);
			columnCollectionSqldbtype.Add("Cedente_Rea_Ufficio", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Rea_Numero", SqlDbType.NVarChar);
			// This is the only Decimal column in the map.
			columnCollectionSqldbtype.Add("Cedente_Rea_Capitale", SqlDbType.Decimal);
			columnCollectionSqldbtype.Add("Cedente_Rea_SocioUnico", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Rea_StatoLiquidazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Contatti_Presente", SqlDbType.Bit);
			columnCollectionSqldbtype.Add("Cedente_Contatti_Telefono", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Contatti_Fax", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_Contatti_Email", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Cedente_RifAmministrazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Rappresent_Presente", SqlDbType.Bit);
			columnCollectionSqldbtype.Add("Rappresent_IdPaese", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Rappresent_IdCodice", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Rappresent_CodiceFiscale", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Rappresent_Denominazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Rappresent_Nome", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Rappresent_Cognome", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Rappresent_Titolo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Rappresent_CodEori", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Terzo_Presente", SqlDbType.Bit);
			columnCollectionSqldbtype.Add("Terzo_IdPaese", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Terzo_IdCodice", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Terzo_CodiceFiscale", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Terzo_Denominazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Terzo_Nome", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Terzo_Cognome", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Terzo_Titolo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Terzo_CodEori", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("indirizzoPecSdi", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("userNamePec", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("passwordPec", SqlDbType.NVarChar);
			// The port columns, including imapPort and the Passive_ ports, are registered as
			// NVarChar, while ProtSMTP, maxDimInBytes and the size and count columns are Int. A
			// value matched against a column keeps the type given here.
			columnCollectionSqldbtype.Add("portaPec", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("smtpServer", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("indirizzoMittente", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("maxDimInBytes", SqlDbType.Int);
			columnCollectionSqldbtype.Add("imapAddress", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("imapPort", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("mailbox", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("nomeXMLAllegatoCertificazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NumeroGiorniRecuperoEmail", SqlDbType.Int);
			columnCollectionSqldbtype.Add("ProtSMTP", SqlDbType.Int);
			columnCollectionSqldbtype.Add("dominioDocEasy", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("userDocEasy", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("passwordDocEasy", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CartellaPadre", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("IdTipoCartella", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("testoPreavvisoIsNonConsegna", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_CodDest", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_IndirizzoPecSdi", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_IndirizzoPec", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_UsernamePec", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_PasswordPec", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_Mailbox", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_SmtpPec", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_PortaPec", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_ProtocolloSmtp", SqlDbType.Int);
			columnCollectionSqldbtype.Add("Passive_ImapAddress", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_ImapPort", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_MaxDimFattInBytes", SqlDbType.Int);
			columnCollectionSqldbtype.Add("Passive_NomeAllegatoCert", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_PreavvisoIsNonConsegna", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("ConveritaDocEasy", SqlDbType.Int);
			columnCollectionSqldbtype.Add("ConveritaPec", SqlDbType.Int);
			columnCollectionSqldbtype.Add("ConveritaPecPassive", SqlDbType.Int);
			columnCollectionSqldbtype.Add("UtenteDocEasyApi", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("PasswordDocEasyApi", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("IdProviderInvio", SqlDbType.Int);
			columnCollectionSqldbtype.Add("IdProviderRicezione", SqlDbType.Int);
			columnCollectionSqldbtype.Add("mailboxArchivio", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Passive_MailboxArchivio", SqlDbType.NVarChar);
			// The map is handed to the base only after it has been filled, so any new column must
			// be added above this line.
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		/// <summary>
		/// Runs the command that the base builds from the select text plus any added conditions,
		/// and returns every row read as a new collection.
		/// </summary>
		public FE_Parametri_Collection GetCollection()
		{
			return FE_Parametri.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// Works like GetCollection, except that the base builds a paged command from the page
		/// number, page size and sort text, which are passed on unchanged. Only one page of rows
		/// comes back.
		/// </summary>
		public FE_Parametri_Collection GetCollectionPaged(
			int? numPagina, int dimPagina, string ordineGriglia)
		{
			return FE_Parametri.GetByDataReader(
				this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
