/*
 * Converts category document-body field associations between DB.As_CategorieDocumentiCorpo records
 * and ClsAsCategorieDocumentiCorpo objects, then validates and saves them. The DB side stores
 * yes/no flags as "S"/"N" strings, and the object side holds them as bools, converting in both
 * directions. Loading goes from a DB collection through GetDB for each row into a
 * ClsAsCategorieDocumentiCorpo_Collection. Saving runs the other way: each item goes through
 * ValorizzaRecordByDB, and the DB collection is saved only after Valida passes. Valida checks the
 * category's document type and grouping class and each linked field's type, then uses
 * ValidaEsistenzaMappatura to check that the document type's fields are covered. Static members
 * report errors with senderStatico, and instance members use senderPerGestore.
 */
using System;
using System.Collections.Generic;
using Utility;


namespace GestoreFramework
{
	public class ClsAsCategorieDocumentiCorpo : Cls_Base
	{

		#region "Variabili x Classe"
		/// <summary>
		/// Shared by every instance and caller. GetAllCollection, GetByCodiceCategoria and GetDB
		/// pass it as the sender when they report errors, so it must be assigned before those
		/// static calls if the messages need a sender.
		/// </summary>
		public static object senderStatico;
		/// <summary>
		/// Combined with each method's name through GetChiamante to build the caller label that
		/// goes with error messages.
		/// </summary>
		private const string NomeClasse = "ClsAsCategorieDocumentiCorpo";
		#endregion

		#region "Costruttori"

		public ClsAsCategorieDocumentiCorpo() { }
		
		/// <summary>
		/// The sender is handed to Cls_Base. The instance methods below report their errors with
		/// senderPerGestore.
		/// </summary>
		public ClsAsCategorieDocumentiCorpo(object sender) : base(sender) { }

		#endregion

		#region Attributi

		/// <summary>
		/// CategoriaDescrizione, CategoriaTipo and CategoriaLunghezza describe the category-side
		/// field. Valida passes them to ConfrontaCampiTipo together with Tipo and Lunghezza to
		/// check that the two sides are compatible.
		/// </summary>
		private string _CategoriaDescrizione;
		private string _CategoriaTipo;
		private short? _CategoriaLunghezza;
		private string _Descrizione;
		private string _Tipo;
		private short? _Lunghezza;
		/// <summary>
		/// Every bool field below is written to the DB as "S" or "N". On load, only an exact "S"
		/// becomes true.
		/// </summary>
		private bool _ProgressivoNumerico;
		private bool _ProgressivoDataDa;
		private bool _ProgressivoDataA;
		private string _DescrizioneTabellaBase;
		private int? _CodScheda;
		private int? _NumCampo;
		private int? _CodGruppo;
		private int? _CodCategoria;
		private int? _CodCampoCategoria;
		private int? _CodCampoTipoDocumento;
		/// <summary>
		/// Maps to the DB column Expr10. When it has a value, this category field is linked to that
		/// document-type field. Valida and ValidaEsistenzaMappatura both test it.
		/// </summary>
		private int? _TipiDocumento_CodCampo;
		private int? _CodTipoDocumento;
		private bool _CampoDiSistema;
		private bool _Visibile;
		private bool _CampoRottura;
		private bool _Obbligatorio;
		private bool _CampoControlloProgrLottoPrecedenti;
		private string _CodiceMetadatoSolrilin;
		private bool _DataInizioValiditaDocumenti;
		private bool _DataFineValiditaDocumenti;
		private int? _CodCampo;
		private string _Nome;
		private string _ValDefault;
		private bool _CampoAggiuntivo;
		private bool _Univoco;
		private bool _CampoCategoriaObbligatorio;
		private string _Metadato;
		private bool _NascondiAdUtente;
		private int? _CodTabella;
		private int? _Posizione;
		private bool _ChiavePrimaria;
		private bool _ammettiSpazio;
		private bool _IsNew;
		#endregion

		#region Get Set

		public string CategoriaDescrizione
		{
			get { return _CategoriaDescrizione; }
			set { _CategoriaDescrizione = value; }
		}

		public string CategoriaTipo
		{
			get { return _CategoriaTipo; }
			set { _CategoriaTipo = value; }
		}

		/// <summary>
		/// ValidaEsistenzaMappatura reads this with .Value whenever several items map to the same
		/// alphanumeric document-type field, so in that case it must not be null.
		/// </summary>
		public short? CategoriaLunghezza
		{
			get { return _CategoriaLunghezza; }
			set { _CategoriaLunghezza = value; }
		}

		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}

