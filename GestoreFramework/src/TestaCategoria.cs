/*
 * Holds a category header in memory and converts it to and from DB.TestataProspettiva records. The
 * static lookups fetch records through DB.TestataProspettiva and turn each one into a
 * TestaCategoria with GetTestataDB. Update goes the other way: GetTestataDB_ByClass builds a
 * record from the current property values, and that record is saved. The three flags are stored as
 * "S" or "N" strings. Static failures are reported through ClsGestioneMessaggi as blocking errors,
 * using the shared senderStatico, and the method returns null or false instead of throwing.
 */
using System;
using DB;
using GestoreMessaggi;
using Utility;
using System.Collections.Generic;

namespace GestoreFramework
{
	///<summary>
	/// Classe che gestisce la testa delle Categorie
	///</summary>
	public class TestaCategoria:Cls_Base
	{
        public enum FieldExp { codice, Descrizione }

        /// <summary>
        /// Passed to GetChiamante together with each method's name to build the context string
        /// shown in error reports.
        /// </summary>
        private const string NomeClasse = "TestaCategoria";
        /// <summary>
        /// Static and shared by every instance; the static methods have no instance sender, so they
        /// pass this one to GeneraErrore.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Nullable, but the constructor starts it at 0 rather than null.
        /// </summary>
        private int? codice;
        private string descrizione;
        private int? cartellaCorrente;
        private int? progressivoFile;
        private bool versioning;
        private bool selected;
        /// <summary>
        /// Protocol type and series are not initialised by the constructor, so they stay null until
        /// assigned or loaded from a record.
        /// </summary>
        private string _TipoProtocollo;
        private string _SerieProtocollo;
        private bool ammettiCambioProtocollo;
        private bool documentiCriptati;
        /// <summary>
        /// Not nullable, unlike the record field it mirrors; when the record holds null,
        /// GetTestataDB leaves it at 0.
        /// </summary>
        private int _NumeroMesiValiditaDocumenti;

		#region Costruttori
		/// <summary>
		/// costruttore
		/// </summary>
		public TestaCategoria(object sender):base(sender)
		{
			// Defaults for a new header: code 0, current folder 1, file progressive 0, empty
			// description; the protocol fields and flags keep their type defaults.
			codice				 = 0;
			cartellaCorrente	 = 1;
			progressivoFile	 = 0;
			descrizione			 = string.Empty;
			// The sender also goes into the inherited senderPerGestore field, besides being passed
			// to the base constructor.
			senderPerGestore	 = sender;
		}
        #endregion

        #region proprietà

        /// <summary>
		/// codice della Categoria
		/// </summary>
        public int? Codice
        {
            get { return codice; }
            set { codice = value; }
        }

		/// <summary>
		/// descrizione della Categoria
		/// </summary>
		public string Descrizione
		{
			get{return descrizione;}
			set{descrizione=value;}
		}

        /// <summary>
        /// id della cartella corrente
        /// </summary>
        public int? CartellaCorrente
        {
            get { return cartellaCorrente; }
            set { cartellaCorrente = value; }
        }

		/// <summary>
		/// progressivo dei file
		/// </summary>
		public int? ProgressivoFile
		{
			get{return progressivoFile;}
			set{progressivoFile=value;}
		}

		/// <summary>
		/// indica se la Categoria è Versionabile oppure no
		/// </summary>
		public bool Versioning
		{
			// Stored on the record as "S" when true and "N" when false.
			get{return versioning;}
			set{ versioning=value;}
		}
		

		/// <summary>
		/// indica se la Categoria è selezionata oppure no
		/// </summary>
		public bool Selected
		{
			// Not copied to or from the record by either converter, so it exists only in memory.
			get{return selected;}
			set{selected= value;}
		}

        /// <summary>
        /// Copied unchanged to and from the record's TipoProtocollo.
        /// </summary>
        public string TipoProtocollo
        {
            get
            {
                return _TipoProtocollo;
            }
            set
            {
                _TipoProtocollo = value;
            }
        }
        public string SerieProtocollo
        {
            get
            {
                return _SerieProtocollo;
            }
            set
            {
                _SerieProtocollo = value;
            }
        }

        public bool AmmettiCambioProtocollo
        {
            get { return ammettiCambioProtocollo; }
            set { ammettiCambioProtocollo = value; }
        }

