/*
 * Maps rows of the Tabelle table to clsTabelle objects and back. GetTabelleGestitiByDB turns a
 * database record, whose flags are stored as "S"/"N" text, into an object with booleans.
 * ValorizzaRecordTabelleGestitiByDB builds a new record from the current fields, and Insert,
 * Update and Delete each start from it. Lookups work by primary key (instance or static), over the
 * whole table sorted by description, or for a list of codes kept in the caller's order. Every
 * method catches exceptions, reports them as grave errors and returns null or 0.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Utility;
using GestoreMessaggi;

namespace GestoreFramework
{
	public class clsTabelle : Cls_Base
	{
		private const string NomeClasse = "clsTabelle";
		/// <summary>
		/// Used as the sender only by the error report in GetTabelleGestitiByDB.
		/// </summary>
		private static object senderStatico;

		private int? codice;
		private string descrizione;
        private bool caricamentoAutomaticoDatiInCategorie;
        private bool generale;
        private bool schedulazione;
		private string _CodiceOggettoBus;
		private string _IdentificativoAssociazioneMultipla;

		public clsTabelle()
		{
		}

		public clsTabelle(object sender)
			: base(sender)
		{
		}

		#region proprietà
		public int? Codice
		{
			get { return codice; }
			set { codice = value; }
		}

		public string Descrizione
		{
			get { return descrizione; }
			set { descrizione = value; }
		}

		public bool CaricamentoAutomaticoDatiInCategorie
		{
			get { return caricamentoAutomaticoDatiInCategorie; }
			set { caricamentoAutomaticoDatiInCategorie = value; }
		}

		public bool Generale
		{
			get { return generale; }
			set { generale = value; }
		}
		public bool Schedulazione
		{
			get { return schedulazione; }
			set { schedulazione = value; }
		}
		public string CodiceOggettoBus
		{
			get { return _CodiceOggettoBus; }
			set { _CodiceOggettoBus = value; }
		}
		public string IdentificativoAssociazioneMultipla
		{
			get { return _IdentificativoAssociazioneMultipla; }
			set { _IdentificativoAssociazioneMultipla = value; }
		}
		#endregion

		#region metodi che lavorano su DB
		/// <summary>
		/// Static so both the instance and the static lookups can share it; it uses the
		/// parameterless constructor, so the objects it returns carry no sender of their own.
		/// </summary>
		private static clsTabelle GetTabelleGestitiByDB(DB.Tabelle tipoDB)
		{
			string NomeMetodo = "GetTabelleGestitiByDB";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				clsTabelle tmp = new clsTabelle();
				// Only the exact text "S" yields true; every other column value, null included,
				// gives false.
				tmp.generale = tipoDB.Generale == "S" ? true : false;
				tmp.schedulazione = tipoDB.Schedulazione == "S" ? true : false;
				tmp.caricamentoAutomaticoDatiInCategorie = tipoDB.CaricamentoAutomaticoDatiInCategorie == "S";
				tmp.descrizione = tipoDB.Descrizione;
				tmp.codice = tipoDB.Codice;
				tmp.CodiceOggettoBus = tipoDB.CodiceOggettoBus;
				tmp.IdentificativoAssociazioneMultipla = tipoDB.IdentificativoAssociazioneMultipla;
				
				return tmp;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return null;
			}
		}

		/// <summary>
		/// Builds a new record on each call, so Insert, Update and Delete always send the field
		/// values as they are at that moment.
		/// </summary>
		private DB.Tabelle ValorizzaRecordTabelleGestitiByDB()
		{
			string NomeMetodo = "ValorizzaRecordTabelleGestitiByDB";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				DB.Tabelle tmp = new DB.Tabelle();

                tmp.Generale = generale ? "S" : "N";
                tmp.CaricamentoAutomaticoDatiInCategorie = caricamentoAutomaticoDatiInCategorie ? "S" : "N";
				tmp.CodiceOggettoBus = CodiceOggettoBus;
				tmp.Schedulazione = schedulazione ? "S" : "N";
				tmp.Codice = codice;
				tmp.Descrizione = descrizione;
				tmp.IdentificativoAssociazioneMultipla = IdentificativoAssociazioneMultipla;

				return tmp;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return null;
			}
		}

		/// <summary>
		/// Returns null both when no row has the given key and when the lookup throws.
		/// </summary>
		public clsTabelle GetByPK(object codiceTabella)
		{
			string NomeMetodo = "GetByPK";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				DB.Tabelle tabellaPk = DB.Tabelle.GetByPk(codiceTabella);
				return tabellaPk != null ? GetTabelleGestitiByDB(tabellaPk) : null;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return null;
			}
		}

		/// <summary>
		/// Same as GetByPK but callable without an instance; having no instance sender, it reports
		/// errors with an empty string as sender.
		/// </summary>
		public static clsTabelle GetByPKStatic(object codiceTabella)
		{
			string NomeMetodo = "GetByPKStatic";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				DB.Tabelle tabellaPk = DB.Tabelle.GetByPk(codiceTabella);
				return tabellaPk != null ? GetTabelleGestitiByDB(tabellaPk) : null;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return null;
			}
		}

		public clsTabelle_Collection GetAllCollection()
		{
			string NomeMetodo = "GetAllCollection";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

			try
			{
				clsTabelle_Collection newColl = new clsTabelle_Collection();
				// Rows come back ordered by the Descrizione column, and the collection keeps that
				// order.
				DB.Tabelle_Collection tmpColl = DB.Tabelle.GetAllCollection_Ord("Descrizione");
				foreach (DB.Tabelle rec in tmpColl)
				{
					newColl.Add(GetTabelleGestitiByDB(rec));
				}
				return newColl;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return null;
			}
		}

		/// <summary>
		/// An empty lookup result, or none at all, yields an empty collection, not null; null is
		/// returned only after an exception.
		/// </summary>
		public static clsTabelle_Collection GetTabelleByCodici(List<object> elencocodiciTabelle)
		{
			string NomeMetodo = "GetTabelleByCodici";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

			try
			{
				clsTabelle_Collection newColl = new clsTabelle_Collection();
				DB.Tabelle_Collection tmpColl = DB.Tabelle.GetTabelleByCodici(elencocodiciTabelle);
				if (tmpColl != null && tmpColl.Count > 0)
				{
					// The loop walks the requested codes rather than the query result, so the
					// output follows the caller's order; for codes [5, 2, 9] where 9 has no row,
					// the result holds the tables for 5 then 2.
					foreach (object obj in elencocodiciTabelle)
					{
                        // Each code is converted with Convert.ToInt32, so a code that cannot be
                        // converted throws and the whole call returns null; a code listed twice is
                        // added twice.
                        DB.Tabelle tabella = tmpColl.Find(x => x.Codice == Convert.ToInt32(obj));
                        if(tabella != null)
                        newColl.Add(GetTabelleGestitiByDB(tabella));
					}
				}
				return newColl;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return null;
			}
		}
		#endregion

		#region metodi che lavorano su Db delle classi generate
		/// <summary>
		/// Returns the result of the record's Insert, or 0 when an exception is caught.
		/// </summary>
		public int Insert()
		{
			string NomeMetodo = "Insert";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				DB.Tabelle tmp = ValorizzaRecordTabelleGestitiByDB();
				return tmp.Insert();
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return 0;
			}
		}
		public int Update()
		{
			string NomeMetodo = "Update";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				DB.Tabelle tmp = ValorizzaRecordTabelleGestitiByDB();
				return tmp.Update();
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return 0;
			}
		}
		/// <summary>
		/// The record sent to Delete is rebuilt from every current field, not only from the key.
		/// </summary>
		public int Delete()
		{
			string NomeMetodo = "Delete";
			string Chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				DB.Tabelle tmp = ValorizzaRecordTabelleGestitiByDB();
				return tmp.Delete();
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
				return 0;
			}
		}
		#endregion
	}

    /// <summary>
    /// A List of clsTabelle with one extra integer; the methods above never set it, so it stays 0
    /// unless a caller assigns it.
    /// </summary>
    [Serializable]
	public class clsTabelle_Collection : List<clsTabelle>
	{
		private int _totaleRighePerPaginazione;

		#region Proprietà
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
		#endregion
	}
	
}