		public string Tipo
		{
			get { return _Tipo; }
			set { _Tipo = value; }
		}

		public short? Lunghezza
		{
			get { return _Lunghezza; }
			set { _Lunghezza = value; }
		}

		public bool ProgressivoNumerico
		{
			get { return _ProgressivoNumerico; }
			set { _ProgressivoNumerico = value; }
		}

		public bool ProgressivoDataDa
		{
			get { return _ProgressivoDataDa; }
			set { _ProgressivoDataDa = value; }
		}

		public bool ProgressivoDataA
		{
			get { return _ProgressivoDataA; }
			set { _ProgressivoDataA = value; }
		}

		public string DescrizioneTabellaBase
		{
			get { return _DescrizioneTabellaBase; }
			set { _DescrizioneTabellaBase = value; }
		}

		public int? CodScheda
		{
			get { return _CodScheda; }
			set { _CodScheda = value; }
		}

		public int? NumCampo
		{
			get { return _NumCampo; }
			set { _NumCampo = value; }
		}

		public int? CodGruppo
		{
			get { return _CodGruppo; }
			set { _CodGruppo = value; }
		}

		public int? CodCategoria
		{
			get { return _CodCategoria; }
			set { _CodCategoria = value; }
		}

		public int? CodCampoCategoria
		{
			get { return _CodCampoCategoria; }
			set { _CodCampoCategoria = value; }
		}

		public int? CodCampoTipoDocumento
		{
			get { return _CodCampoTipoDocumento; }
			set { _CodCampoTipoDocumento = value; }
		}

		/// <summary>
		/// Null means the item is not linked to any document-type field. Such items are skipped by
		/// the type comparison in Valida and by the FindAll in ValidaEsistenzaMappatura.
		/// </summary>
		public int? TipiDocumento_CodCampo
		{
			get { return _TipiDocumento_CodCampo; }
			set { _TipiDocumento_CodCampo = value; }
		}

		public int? CodTipoDocumento
		{
			get { return _CodTipoDocumento; }
			set { _CodTipoDocumento = value; }
		}

		public bool CampoDiSistema
		{
			get { return _CampoDiSistema; }
			set { _CampoDiSistema = value; }
		}

		public bool Visibile
		{
			get { return _Visibile; }
			set { _Visibile = value; }
		}

		public bool CampoRottura
		{
			get { return _CampoRottura; }
			set { _CampoRottura = value; }
		}

		public bool Obbligatorio
		{
			get { return _Obbligatorio; }
			set { _Obbligatorio = value; }
		}

		public bool CampoControlloProgrLottoPrecedenti
		{
			get { return _CampoControlloProgrLottoPrecedenti; }
			set { _CampoControlloProgrLottoPrecedenti = value; }
		}

		public string CodiceMetadatoSolrilin
		{
			get { return _CodiceMetadatoSolrilin; }
			set { _CodiceMetadatoSolrilin = value; }
		}

		public bool DataInizioValiditaDocumenti
		{
			get { return _DataInizioValiditaDocumenti; }
			set { _DataInizioValiditaDocumenti = value; }
		}

		public bool DataFineValiditaDocumenti
		{
			get { return _DataFineValiditaDocumenti; }
			set { _DataFineValiditaDocumenti = value; }
		}

		public int? CodCampo
		{
			get { return _CodCampo; }
			set { _CodCampo = value; }
		}

		public string Nome
		{
			get { return _Nome; }
			set { _Nome = value; }
		}

		public string ValDefault
		{
			get { return _ValDefault; }
			set { _ValDefault = value; }
		}

		public bool CampoAggiuntivo
		{
			get { return _CampoAggiuntivo; }
			set { _CampoAggiuntivo = value; }
		}

		public bool Univoco
		{
			get { return _Univoco; }
			set { _Univoco = value; }
		}

		public bool CampoCategoriaObbligatorio
		{
			get { return _CampoCategoriaObbligatorio; }
			set { _CampoCategoriaObbligatorio = value; }
		}

		public string Metadato
		{
			get { return _Metadato; }
			set { _Metadato = value; }
		}

		public bool NascondiAdUtente
		{
			get { return _NascondiAdUtente; }
			set { _NascondiAdUtente = value; }
		}

		public int? CodTabella
		{
			get { return _CodTabella; }
			set { _CodTabella = value; }
		}

