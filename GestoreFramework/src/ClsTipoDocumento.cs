/*
 * Loads, validates and converts the definition of a document type: a header object plus a list of
 * row (field) definitions. ValorizzaClasseTipoDocumentoByCodice fills both from the database,
 * ValidaDati checks them, and ValorizzaDB_ByClsTipoDocumento turns them back into database
 * entities for an add, view or edit operation. Boolean flags travel as "S"/"N" strings on the
 * database side and as bools on the business side. A second group of methods checks a single value
 * typed into a base-table column against that column's stored definition. Failures are reported
 * through ClsGestioneMessaggi.GeneraErrore and signalled by a false or null return rather than by
 * an exception.
 */
using AccessoDB;
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.Linq;
using TestataTipoDocumento = GestoreFramework.TestaTipoDocumento;

namespace GestoreFramework
{
    public class ClsTipoDocumento : Cls_Base
    {

		#region Variabili

		/// <summary>
		/// Passed to GetChiamante so that every error message names this class together with the
		/// method that raised it.
		/// </summary>
		private const string NomeClasse = "ClsTipoDocumento";
		/// <summary>
		/// Static methods cannot reach the instance sender, so they report errors through this
		/// field instead; it is shared by all instances and stays null until some caller assigns
		/// it.
		/// </summary>
		public static Object senderStatico;

		/// <summary>
		/// Header state read by GetTestataDB and ValidaTestaTipoDocumento; it must be set, either
		/// through the property or by loading by code, before those run.
		/// </summary>
		private TestaTipoDocumento _testaTipoDocumento;
		/// <summary>
		/// Row definitions read by GetListaCorpoByTipoDocumento and ValidaListaCorpoTipoDocumento;
		/// a null list makes both fail.
		/// </summary>
		private List<CorpoTipoDocumento> _corpoTipoDocumento;

		#endregion Variabili

		#region Costruttori

		public ClsTipoDocumento() { }

		/// <summary>
		/// Passes the sender to the base class, where it becomes senderPerGestore, the target of
		/// every instance-level error message.
		/// </summary>
		public ClsTipoDocumento(Object senderPerGestore) : base(senderPerGestore) { }

		#endregion Costruttori

		#region Proprietà

        public TestaTipoDocumento TestaTipoDocumento
        {
            get { return _testaTipoDocumento; }
            set { _testaTipoDocumento = value; }
        }

        public List<CorpoTipoDocumento> CorpoTipoDocumento
        {
            get { return _corpoTipoDocumento; }
            set { _corpoTipoDocumento = value; }
        }

		#endregion Proprietà

		#region Metodi

		/// <summary>
		/// Fills the header and the body from the database for the given code and returns true when
		/// both loads have been run.
		/// </summary>
		public bool ValorizzaClasseTipoDocumentoByCodice(int? iCodice)
        {
            //variabili
            NomeMetodo = "ValorizzaClasseTipoDocumentoByCodice";
            string strMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //valorizzo la testataTipoDocumento
                this.TestaTipoDocumento = new TestaTipoDocumento(senderPerGestore);

                // A null code and a code of 0 are treated alike: a message is raised and nothing
                // is read.
                if (iCodice == null || iCodice == 0)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, "Codice TipoDocumento nullo. ", default(Utility.ClsStrutture.enumTipoErrore));
                    return false;
                }

                this.TestaTipoDocumento = TestataTipoDocumento.GetByPk(iCodice);