        public bool DocumentiCriptati
        {
            get { return documentiCriptati; }
            set { documentiCriptati = value; }
        }

        /// <summary>
        /// Saved even when it is 0, because GetTestataDB_ByClass always copies it onto the record.
        /// </summary>
        public int NumeroMesiValiditaDocumenti
        {
            get
            {
                return _NumeroMesiValiditaDocumenti;
            }

            set
            {
                _NumeroMesiValiditaDocumenti = value;
            }
        }
    
        #endregion

        #region metodi
        /// <summary>
        /// esegue l'update della Categoria
        /// </summary>		
        public bool Update(ref string errore)
        {
            // Update saves the current property values, including any left at their defaults. It
            // returns true on success; on failure it writes the exception text into errore and
            // returns false, without raising a message itself.
            const string NomeMetodo = "Update";
            GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // If GetTestataDB_ByClass fails, it reports a blocking error and returns null; the
                // Update call on null then throws, so this method also returns false.
                GetTestataDB_ByClass().Update();
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Only forwards the current company code and the dossier id. There is no try/catch here,
        /// so exceptions reach the caller.
        /// </summary>
        public static List<Categoria> GetListaCategorieByFascicolo(int idCodFascicolo)
        {
            return filtro.GetListaCategorieByFascicolo(ClsFramework.CodiceDitta, idCodFascicolo);
        }

        /// <summary>
        /// Returns true whether or not a match exists; a missing description sets t to null. False
        /// means an exception occurred, and t keeps the value the caller passed.
        /// </summary>
        public static bool GetByDescrizione(string descCategoria, ref TestaCategoria t)
        {
            const string NomeMetodo = "GetByDescrizione";
            string NomeContesto = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.TestataProspettiva ot = DB.TestataProspettiva.GetByDescrizione(descCategoria);
                if (ot != null)
                {
                    t = GetTestataDB(ot);
                }
                else
                {
                    t = null;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeContesto, ex.ToString(),
                            ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Returns null in three cases: no usable codes, no collection from the database, or an
        /// exception. A null array makes the foreach throw, which lands in the catch and is
        /// reported as an error.
        /// </summary>
        public static TestaCategoria_Collection GetCategorieTestataInLista(string[] codCategorie)
        {
            const string NomeMetodo = "GetCategorieTestataInLista";
            string NomeContesto = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Drops null and empty codes, e.g. {"3", null, "", "7"} becomes {"3", "7"}; if
                // every entry is dropped, the method returns null without querying.
                List<string> codCategorieNONNull = new List<string>();
                foreach (string cat in codCategorie)
                    if (!string.IsNullOrEmpty(cat))
                        codCategorieNONNull.Add(cat);

                if (codCategorieNONNull.Count == 0)
                    return null;

                codCategorie = codCategorieNONNull.ToArray();

                // True when the parameter record does not allow all categories in searches. The
                // flag goes to the query together with the login and the company code.
                Boolean visualizzaCategorieAbilitate = !ClsParametri.GetRecordParametri().VisualizzaTutteCategorieInRicerca;

                // Administrators always get false here, whatever the parameter says.
                if (ClsFramework.IsAmministratore)
                    visualizzaCategorieAbilitate = false;

                TestataProspettiva_Collection c = DB.TestataProspettiva.GetCategorieTestataInLista(codCategorie, visualizzaCategorieAbilitate, ClsFramework.Login, ClsFramework.CodiceDitta);

                TestaCategoria_Collection coll = new TestaCategoria_Collection();

                // A null result gives null, while an empty result gives an empty collection. A
                // record that fails conversion is added as a null item.
                if (c != null)
                {
                    foreach (DB.TestataProspettiva t in c)
                    {
                        coll.Add(GetTestataDB(t));
                    }

                    return coll;
                }

                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeContesto, ex.ToString(),
                            ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Restituisce il record della TestataProspettiva per l'oggetto TestaCategoria
        /// </summary>		
        private DB.TestataProspettiva GetTestataDB_ByClass()
        {
            const string NomeMetodo = "GetTestataDB";
            string NomeContesto = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Each flag becomes "S" or "N", e.g. Versioning true with DocumentiCriptati false
                // gives "S" and "N". Selected has no counterpart on the record.
                return new DB.TestataProspettiva
                {
                    CartellaCorrente = CartellaCorrente,
                    Codice = Codice,
                    Descrizione = Descrizione,
                    ProgressivoFile = ProgressivoFile,
                    Versioning = Versioning ? "S" : "N",
                    SerieProtocollo = SerieProtocollo,
                    TipoProtocollo = TipoProtocollo,
                    AmmettiCambioProtocollo = AmmettiCambioProtocollo ? "S" : "N",
                    NumeroMesiValiditaDocumenti = NumeroMesiValiditaDocumenti,
                    DocumentiCriptati = DocumentiCriptati ? "S" : "N",
                };

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeContesto, ex.ToString(),
                                    ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Restituisce l'oggetto TestaCategoria per il record della TestataProspettiva
        /// </summary>		
        private static TestaCategoria GetTestataDB(DB.TestataProspettiva t)
        {
            const string NomeMetodo = "GetTestataDB";
            string NomeContesto = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Loaded headers get a null sender, so their senderPerGestore is null too.
                TestaCategoria testata = new TestaCategoria(null);
                testata.CartellaCorrente = t.CartellaCorrente;
                testata.Codice = t.Codice;
                testata.Descrizione = t.Descrizione;
                testata.ProgressivoFile = t.ProgressivoFile;
                // Only an exact "S" means true; "N", "s", null or any other text all give false.
                testata.Versioning = t.Versioning == "S" ? true : false;
                testata.SerieProtocollo = t.SerieProtocollo;
                testata.TipoProtocollo = t.TipoProtocollo;
                testata.AmmettiCambioProtocollo = t.AmmettiCambioProtocollo == "S" ? true : false;
                // Copied only when the record has a value; a null leaves the new object's 0.
                if (t.NumeroMesiValiditaDocumenti.HasValue)
                    testata.NumeroMesiValiditaDocumenti = t.NumeroMesiValiditaDocumenti.Value;
                testata.DocumentiCriptati = t.DocumentiCriptati == "S" ? true : false;
                return testata;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeContesto, ex.ToString(),
                                    ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }


        /// <summary>
        /// Restituisce la TestaCategoria con il codice indicato
        /// </summary>		
        public static TestaCategoria GetByPk(int codCategoria)
        {
            const string NomeMetodo = "GetByPk";
            string NomeContesto = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Returns null both when no record has this code and when the lookup throws; only
                // the second case raises a blocking error.
                DB.TestataProspettiva testata = DB.TestataProspettiva.GetByPk(codCategoria);

                if (testata != null)
                {
                    return GetTestataDB(testata);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeContesto, ex.ToString(),
                                    ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Restituisce tutte le TestaCategoria ordinate per descrizione
        /// </summary>		
        public static TestaCategoria_Collection GetAllCollection()
        {
            const string NomeMetodo = "GetAllCollection";
            string NomeContesto = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The column name "Descrizione" is passed as the ordering, so the collection
                // follows the record order this returns.
                TestataProspettiva_Collection coll = DB.TestataProspettiva.GetAllCollection_Ord("Descrizione");

                TestaCategoria_Collection c = new TestaCategoria_Collection();
                // As in GetCategorieTestataInLista, a null collection gives null and an empty one
                // gives an empty TestaCategoria_Collection.
                if (coll != null)
                {
                    foreach (DB.TestataProspettiva testata in coll)
                    {
                        c.Add(GetTestataDB(testata));
                    }

                    return c;
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeContesto, ex.ToString(),
                                    ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
 


        #endregion
    }

	/// <summary>
	/// A plain list of headers with one extra paging total; the conversions above fill it with Add
	/// and never set that total.
	/// </summary>
	[Serializable]
	public class TestaCategoria_Collection : System.Collections.Generic.List<TestaCategoria>
	{
		/// <summary>
		/// Stays 0 unless a caller assigns it; nothing here relates it to Count.
		/// </summary>
		private int _totaleRighePerPaginazione;

		public TestaCategoria_Collection()
		{ 
		}

		public int TotaleRighePerPaginazione
		{
			get{return _totaleRighePerPaginazione;}
			set{_totaleRighePerPaginazione = value;}
		}

	}
}