		public int? Posizione
		{
			get { return _Posizione; }
			set { _Posizione = value; }
		}

		public bool ChiavePrimaria
		{
			get { return _ChiavePrimaria; }
			set { _ChiavePrimaria = value; }
		}

		public bool ammettiSpazio
		{
			get { return _ammettiSpazio; }
			set { _ammettiSpazio = value; }
		}
		#endregion

		#region ClsAs_CategorieDocumentiCorpo

		/// <summary>
		/// Builds the DB record from this object's values. Each bool becomes "S" when true and "N"
		/// when false, and TipiDocumento_CodCampo goes into Expr10. DescrizioneTabellaBase is
		/// copied as held, so it includes any " ( gruppo n )" suffix that GetDB added. On any
		/// exception it reports a blocking error and returns null, and Salva then adds that null to
		/// the collection it saves.
		/// </summary>
		public DB.As_CategorieDocumentiCorpo ValorizzaRecordByDB()
		{
			string NomeFunzione = "ValorizzaRecordByDB";
			string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
			try
			{
				
				return new DB.As_CategorieDocumentiCorpo
					   {
						   CategoriaDescrizione = this.CategoriaDescrizione,
						   CategoriaTipo = this.CategoriaTipo,
						   CategoriaLunghezza = this.CategoriaLunghezza,
						   Descrizione = this.Descrizione,
						   Tipo = this.Tipo,
						   Lunghezza = this.Lunghezza,
						   ProgressivoNumerico = this.ProgressivoNumerico ? "S" : "N",
						   ProgressivoDataDa = this.ProgressivoDataDa ? "S" : "N",
						   ProgressivoDataA = this.ProgressivoDataA ? "S" : "N",
						   CodScheda = this.CodScheda,
						   DescrizioneTabellaBase = this.DescrizioneTabellaBase,
						   NumCampo = this.NumCampo,
						   CodGruppo = this.CodGruppo,
						   CodCategoria = this.CodCategoria,
						   CodCampoCategoria = this.CodCampoCategoria,
						   CodCampoTipoDocumento = this.CodCampoTipoDocumento,
						   Expr10 = this.TipiDocumento_CodCampo,
						   CodTipoDocumento = this.CodTipoDocumento,
						   CampoDiSistema = this.CampoDiSistema ? "S" : "N",
						   Visibile = this.Visibile ? "S" : "N",
						   CampoRottura = this.CampoRottura ? "S" : "N",
						   Obbligatorio = this.Obbligatorio ? "S" : "N",
						   CampoControlloProgrLottoPrecedenti = this.CampoControlloProgrLottoPrecedenti ? "S" : "N",
						   CodiceMetadatoSolrilin = this.CodiceMetadatoSolrilin,
						   DataInizioValiditaDocumenti = this.DataInizioValiditaDocumenti ? "S" : "N",
						   DataFineValiditaDocumenti = this.DataFineValiditaDocumenti ? "S" : "N",
						   CodCampo = this.CodCampo,
						   Nome = this.Nome,
						   ValDefault = this.ValDefault,
						   CampoAggiuntivo = this.CampoAggiuntivo ? "S" : "N",
						   Univoco = this.Univoco ? "S" : "N",
						   CampoCategoriaObbligatorio = this.CampoCategoriaObbligatorio ? "S" : "N",
						   Metadato = this.Metadato,
						   NascondiAdUtente = this.NascondiAdUtente ? "S" : "N",
						   CodTabella = this.CodTabella,
						   Posizione = this.Posizione,
						   ChiavePrimaria = this.ChiavePrimaria ? "S" : "N",
						   ammettiSpazio = this.ammettiSpazio ? "S" : "N",						   
					   };
			}
			catch (Exception ex)
			{
				// This is an instance method, so it reports through senderPerGestore rather than
				// the static sender.
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
				return null;
			}
		}

