using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Classe specializzata per costruire comandi SQL di tipo select da eseguire sul database.
	/// </summary>
	public class AS_ImprontaInf_AnagrafiDitte_Query : EntityQuery
	{
		public const string Table = "AS_ImprontaInf_AnagrafiDitte";
		/// <summary>
        /// Costruttore
        /// </summary>		
		public AS_ImprontaInf_AnagrafiDitte_Query()
			: base()
		{
			this.select = @"SELECT * FROM (SELECT * FROM AS_ImprontaInf_AnagrafiDitte) AS AS_ImprontaInf_AnagrafiDitte";
			this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM AS_ImprontaInf_AnagrafiDitte) AS AS_ImprontaInf_AnagrafiDitte";

			/*Eventuali specifiche sui campi della tabella AS_ImprontaInf_AnagrafiDitte*/
			EntityQuery_ColumnSqlDbType _tmp = new EntityQuery_ColumnSqlDbType();

			_tmp.Add("Codice", SqlDbType.VarChar);

			_tmp.Add("Descrizione", SqlDbType.VarChar);

			_tmp.Add("TitContab_CodFiscale", SqlDbType.VarChar);

			_tmp.Add("TitContab_TipoSoggetto", SqlDbType.VarChar);

			_tmp.Add("TitContab_Cognome", SqlDbType.VarChar);

			_tmp.Add("TitContab_Nome", SqlDbType.VarChar);

			_tmp.Add("TitContab_Sesso", SqlDbType.VarChar);

			_tmp.Add("TitContab_ComuneStatoNascita", SqlDbType.VarChar);

			_tmp.Add("TitContab_Provincia", SqlDbType.VarChar);

			_tmp.Add("TitContab_DataNascita", SqlDbType.DateTime);

			_tmp.Add("TitContab_Denominazione", SqlDbType.VarChar);

			_tmp.Add("TitContab_DomFisc_ComuneStato", SqlDbType.VarChar);

			_tmp.Add("TitContab_DomFisc_Provincia", SqlDbType.VarChar);

			_tmp.Add("TitContab_DomFisc_FrazVia", SqlDbType.VarChar);

			_tmp.Add("TitContab_DomFisc_NumCivico", SqlDbType.VarChar);

			_tmp.Add("TitContab_DomFisc_Cap", SqlDbType.VarChar);

			_tmp.Add("TitContab_FatturazioneElettronica", SqlDbType.VarChar);

			_tmp.Add("RespConserv_CodFiscale", SqlDbType.VarChar);

			_tmp.Add("RespConserv_TipoSoggetto", SqlDbType.VarChar);

			_tmp.Add("RespConserv_Cognome", SqlDbType.VarChar);

			_tmp.Add("RespConserv_Nome", SqlDbType.VarChar);

			_tmp.Add("RespConserv_Sesso", SqlDbType.VarChar);

			_tmp.Add("RespConserv_ComuneStatoNascita", SqlDbType.VarChar);

			_tmp.Add("RespConserv_Provincia", SqlDbType.VarChar);

			_tmp.Add("RespConserv_DataNascita", SqlDbType.DateTime);

			_tmp.Add("RespConserv_Denominazione", SqlDbType.VarChar);

			_tmp.Add("RespConserv_DomFisc_ComuneStato", SqlDbType.VarChar);

			_tmp.Add("RespConserv_DomFisc_Provincia", SqlDbType.VarChar);

			_tmp.Add("RespConserv_DomFisc_FrazVia", SqlDbType.VarChar);

			_tmp.Add("RespConserv_DomFisc_NumCivico", SqlDbType.VarChar);

			_tmp.Add("RespConserv_DomFisc_Cap", SqlDbType.VarChar);

			_tmp.Add("DatiTrasm_SoggettoObbTrasm", SqlDbType.VarChar);

			_tmp.Add("IntermediarioTrasm_Usato", SqlDbType.VarChar);

			_tmp.Add("IntermediarioTrasm_CodFisc", SqlDbType.VarChar);

			_tmp.Add("IntermediarioTrasm_NumIscrCaf", SqlDbType.VarChar);

			_tmp.Add("IntermediarioTrasm_ImpegnoTrasm", SqlDbType.SmallInt);

			_tmp.Add("IntermediarioTrasm_DataImpegno", SqlDbType.DateTime);

			_tmp.Add("LuogoCons_ComuneStato", SqlDbType.VarChar);

			_tmp.Add("LuogoCons_Provincia", SqlDbType.VarChar);

			_tmp.Add("LuogoCons_FrazVia", SqlDbType.VarChar);

			_tmp.Add("LuogoCons_NumCivico", SqlDbType.VarChar);

			_tmp.Add("LuogoCons_Cap", SqlDbType.VarChar);

			_tmp.Add("TitContab_PartitaIva", SqlDbType.VarChar);

			this.ColumnCollectionSqldbtype = _tmp;
		}
		/// <summary>
        /// Restituisce una collection di oggetti del tipo AS_ImprontaInf_AnagrafiDitte_Collection utilizzando i filtri su dati impostati
        /// </summary>
		/// <returns>AS_ImprontaInf_AnagrafiDitte_Collection</returns>		
		public AS_ImprontaInf_AnagrafiDitte_Collection GetCollection()
		{
			return (AS_ImprontaInf_AnagrafiDitte.GetByDataReader(this.GetSqlCommand()));
		}
		/// <summary>
        /// Restituisce una collection di oggetti del tipo AS_ImprontaInf_AnagrafiDitte_Collection impaginata e utilizzando i filtri su dati impostati
        /// </summary>
        /// <param name="numPagina">Numero di pagina. Se assume il valore null, restituisce la prima pagina della paginazione.</param>
        /// <param name="dimPagina">Dimensione pagina (numero di righe da estrarre)</param>
        /// <param name="ordineGriglia">Ordinamento risultati (uguale a "ORDER BY"). Impostare null oppure empty string per non avere ordinamento</param>
		/// <returns>AS_ImprontaInf_AnagrafiDitte_Collection</returns>		
		public AS_ImprontaInf_AnagrafiDitte_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
			return (AS_ImprontaInf_AnagrafiDitte.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia)));
		}
	}
}