                // The body comes from GetByCodice, which returns null when the database yields no
                // collection or a lookup fails; in that case the property becomes null and the
                // method still returns true.
                this.CorpoTipoDocumento = GetByCodice(iCodice);

                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }
		}

		/// <summary>
		/// Builds the header entity and the list of row entities for the given operation, returning
		/// true only when both are non-null.
		/// </summary>
		private bool ValorizzaDB_ByClsTipoDocumento(Utility.ClsStrutture.enumOperazione operazione, out DB.AS_TipiDocumento_Testata testaTipoDocumento, out List < DB.AS_TipiDocumento_Corpo > lstCorpoTipoDocumento)
        {
			// Variabili
			string strMetodo = "ValorizzaDB_ByClsTipoDocumento";
			string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

			try
            {
				// Setto gli out a null
				testaTipoDocumento = null;
				// Both out values are cleared first so that every exit path, including the catch,
				// leaves them assigned.
				lstCorpoTipoDocumento = null;

				// Valorizzo la testa del tipo documento
				testaTipoDocumento = GetTestataDB(operazione);
				// A null header means a duplicate description on add, an unsupported operation, or
				// a failed lookup; the body is then not converted at all.
				if (testaTipoDocumento == null)
					return false;

                lstCorpoTipoDocumento = GetListaCorpoByTipoDocumento();

				return lstCorpoTipoDocumento != null;
			}
			catch (Exception ex)
            {
				// Setto gli out a null
				testaTipoDocumento = null;
				lstCorpoTipoDocumento = null;

				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
				return false;
			}
		}

		/// <summary>
		/// Chooses how the header entity is obtained: a new entity for AGGIUNGERE, a fresh read for
		/// VISUALIZZAZIONE, and a read followed by overwriting the fields for MODIFICA; any other
		/// operation yields null.
		/// </summary>
		private DB.AS_TipiDocumento_Testata GetTestataDB(Utility.ClsStrutture.enumOperazione operazione)
        {
            //variabili
            string strMetodo = "GetTestataDB";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                switch (operazione)
                {
                    case Utility.ClsStrutture.enumOperazione.AGGIUNGERE:
                        // An add is refused when a header with the same description is already
                        // stored; because EsisteTipoDocumento answers false on a lookup error,
                        // such an error does not block the add.
                        if(EsisteTipoDocumento(_testaTipoDocumento.Descrizione))
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, "La tabella " + _testaTipoDocumento.Descrizione + "esiste già nel db.", Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                            return null;
                        }

						// The new key comes from GetProgressivo, and each bool flag is written as
						// "S" when true and "N" when false.
						return new DB.AS_TipiDocumento_Testata
                                        {
                                            Codice = DB.AS_TipiDocumento_Testata.GetProgressivo(),
                                            AmmetteControlloProgressivi = _testaTipoDocumento.AmmetteControlloProgressivi ? "S" : "N",
                                            Descrizione = _testaTipoDocumento.Descrizione,
                                            Obbligatorio = _testaTipoDocumento.Obbligatorio ? "S" : "N",
                                            TipoDocImprontaInf = _testaTipoDocumento.TipoDocImprontaInf,
                                            TipoProceduraSolrilin = _testaTipoDocumento.TipoProceduraSolrilin,
											LUL = _testaTipoDocumento.LUL ? "S" : "N",
                                            flgDocEasy = _testaTipoDocumento.flgDocEasy ? "S": "N",
                                            CartellaDocEasy = _testaTipoDocumento.CartellaDocEasy,
                                            ClasseDocumentaleDocEasy = _testaTipoDocumento.ClasseDocumentaleDocEasy,

                                        };
                    case Utility.ClsStrutture.enumOperazione.VISUALIZZAZIONE:
                        // The entity is read again by code, so fields changed in memory are not
                        // part of the result.
                        return DB.AS_TipiDocumento_Testata.GetByPk(_testaTipoDocumento.Codice);

                    case Utility.ClsStrutture.enumOperazione.MODIFICA:
                        // If no row is found for the code, the first field assignment throws and
                        // the catch returns null.
                        DB.AS_TipiDocumento_Testata entity = DB.AS_TipiDocumento_Testata.GetByPk(_testaTipoDocumento.Codice);
                        entity.Descrizione = _testaTipoDocumento.Descrizione;
						entity.AmmetteControlloProgressivi = _testaTipoDocumento.AmmetteControlloProgressivi ? "S" : "N";
						entity.Codice = _testaTipoDocumento.Codice;
						entity.Obbligatorio = _testaTipoDocumento.Obbligatorio ? "S" : "N";
						entity.TipoDocImprontaInf = _testaTipoDocumento.TipoDocImprontaInf;
						entity.TipoProceduraSolrilin = _testaTipoDocumento.TipoProceduraSolrilin;
                        entity.flgDocEasy = _testaTipoDocumento.flgDocEasy ? "S" : "N" ;
                        entity.CartellaDocEasy = _testaTipoDocumento.CartellaDocEasy;
                        entity.ClasseDocumentaleDocEasy = _testaTipoDocumento.ClasseDocumentaleDocEasy;
                        entity.LUL = _testaTipoDocumento.LUL ? "S" : "N";
						return entity;

					default:
                        return null;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return null;
            }
        }

        /// <summary>
        /// Answers whether a header with this description is already stored; a null, empty or
        /// whitespace-only description counts as not existing.
        /// </summary>
        private bool EsisteTipoDocumento(string descrizione)
        {
            string strMetodo = "EsisteTipoDocumento";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

			try
			{
				if (descrizione == null || descrizione.Trim().Equals(string.Empty))
					return false;

				if (DB.AS_TipiDocumento_Testata.GetByDescrizione(descrizione) == null)
				{
					return false;
				}

				return true;
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
				return false;
			}
		}


        /// <summary>
        /// Converts every in-memory row into a database row; null rows become null entries, because
        /// GetCorpoTipoDocumentoByBF returns null for them.
        /// </summary>
        private List<DB.AS_TipiDocumento_Corpo> GetListaCorpoByTipoDocumento()
        {
            //variabili
            string strMetodo = "GetListaCorpoByTipoDocumento";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                List<DB.AS_TipiDocumento_Corpo> lstCorpoTipoDocumento = new List<DB.AS_TipiDocumento_Corpo>();
                // A null body list throws here, and the catch turns that into a null result, which
                // makes ValorizzaDB_ByClsTipoDocumento return false.
                foreach (var item in this.CorpoTipoDocumento)
                {
                    DB.AS_TipiDocumento_Corpo corpoTipoDocumento = GetCorpoTipoDocumentoByBF(item);
                    lstCorpoTipoDocumento.Add(corpoTipoDocumento);
                }
                return lstCorpoTipoDocumento;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return null;
            }
        }


        /// <summary>
        /// Reads the stored rows for a document type code and converts each one into a business
        /// row.
        /// </summary>
        public CorpoTipoDocumento_Collection GetByCodice(object oCodice)
        {   
            string strMetodo = "GetByCodice";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {   
                DB.AS_TipiDocumento_Corpo_Collection corpoTipiDocumento = DB.AS_TipiDocumento_Corpo.GetByCodice(oCodice);
                // A null collection from the database is passed on as null, not as an empty
                // collection.
                if (corpoTipiDocumento != null)
                {
                    CorpoTipoDocumento_Collection nuovoCorpoTipoUserCol = new CorpoTipoDocumento_Collection();

                    foreach (DB.AS_TipiDocumento_Corpo item in corpoTipiDocumento)
                    {
                        nuovoCorpoTipoUserCol.Add(GetCorpoTipoDocumentoByDB(item));
                    }

                    return nuovoCorpoTipoUserCol;
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return null;
            }
        }

        /// <summary>
        /// Converts a database row into a business row. Each flag becomes true only for the exact
        /// string "S", so "N", null or a lowercase "s" all give false.
        /// </summary>
        private static CorpoTipoDocumento GetCorpoTipoDocumentoByDB(DB.AS_TipiDocumento_Corpo t)
        {
            string strMetodo = "GetCorpoTipoDocumentoGestitoByDB";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                if (t != null)
                {
                    return new CorpoTipoDocumento
                    {
                        CampoControlloProgrLottoPrecedenti = t.CampoControlloProgrLottoPrecedenti == "S" ? true : false,
                        CampoRottura = t.CampoRottura == "S" ? true : false,
                        CodCampo = t.CodCampo,
                        CodiceMetadatoSolrilin = t.CodiceMetadatoSolrilin,
                        CodTipoDocumento = t.CodTipoDocumento,
                        DataFineValiditaDocumenti = t.DataFineValiditaDocumenti == "S" ? true : false,
                        DataInizioValiditaDocumenti = t.DataInizioValiditaDocumenti == "S" ? true : false,
                        Descrizione = t.Descrizione,
                        Lunghezza = t.Lunghezza,
                        Obbligatorio = t.Obbligatorio == "S" ? true : false,
                        ProgressivoDataA = t.ProgressivoDataA == "S" ? true : false,
                        ProgressivoDataDa = t.ProgressivoDataDa == "S" ? true : false,
                        ProgressivoNumerico = t.ProgressivoNumerico == "S" ? true : false,
                        CodCampoObbligatorietaAlternativa = t.CodCampoObbligatorietaAlternativa,
                        AttributoDocEasy = t.AttributoDocEasy,
                        AttributoConservazione = t.AttributoConservazione,
                        AmmettiSpazio = t.AmmettiSpazio == "S" ? true : false,
                        Tipo = t.Tipo
                    };
                }
                return null;
            }
            catch (Exception ex)
            {
                // This method is static, so its errors go to senderStatico rather than to the
                // instance sender.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return null;
            }
        }

        /// <summary>
        /// The reverse of GetCorpoTipoDocumentoByDB: true flags are written as "S" and false ones
        /// as "N", while the remaining fields are copied as they stand.
        /// </summary>
        private DB.AS_TipiDocumento_Corpo GetCorpoTipoDocumentoByBF(CorpoTipoDocumento corpoBF)
        {
            string strMetodo = "GetCorpoTipoDocumentoByDB";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            // A null row maps to null; there is no try block, so an exception inside the
            // initializer reaches the caller.
            if (corpoBF == null) return null;

            var corpoTipoDocumento = new DB.AS_TipiDocumento_Corpo
            {
                CampoControlloProgrLottoPrecedenti = corpoBF.CampoControlloProgrLottoPrecedenti ? "S" : "N",
                CodCampo = corpoBF.CodCampo,
                CampoRottura = corpoBF.CampoRottura ? "S" : "N",
                CodiceMetadatoSolrilin = corpoBF.CodiceMetadatoSolrilin,
                CodTipoDocumento = corpoBF.CodTipoDocumento,
                DataFineValiditaDocumenti = corpoBF.DataFineValiditaDocumenti ? "S" : "N",
                DataInizioValiditaDocumenti = corpoBF.DataInizioValiditaDocumenti ? "S" : "N",
                Descrizione = corpoBF.Descrizione,
                Lunghezza = corpoBF.Lunghezza,
                Obbligatorio = corpoBF.Obbligatorio ? "S" : "N",
                ProgressivoDataA = corpoBF.ProgressivoDataA ? "S" : "N",
                ProgressivoDataDa = corpoBF.ProgressivoDataDa ? "S" : "N",
                ProgressivoNumerico = corpoBF.ProgressivoNumerico ? "S" : "N",
                Tipo = corpoBF.Tipo,
                CodCampoObbligatorietaAlternativa = corpoBF.CodCampoObbligatorietaAlternativa,
                AttributoDocEasy = corpoBF.AttributoDocEasy,
                AttributoConservazione = corpoBF.AttributoConservazione,
                AmmettiSpazio = corpoBF.AmmettiSpazio ? "S" : "N"
            };
            return corpoTipoDocumento;
        }

        /// <summary>
        /// Requires a non-null body with at least one row, then validates the rows in order and
        /// stops at the first one that fails.
        /// </summary>
        private bool ValidaListaCorpoTipoDocumento()
        {
            //variabili
            string strMetodo = "ValidaListaCorpoTipoDocumento";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);
            string chiave = string.Empty;
            string errore = string.Empty;

            if (this._corpoTipoDocumento == null)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, "Il corpo tabella base non può essere nullo.", Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }

            if (_corpoTipoDocumento.Count() < 1)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, "Nel corpo tabella base deve esistere almeno un record.", Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }

            foreach (var item in this._corpoTipoDocumento)
            {
                // Each row is given this instance's sender before it validates itself, so its
                // messages go to the same target as those raised here.
                item.senderPerGestore = senderPerGestore;
                if (!item.ValidaRigaCorpoTipoDocumento(out errore))
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Validates the header first and the body second; the body is checked only when the header
        /// has passed.
        /// </summary>
        public bool ValidaDati(Utility.ClsStrutture.enumOperazione operazione)
        {
            //variabili
            string strMetodo = "ValidaDati";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                if (!ValidaTestaTipoDocumento(operazione))
                {
                    return false;
                }

                if (!ValidaListaCorpoTipoDocumento())
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }
        }

        /// <summary>
        /// Requires a header whose description is neither null nor empty. Only the empty string is
        /// rejected here, so a description made of spaces passes, even though EsisteTipoDocumento
        /// trims it.
        /// </summary>
        private bool ValidaTestaTipoDocumento(Utility.ClsStrutture.enumOperazione operazione)
        {
            //variabili
            string strMetodo = "ValidaTestaTabellaBase";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            if (this._testaTipoDocumento == null)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, "La testata non può essere nulla.", Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }

            if (this._testaTipoDocumento.Descrizione == null || this._testaTipoDocumento.Descrizione.Equals(String.Empty))
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, "Il nome della tabella è un dato obbligatorio.", Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Checks a value entered for a base-table column in this order: auto-increment
        /// availability, required value, maximum length, then type; the first failure ends the
        /// check.
        /// </summary>
        public bool ValidaInserimentoRigaTabellaBase(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            string strMetodo = "ValidaInserimentoRigaTabellaBase";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                // This step fails without a message of its own when no progressive number is
                // available for an auto-increment column.
                if (!ValidaAutoIncrement(colonnaCorrente, codiceTabellaBase))
                {
                    return false;
                }
                if (!ValidaObbligatorio(colonnaCorrente))
                {
                    return false;
                }

                // The length check is skipped for null values and for columns of type "V". For
                // example, the value "ABCDE" against a stored length of 4 gives 5 > 4, so the
                // error is raised. When GetLunghezza fails it returns -1, and any non-null value
                // then fails this check.
                if (colonnaCorrente.ValorePerAlimenta != null && colonnaCorrente.Tipo != "V" && colonnaCorrente.ValorePerAlimenta.ToString().Length > GetLunghezza(colonnaCorrente, codiceTabellaBase))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, "La lunghezza massima consentita è errata.", Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                    return false;
                }
                if (!ValidaTipo(colonnaCorrente))
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }
        }

        /// <summary>
        /// Same checks as for insertion, except that the auto-increment step is not run.
        /// </summary>
        public bool ValidaModificaRigaTabellaBase(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            string strMetodo = "ValidaModificaRigaTabellaBase";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                if (!ValidaObbligatorio(colonnaCorrente))
                {
                    return false;
                }

                // A -1 from GetLunghezza means the stored column definition could not be read;
                // GetLunghezza has already reported the exception, so the method returns false
                // with no further message.
                if (GetLunghezza(colonnaCorrente, codiceTabellaBase) != -1)
                {
                    if (colonnaCorrente.ValorePerAlimenta != null && colonnaCorrente.Tipo != "V" && colonnaCorrente.ValorePerAlimenta.ToString().Length > GetLunghezza(colonnaCorrente, codiceTabellaBase))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, "La lunghezza massima consentita è errata.", Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                        return false;
                    }
                }
                else
                {
                    return false;
                }

                if (!ValidaTipo(colonnaCorrente))
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }
        }

        /// <summary>
        /// Only columns whose flag is "S" are checked; all other columns pass.
        /// </summary>
        private bool ValidaAutoIncrement(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            //variabili
            string strMetodo = "ValidaAutoIncrement";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                if (colonnaCorrente.Autoincrementante == "S")
                {
                    DB.Tabelle tabellaBase = DB.Tabelle.GetByPk(codiceTabellaBase);
                    // The base table is looked up by code so that its description and the column
                    // name can be used to ask for the next progressive number; a result of 0
                    // rejects the value, and no message is raised.
                    if (DB.EntityDinamica.GetProgressivoTabellaBase(colonnaCorrente.Nome, tabellaBase.Descrizione) == 0)
                    {
                        return false;
                    }
                    else
                    {
                        return true;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }
        }

        /// <summary>
        /// Reads the maximum length from the column definition stored in the database rather than
        /// from the column object passed in, matching the stored definition by table code and
        /// column name.
        /// </summary>
        private int GetLunghezza(CorpoTabellaBase colonnaCorrente, object codiceTabellaBase)
        {
            //variabili
            string strMetodo = "GetLunghezza";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                var colonnaOriginale = CorpoTabellaBase.GetByCodiceNomeCampo(Convert.ToInt32(codiceTabellaBase), colonnaCorrente.Nome);
                if (colonnaOriginale.Tipo == "V")
                {
                    //visto che questo è uno yes/no non andrò mai a chiamare ValidaLunghezza
                    return 0;
                }
                // Any failure to read the definition or to convert the length to Int16 falls into
                // the catch, which returns -1 as the failure marker that both row validators check
                // for.
                return Convert.ToInt16(colonnaOriginale.Lunghezza);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return -1;
            }
        }

        /// <summary>
        /// A value is required only when the column is marked required and is not auto-increment;
        /// auto-increment columns get their value from the progressive number instead.
        /// </summary>
        private bool ValidaObbligatorio(CorpoTabellaBase colonnaCorrente)
        {
            string strMetodo = "ValidaObbligatorio";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            if (colonnaCorrente.Obbligatorio == "S" && colonnaCorrente.Autoincrementante != "S")
            {
                // Both a null value and one whose text form is empty count as missing.
                if (colonnaCorrente.ValorePerAlimenta == null || colonnaCorrente.ValorePerAlimenta.ToString().Equals(string.Empty))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodoChiamante, colonnaCorrente.Nome + " - E' obbligatorio inserire un valore.", Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Static, so errors go to senderStatico. A non-empty value must match the column's type
        /// letter according to Utility.Tipo.ValidaDefaultTipo.
        /// </summary>
        private static bool ValidaTipo(CorpoTabellaBase colonnaCorrente)
        {
            string strMetodo = "ValidaTipo";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                if (colonnaCorrente.ValorePerAlimenta != null && !colonnaCorrente.ValorePerAlimenta.ToString().Equals(string.Empty))
                {
                    if (!Utility.Tipo.ValidaDefaultTipo(colonnaCorrente.Tipo, colonnaCorrente.ValorePerAlimenta.ToString()))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodoChiamante, colonnaCorrente.Nome + " - Tipo non valido. - " + Utility.Tipo.GetTipoGenericByLettera(colonnaCorrente.Tipo).Descrizione, Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                        return false;
                    }
                    return true;
                }
                else
                {
                    // A null or empty value is rejected here, with a message that shows the
                    // default value for the column's type.
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodoChiamante, colonnaCorrente.Nome + " - DEFAULT: '" + Utility.Tipo.GetValDefaultByTipo(colonnaCorrente.Tipo) + "'", Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                    return false;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }
        }

        /// <summary>
        /// Compares the length of a string with a nullable maximum. A null maximum makes .Value
        /// throw, and the catch turns that into false.
        /// </summary>
        private static bool IsLunghezzaCorretta(string strValore, short? iLunghezza)
        {
            string strMetodo = "IsLunghezzaCorretta";
            string strMetodoChiamante = GetChiamante(NomeClasse, strMetodo);

            try
            {
                if (strValore.Length > iLunghezza.Value)
                {
                    // This message is chosen by an error code, with the maximum length passed as
                    // its single parameter.
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodoChiamante, Utility.clsErrori.enumTipoErrore.ERRORE_ValoreDaInserire, Utility.ClsStrutture.enumTipoErrore.ERRORE1, new string[] { Convert.ToString(iLunghezza) });
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE1);
                return false;
            }
        }

        /// <summary>
        /// Returns "OK" when the value can be read as the given type letter; otherwise it returns
        /// an error message to display. A null type letter throws at ToUpper, and that exception is
        /// not caught here.
        /// </summary>
        private static string IsTipoCorretto(string strTipo, string p)
        {
            //controllo se il tipo assegnato sia congruo con il campo
            string strRisposta;
            switch (strTipo.ToUpper())
            {
                case "A":
                    try
                    {
                        // ToString on a string fails only when p is null, so for "A" and for
                        // unknown letters a null value is the only input that gets the message.
                        p.ToString(); strRisposta = "OK";
                    }
                    catch
                    { strRisposta = "Il valore non è di tipo stringa."; }
                    break;
                case "N":
                    try
                    {
                        // The parse follows the current culture, so for example "12,5" is accepted
                        // or rejected depending on the decimal separator; a null string converts
                        // to 0 and is reported as "OK".
                        Convert.ToDecimal(p); strRisposta = "OK";
                    }
                    catch
                    { strRisposta = "Il valore non è di tipo numerico."; }
                    break;
                case "D":
                    try
                    {
                        // The date is parsed with the current culture's formats; a null string
                        // converts to DateTime.MinValue and is reported as "OK".
                        Convert.ToDateTime(p); strRisposta = "OK";
                    }
                    catch
                    { strRisposta = "Il valore non è di tipo data."; }
                    break;
                default:
                    try
                    {
                        p.ToString(); strRisposta = "OK";
                    }
                    catch
                    { strRisposta = "Il valore non è di tipo stringa."; }
                    break;
            }

            return strRisposta;
        }

        #endregion Metodi

    }
}