		/// <summary>
		/// Loads every row and converts each one with GetDB, keeping the order the DB collection
		/// returns. A null DB collection gives an empty result. An exception gives null, so callers
		/// must tell "no rows" apart from "failed".
		/// </summary>
		public static ClsAsCategorieDocumentiCorpo_Collection GetAllCollection()
		{
			string NomeFunzione = "GetAllCollection";
			string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
			try
			{
				DB.As_CategorieDocumentiCorpo_Collection tmpColl = DB.As_CategorieDocumentiCorpo.GetAllCollection();

				ClsAsCategorieDocumentiCorpo_Collection Risultato = new ClsAsCategorieDocumentiCorpo_Collection();
				
				// When a single row fails inside GetDB, that row is added as null; the loop does
				// not stop.
				if (tmpColl != null)
				{
					foreach (DB.As_CategorieDocumentiCorpo tmp in tmpColl)
					{
						Risultato.Add(GetDB(tmp));
					}
				}

				return Risultato;
			}
			catch (Exception ex)
			{
				// A static context has no instance sender, so the shared senderStatico is used.
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
				return null;
			}
		}

		/// <summary>
		/// Copies a DB record into a new business object. A flag is true only when its string
		/// equals "S", so "N", null or lowercase "s" all give false. On an exception the error is
		/// reported and null is returned.
		/// </summary>
		private static ClsAsCategorieDocumentiCorpo GetDB(DB.As_CategorieDocumentiCorpo t)
		{
			string NomeFunzione = "GetDB";
			string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
			try
			{
				ClsAsCategorieDocumentiCorpo Risultato = new ClsAsCategorieDocumentiCorpo();
	
				Risultato.CategoriaDescrizione = t.CategoriaDescrizione;
				Risultato.CategoriaTipo = t.CategoriaTipo;
				Risultato.CategoriaLunghezza = t.CategoriaLunghezza;
				Risultato.Descrizione = t.Descrizione;
				Risultato.Tipo = t.Tipo;
				Risultato.Lunghezza = t.Lunghezza;
				Risultato.ProgressivoNumerico = t.ProgressivoNumerico == "S" ? true : false;
				Risultato.ProgressivoDataDa =t.ProgressivoDataDa == "S" ? true : false ;
				Risultato.ProgressivoDataA =t.ProgressivoDataA == "S" ? true : false ;
				Risultato.CodScheda = t.CodScheda;
				Risultato.DescrizioneTabellaBase = t.DescrizioneTabellaBase;
				// Adds the group number to the display text. For example, "Fatture" with CodGruppo
				// 3 becomes "Fatture ( gruppo 3 )". A null description with group 3 becomes " (
				// gruppo 3 )" because concatenation treats null as empty.
				if (t.CodGruppo.HasValue)
				{
					Risultato.DescrizioneTabellaBase = Risultato.DescrizioneTabellaBase + " ( gruppo " + t.CodGruppo.Value.ToString() + " )";
				}
				Risultato.NumCampo = t.NumCampo;
				Risultato.CodGruppo = t.CodGruppo;
				Risultato.CodCategoria = t.CodCategoria;
				Risultato.CodCampoCategoria = t.CodCampoCategoria;
				Risultato.CodCampoTipoDocumento = t.CodCampoTipoDocumento;
				// Expr10 is the DB column name for the linked document-type field code, the
				// reverse of the mapping in ValorizzaRecordByDB.
				Risultato.TipiDocumento_CodCampo = t.Expr10;
				Risultato.CodTipoDocumento = t.CodTipoDocumento;
				Risultato.CampoDiSistema = t.CampoDiSistema == "S" ? true : false ;
				Risultato.Visibile = t.Visibile == "S" ? true : false ;
				Risultato.CampoRottura = t.CampoRottura == "S" ? true : false ;
				Risultato.Obbligatorio = t.Obbligatorio == "S" ? true : false  ;
				Risultato.CampoControlloProgrLottoPrecedenti = t.CampoControlloProgrLottoPrecedenti == "S" ? true : false ;
				Risultato.CodiceMetadatoSolrilin = t.CodiceMetadatoSolrilin;
				Risultato.DataInizioValiditaDocumenti = t.DataInizioValiditaDocumenti == "S" ? true : false ;
				Risultato.DataFineValiditaDocumenti = t.DataFineValiditaDocumenti == "S" ? true : false;
				Risultato.CodCampo = t.CodCampo;
				Risultato.Nome = t.Nome;
				Risultato.ValDefault = t.ValDefault;
				Risultato.CampoAggiuntivo = t.CampoAggiuntivo == "S" ? true : false;
				Risultato.Univoco = t.Univoco == "S" ? true : false ;
				Risultato.CampoCategoriaObbligatorio = t.CampoCategoriaObbligatorio == "S" ? true : false ;
				Risultato.Metadato = t.Metadato;
				Risultato.NascondiAdUtente = t.NascondiAdUtente == "S" ? true : false ;
				Risultato.CodTabella = t.CodTabella;
				Risultato.Posizione = t.Posizione;
				Risultato.ChiavePrimaria = t.ChiavePrimaria == "S" ? true : false ;
				Risultato.ammettiSpazio = t.ammettiSpazio == "S" ? true : false ;
				return Risultato;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
				return null;
			}
		}
		/// <summary>
		/// Works like GetAllCollection, but loads only the rows for one category.
		/// bVisualizzaCampoSistema is passed to the DB query unchanged. It returns an empty
		/// collection when the DB returns null, and null on an exception.
		/// </summary>
		public static ClsAsCategorieDocumentiCorpo_Collection GetByCodiceCategoria(int codiceCategoria, bool bVisualizzaCampoSistema)
		{
			string NomeFunzione = "GetAllCollection";
			string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
			try
			{
				DB.As_CategorieDocumentiCorpo_Collection tmpColl = DB.As_CategorieDocumentiCorpo.GetByCodiceCategoria(codiceCategoria, bVisualizzaCampoSistema);

				ClsAsCategorieDocumentiCorpo_Collection Risultato = new ClsAsCategorieDocumentiCorpo_Collection();
				
				if (tmpColl != null)
				{
					foreach (DB.As_CategorieDocumentiCorpo tmp in tmpColl)
					{
						Risultato.Add(GetDB(tmp));
					}
				}

				return Risultato;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
				return null;
			}
		}

		/// <summary>
		/// Converts every item to a DB record first, then prepares the category, validates, and
		/// saves only when validation passes. When validation fails it returns false with Err left
		/// empty. The reason is reported through the message handler, because Valida is called with
		/// bstampaErrore true. Err is filled only by the DB Save call.
		/// </summary>
		public bool Salva(ClsAsCategorieDocumentiCorpo_Collection collCampiAss,
						  int codiceCategoria,
						  int codTipoDocumento,
						  string codClasseRaggruppamento,
						  bool bRendiCampiObbligatoriIncategoria,
						  out string Err)
		{
			Err = "";
			// The records are built before validation, so conversion errors are reported even when
			// validation later fails.
			DB.As_CategorieDocumentiCorpo_Collection tmpCollRecDb = new DB.As_CategorieDocumentiCorpo_Collection();
			foreach (ClsAsCategorieDocumentiCorpo tmp in collCampiAss)
			{
				tmpCollRecDb.Add(tmp.ValorizzaRecordByDB());
			}
			// When the category does not exist yet, a new one is created and marked IsNew with the
			// requested code. It exists only as input for Valida; this method does not save it.
			ClsCategorieAs tmpCategoria = ClsCategorieAs.GetByCodCategoria(codiceCategoria);
			if (tmpCategoria == null)
			{
				tmpCategoria = new ClsCategorieAs();
				tmpCategoria.IsNew = true;
				tmpCategoria.CodCategoria = codiceCategoria;
			}
			// Overwrites the stored values with the ones passed in, so Valida checks what is about
			// to be saved rather than what the category held before.
			tmpCategoria.CodClasseRaggruppamento = codClasseRaggruppamento;
			tmpCategoria.CodTipoDocumento = codTipoDocumento;

			string Err1 = "";
			if (Valida(tmpCategoria, collCampiAss, codClasseRaggruppamento, out Err1, true))
			{
				// The DB collection saves all records for the category and document type. Its
				// result and error text become this method's result.
				return tmpCollRecDb.Save(codiceCategoria, codTipoDocumento, codClasseRaggruppamento,bRendiCampiObbligatoriIncategoria, out Err);
			}
			else
			{
				return false;
			}

		}

		/// <summary>
		/// Runs its checks in a fixed order and returns false at the first one that fails, setting
		/// erroreRet and, when bstampaErrore is true, raising a blocking error. The
		/// type-compatibility step gathers every mismatch before failing. An exception, for example
		/// from a null categoriaAssociata, is caught and returned as false with the exception text.
		/// </summary>
		public bool Valida(ClsCategorieAs categoriaAssociata,
						   ClsAsCategorieDocumentiCorpo_Collection collCampiAss,
						   string codClasseRaggruppamento,
						   out string erroreRet,
						   bool bstampaErrore )
		{
			string NomeFunzione = "Valida";

			string Chiamante = GetChiamante(NomeClasse, NomeFunzione);
			try
			{

				erroreRet = "";
				// A document type of 0 skips every other check and the association counts as
				// valid. A null document type is not equal to 0 and goes on to the next checks.
				if (categoriaAssociata.CodTipoDocumento == 0)
				{
					return true;
				}

				// This loop needs only one linked item to pass. An empty collection, or one with
				// no links at all, fails here. Whether every document-type field is covered is
				// checked later by ValidaEsistenzaMappatura.
				bool bTipoDocumentoTutto = false;
				foreach (ClsAsCategorieDocumentiCorpo tmpCampoD in collCampiAss)
				{
					if (tmpCampoD.TipiDocumento_CodCampo.HasValue)
					{
						bTipoDocumentoTutto = true;
						break;
					}
				}

				if (!bTipoDocumentoTutto)
				{
					erroreRet = "Attenzione non sono stati collegati tutti i campi previsti per il tipo documento associato alla categoria";
                    if (bstampaErrore)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, erroreRet, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    }
					return false;
				}

				// The document type cannot be 0 at this point, so an empty or null grouping class
				// always fails here, including when the document type is null.
				if (string.IsNullOrEmpty(codClasseRaggruppamento))
				{
					if (categoriaAssociata.CodTipoDocumento != 0)
					{
						erroreRet = "Inserire la classe raggruppamento.";
						if (bstampaErrore)
						{
							GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, erroreRet, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
						}
						return false;
					}
				}
				// Reached only with a non-empty grouping class. A null document type stops here
				// before .Value is read below.
				if (categoriaAssociata.CodTipoDocumento == null)
				{
					erroreRet = "Codice tipo Documento obbligatorio.";
                    if (bstampaErrore)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, erroreRet, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    }
					return false;
				}
				// A document type that does not exist gets the same message as a missing one.
				TestaTipoDocumento tipoDoc = TestaTipoDocumento.GetByPk(categoriaAssociata.CodTipoDocumento.Value);
				if (tipoDoc == null)
				{
					erroreRet = "Codice tipo Documento obbligatorio.";
                    if (bstampaErrore)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, erroreRet, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    }
					return false;
				}

				// A document type that allows progressive checks needs the grouping class stored
				// on the category itself. In Salva that value was already set from
				// codClasseRaggruppamento.
				if ((tipoDoc.AmmetteControlloProgressivi == true) && (string.IsNullOrEmpty(categoriaAssociata.CodClasseRaggruppamento)))
				{
					erroreRet = "Codice Classe Raggruppamento obbligatorio.";
                    if (bstampaErrore)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, erroreRet, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
                    }
					return false;
				}


				// Every linked item is compared, and each mismatch adds its own line, so the user
				// sees all the incoherent pairs at once.
				string msgEsisteCoerenza = string.Empty;
				foreach (ClsAsCategorieDocumentiCorpo tmpCampoCategoria in collCampiAss)
				{
					if (tmpCampoCategoria.TipiDocumento_CodCampo.HasValue)
					{
						string msgErrore = "";
						if (!Utility.ClsUtilityCompareCampi.ConfrontaCampiTipo(tmpCampoCategoria.CategoriaDescrizione,
																			   tmpCampoCategoria.CategoriaTipo,
																			   tmpCampoCategoria.CategoriaLunghezza,
																			   tmpCampoCategoria.Tipo,
																			   tmpCampoCategoria.Lunghezza,
																			   out msgErrore))
						{
							msgEsisteCoerenza = msgEsisteCoerenza + msgErrore + Environment.NewLine;
						}
					}
				}

				if (msgEsisteCoerenza != string.Empty)
				{
					erroreRet = "Attenzione associazioni non coerenti:" + Environment.NewLine + msgEsisteCoerenza;
					if (bstampaErrore)
					{
						GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, erroreRet, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
					}
					return false;
				}


				// This check runs only after the type comparison finds no mismatch. The result
				// comes from the returned message, not the bool.
				msgEsisteCoerenza = string.Empty;
				ValidaEsistenzaMappatura(categoriaAssociata, collCampiAss, out msgEsisteCoerenza);
				if (msgEsisteCoerenza != string.Empty)
				{
					erroreRet = "Attenzione associazioni non coerenti:" + Environment.NewLine + msgEsisteCoerenza;
					if (bstampaErrore)
					{
						GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, erroreRet, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
					}
					return false;
				}


				return true;
			}
			catch (Exception ex)
			{
				// A null caller label is passed here, unlike the other error reports in this
				// method.
				erroreRet = ex.ToString();
				if (bstampaErrore)
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, null, erroreRet, ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
				}
				return false;
			}
		}

		

        /// <summary>
        /// Walks every field of the category's document type and counts how many items map to it
        /// through TipiDocumento_CodCampo. No match is an error. A single match is accepted.
        /// Several matches are allowed only for an alphanumeric field whose length is at least the
        /// sum of the category lengths. All problems are collected in errore, one per line, and any
        /// problem returns false. categoriaAssociata.CodTipoDocumento must have a value. When the
        /// lookup returns null, the result is true with an empty message.
        /// </summary>
        public static bool ValidaEsistenzaMappatura(ClsCategorieAs categoriaAssociata, ClsAsCategorieDocumentiCorpo_Collection collCampiAss, out string errore)
        {
            bool bRisultato = true;

            CorpoTipoDocumento_Collection collCampiTipoDocumento = new CorpoTipoDocumento_Collection();
            errore = string.Empty;
            collCampiTipoDocumento = CorpoTipoDocumento.GetByCodTipoDocumento(categoriaAssociata.CodTipoDocumento.Value);
            if (collCampiTipoDocumento != null)
            {
                foreach (CorpoTipoDocumento tmpCampoTipoDocumento in collCampiTipoDocumento)
                {
                    // Items whose link is null never match a field, so they do not count toward
                    // any field.
                    List<ClsAsCategorieDocumentiCorpo> tmpCampiAssCat = collCampiAss.FindAll(x => x.TipiDocumento_CodCampo == tmpCampoTipoDocumento.CodCampo);
                    if (tmpCampiAssCat != null)
                    {
                        if (tmpCampiAssCat.Count == 0)
                        {
                            errore = errore + "Campo Tipo documento " + tmpCampoTipoDocumento.Descrizione + " non associato" + Environment.NewLine;
                            bRisultato = false;
                        }
                        if (tmpCampiAssCat.Count > 1)
                        {
                            // Several category fields can share one alphanumeric field, as long as
                            // their combined length fits. Any other type accepts only one mapping.
                            if (tmpCampoTipoDocumento.Tipo == Utility.Tipo.GetAlfanumerico())
                            {
                                Int32 SommaLunghezzeCampiCategoria = 0;
                                foreach (ClsAsCategorieDocumentiCorpo tmpCampoCatDoc in tmpCampiAssCat)
                                {
                                    // Example: category lengths 10 and 15 sum to 25. A document
                                    // field of length 20 fails; one of length 30 passes.
                                    SommaLunghezzeCampiCategoria = SommaLunghezzeCampiCategoria + Convert.ToInt32(tmpCampoCatDoc.CategoriaLunghezza.Value);
                                }
                                Int32? LunghezzaCampoTipoDoc = tmpCampoTipoDocumento.Lunghezza;
                                // This compares an int with an int?. When the document field has
                                // no length the comparison is false, so no length error is added.
                                if (SommaLunghezzeCampiCategoria > LunghezzaCampoTipoDoc)
                                {

                                    errore = errore + "Campo Tipo documento " + tmpCampoTipoDocumento.Descrizione + "  associato a più campi. La lunghezza del campo: '" + tmpCampoTipoDocumento.Descrizione + "' (  " + tmpCampoTipoDocumento.Lunghezza + " ) è inferiore alla somma delle lunghezze dei campi a cui è associata." + Environment.NewLine;
                                    bRisultato = false;
                                }
                            }
                            else
                            {

                                errore = errore + "Campo Tipo documento " + tmpCampoTipoDocumento.Descrizione + "  associato a più campi" + Environment.NewLine;
                                bRisultato = false;
                            }
                        }
                    }
                    else
                    {
                        errore = errore + "Campo Tipo documento " + tmpCampoTipoDocumento.Descrizione + " non associato" + Environment.NewLine;
                        bRisultato = false;
                    }
                }
            }
            return bRisultato;
        }
		#endregion
	}

	/// <summary>
	/// A list of associations that also holds a row total for paging. Neither loader in this file
	/// sets that total, so it stays 0 on the collections they return.
	/// </summary>
	[Serializable()]
	public class ClsAsCategorieDocumentiCorpo_Collection : List<ClsAsCategorieDocumentiCorpo>
	{
        /// <summary>
        /// Backing field for TotaleRighePerPaginazione. It is independent of Count, and nothing in
        /// this file assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

	}
}
