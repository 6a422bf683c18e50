/*
 * Handles the write-back and removal side of a ClsDocumento. It writes selected body-field values
 * of the loaded document back to its row in the category's dynamic table, files the saved document
 * into an automatic dossier, stores the archived file, and deletes single documents or lists of
 * documents together with their revision chain. Updates look up fields in ValoriCorpo by their
 * category field name, turn them into database values through GetListValoriCorpoCategoria, and
 * target the row with the two filters from GetFiltri. Deletion converges on the five-argument
 * CancellaDocumento, which checks blocking conditions, calls CancellaRecord and then removes older
 * revisions. The list variants reach it after switching the global company code, and restore that
 * code afterwards.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Utility;
using SytaVan;
using System.Linq;
using DB;
using GestoreFiles;
using static Utility.ClsStrutture;
using System.Timers;
using System.Net.Mail;
using GestoreMessaggi;
using static Utility.clsErrori;
using Newtonsoft.Json;

namespace GestoreFramework
{
	public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
	{
		/// <summary>
		/// Copies the extraction state held in utenteFileEstratto, dataFileEstratto and
		/// pathCartellaEstratti into the matching body fields, then saves only those three columns.
		/// Any exception returns false. This includes a category that lacks one of the three
		/// fields: List.Find then yields null and the assignment throws.
		/// </summary>
		public bool AggiornaEstrazioneFile()
		{
			try
			{
				List<ClsFiltroGenerico> filtri = GetFiltri();
				ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("UtenteFileEstratto")).Valore = utenteFileEstratto;
				ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataFileEstratto")).Valore = dataFileEstratto.ToString();
				ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFileEstratto")).Valore = pathCartellaEstratti;

				// The same three items are looked up again so that the update list carries exactly
				// the changed fields, in the order user, date, path.
				List<ClsValoriCorpoCategoria> listvalori = GetListValoriCorpoCategoria(
					new List<ValoriCorpoDocumento>
					{
						ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("UtenteFileEstratto")),
						ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataFileEstratto")),
						ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFileEstratto"))
					}
					);

				// The filters from GetFiltri restrict the update to the row with this company code
				// and document id.
				EntityDinamica.UpdateTabDinamica(Convert.ToInt32(IdCategoria), listvalori, filtri);

				// The GDPR event is written only after the update returned, because an exception
				// above jumps straight to the catch.
				ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.AggiornamentoDocumentoTask, IdCategoria.Value, idDocumento.Value, ClsStrutture.enumEventoLogNote.EstraiFile);

				return true;
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// Sets the state field and/or the object id field, always stamps the last-modification
		/// date and operator, then saves those columns in one update. Both 'ID stato doceasy' and
		/// 'ID oggetto doceasy' must exist in the category even when their flag is false. A missing
		/// one sets error to a NotDefined description and returns false before anything is written.
		/// Exceptions return false with the exception message in error.
		/// </summary>
		public bool AggiornaDocEasy(string StatoDocEasy, string IDDocEasy,bool baggiornaStato,bool bAggiornaID,ref string error)
		{
			try
			{
				List<ValoriCorpoDocumento> lstValori = new List<ValoriCorpoDocumento>();

				ValoriCorpoDocumento statoDocEasy = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID stato doceasy"));
				if (statoDocEasy == null)
				{
					error= clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NotDefined, new string[] { "ID stato doceasy", idCategoria.ToString() });
					return false;
				}
				// Only flagged fields join lstValori, so with both flags false the update touches
				// just the two modification columns.
				if(baggiornaStato)
				{ 
					statoDocEasy.Valore = StatoDocEasy;
					lstValori.Add(statoDocEasy);
				}
				ValoriCorpoDocumento idDocEasy = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID oggetto doceasy"));
				if (idDocEasy == null)
				{
					error= clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NotDefined, new string[] { "ID oggetto doceasy", idCategoria.ToString() });
					return false;
				}
				if (bAggiornaID)
				{
					idDocEasy.Valore = IDDocEasy;
					lstValori.Add(idDocEasy);
				}

				List<ClsFiltroGenerico> filtri = GetFiltri();

				ValoriCorpoDocumento dataUltimaModifica = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataUltimaModifica"));
				// DateTime.Now is stored as text in the current culture's format.
				dataUltimaModifica.Valore = DateTime.Now.ToString();
				lstValori.Add(dataUltimaModifica);

				ValoriCorpoDocumento operatoreUltimaModifica = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("OperatoreUltimaModifica"));
				operatoreUltimaModifica.Valore = ClsFramework.Login;
				lstValori.Add(operatoreUltimaModifica);

				List<ClsValoriCorpoCategoria> listvalori = GetListValoriCorpoCategoria(lstValori);
				EntityDinamica.UpdateTabDinamica(Convert.ToInt32(IdCategoria), listvalori, filtri);
				ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.AggiornamentoDocumentoTask, IdCategoria.Value, idDocumento.Value, ClsStrutture.enumEventoLogNote.InserimentoID_Stato_DocEasy);

				// For documents with isFE set, a state change is mirrored on the FE console record
				// found by category and document id. When no such record exists nothing more
				// happens, and the method still returns true.
				if (isFE && baggiornaStato)
				{
					ClsFE_Consolle FE_Consolle = new ClsFE_Consolle();
					FE_Consolle = FE_Consolle.GetByPkDocumento(idCategoria.Value, idDocumento.Value);
					if (FE_Consolle != null)
					{
						FE_Consolle.StatoDocEasy = StatoDocEasy;
						string err = "";
						FE_Consolle.Update(ref err);
					}
				}
				return true;
			}
			catch (Exception ex)
			{
				error = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Fascicolazione automatica (fascicolo, macrofascicolo, sottofascicolo)
		/// </summary>
		private void AggiornaFascicolazioneAutomatica()
		{
			// Links the saved document to a dossier chosen by the save-bus configuration. The
			// steps are: take the field values of the principal save info, ask whether automatic
			// filing applies, optionally re-check those values against two SQL date filters, and
			// get the associated dossier. The document is skipped when it is already in that
			// dossier, or when a blocking workflow does not list its category; otherwise a
			// CorpoFascicolo row is inserted. Every exception is swallowed, so filing never makes
			// the caller fail.
			try
			{
				int idWorkFlowAssociato = 0;
				string DataCreazioneDocOFiltroSQL = "";
				string DataScaricoDocOFiltroSQL = "";
				bool bStampaErrori = false;

				// Without a save bus there is no source for the filing rules, so nothing is done.
				if (BusSalvataggio == null)
				{
					return;
				}

				//Questo controllo non dovrebbe mai essere eseguito, ma va fatto altrimenti le successive non vanno in errore con NullPointerException
				if (BusSalvataggio.AziendaBus == null || BusSalvataggio.CodiceOggetto == null || BusSalvataggio.TipoOggetto == null || BusSalvataggio.Serie == null || BusSalvataggio.Registro == null)
				{
					return;
				}

				//Verifica se sono possibili verifiche per fascicolazione automatica
				Dictionary<string, string> listCampiValore = null;
				// Only the first info marked bPrincipale supplies the field values. If none is
				// marked, listCampiValore stays null and the WHERE re-check below is skipped.
				if (BusSalvataggio.ListaInfoSalvataggio != null)
				{
					foreach (ClsInfoSalvataggio info in BusSalvataggio.ListaInfoSalvataggio)
					{
						if (info.bPrincipale)
						{
							listCampiValore = info.ListCampiValore;
							break; //Forza l'uscita.
						}
					}
				}
				if (ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(BusSalvataggio.AziendaBus, BusSalvataggio.CodiceOggetto, BusSalvataggio.TipoOggetto, BusSalvataggio.Serie, BusSalvataggio.Registro, listCampiValore, out idWorkFlowAssociato, out DataCreazioneDocOFiltroSQL, out DataScaricoDocOFiltroSQL, out bStampaErrori))
				{
					//VERIFICA SE DOPO VALORIZZAZIONI
					if (!String.IsNullOrEmpty(DataCreazioneDocOFiltroSQL) && !String.IsNullOrEmpty(DataScaricoDocOFiltroSQL) && listCampiValore != null)
					{
						string result = "";
						if (!ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibileVerificaWhere(BusSalvataggio.AziendaBus, listCampiValore, DataCreazioneDocOFiltroSQL, DataScaricoDocOFiltroSQL, out result))
						{
							return;//Esce dalla funzione (non è fascicolabile automaticamente)
						}
					}

					//FASCICOLAZIONE AUTOMATICA
					int idFascicoloAssociato = 0;
					string DescrizioneFascicoloAssociato = "";
					bool bStampaMessaggioFascicoloAssociato = false;
					string filtroSQLFascicoloAssociato = "";
					// When the dossier check asks for a message
					// (bStampaMessaggioFascicoloAssociato true), no automatic insert is made.
					if (BusSalvataggio.CheckFascicoloAutomaticoAssociato(out idFascicoloAssociato, out DescrizioneFascicoloAssociato, out bStampaMessaggioFascicoloAssociato, out filtroSQLFascicoloAssociato))
					{
						if (!bStampaMessaggioFascicoloAssociato)
						{
							//Verifica se il fascicolo è stato chiuso.
							int? idfascicolo = CorpoFascicolo.GetByPk(idFascicoloAssociato, IdCategoria.Value, IdDocumento.Value).CodFascicolo;
							// A null CodFascicolo from the lookup by dossier, category and
							// document means the document is not yet in that dossier. A non-null
							// value leaves it as is, so no duplicate row is inserted.
							if (idfascicolo == null)
							{
								// The workflow id returned by FascicolazioneAutomaticaPossibile is
								// dropped here; the one stored on the dossier header decides the
								// blocking check.
								idWorkFlowAssociato = 0;

								//verifica se associato a fascicolo chiuso
								TestaFascicolo testaFas = TestaFascicolo.GetByPk(idFascicoloAssociato);
								if (testaFas != null && testaFas.idWorkFlow != null)
								{
									idWorkFlowAssociato = testaFas.idWorkFlow.Value;
								}

								if (idWorkFlowAssociato > 0)
								{
									clsWF_MTesta wfMTesta = clsWF_MTesta.GetByPk(idWorkFlowAssociato);
									// With flgBloccoFascCat set, the document is filed only if the
									// workflow lists its category. For example, a workflow whose
									// categories are 3 and 7 leaves a category-5 document unfiled,
									// while the document save itself is unaffected.
									if (wfMTesta != null && wfMTesta.flgBloccoFascCat)
									{
										List<clsWF_MTesta_Categorie> wfMTestaCat = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(idWorkFlowAssociato).FindAll(x => x.CodiceTp == idCategoria.Value);
										if (wfMTestaCat == null || wfMTestaCat.Count == 0)
										{
											return; //Esce non inserisce (ma fa il salvataggio del documento).
										}
									}
								}

								CorpoFascicolo corpoFascicolo = new CorpoFascicolo();
								corpoFascicolo.CodFascicolo = idFascicoloAssociato;
								corpoFascicolo.CodiceDitta = ClsFramework.CodiceDitta;
								corpoFascicolo.CodCategoria = IdCategoria.Value;
								corpoFascicolo.ChiaveProspettiva = IdDocumento.Value;
								// The 'S' marks the link as created by automatic filing.
								corpoFascicolo.DaFascicolazioneAutomatica = "S";
								corpoFascicolo.Insert();
							}
						}
					}

				}
			}
			catch (Exception)
			{

			}
		}

		/// <summary>
		/// Turns the document's current content into an archived file during a save. If a working
		/// copy was downloaded (pathCompletoFileDowload, set by DowloadFile), its bytes replace
		/// StreamFile first. For an existing document (idDocumento not 0) the file is also flagged
		/// as modified. SalvaFileByPathRelativo then writes the stream using the category's
		/// encryption and thumbnail settings, and fills in the relative path, the encrypted flag
		/// and the page count. Any failure raises a file-creation error for Chiamante and returns
		/// false.
		/// </summary>
		private bool InserimentoFileArchiviato(string Chiamante, ref string pathRelativoDaArchiviare, ref string deletePathCompletoFile)
		{
			try
			{
				if (pathCompletoFileDowload != string.Empty)
				{
					this.LoadStreamFromfile(pathCompletoFileDowload, false);
					//se il documento è una nuova revisione
					if (idDocumento != 0)
					{
						IsFileModificato = true;
					}
				}
				bool isCriptato = false;
				int numPagine = 0;
				if (!ClsGestoreFiles.SalvaFileByPathRelativo(StreamFile, IsCategoriaCriptata, ref pathRelativoDaArchiviare, false, creaThumb, ref isCriptato, ref numPagine))
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, clsErrori.enumTipoErrore.ERRORE_DURANTE_CREAZIONE_FILE_DOCUMENTO, ClsStrutture.enumTipoErrore.ERRORE);
					return false;
				}
				// The encrypted flag comes from the save call rather than from the category
				// setting, so it reflects what was actually written.
				IsDocumentoCriptato = isCriptato;

				// The page count goes into the 'Numero pagine' field. A category without that
				// field makes Find return null, and the catch reports a file-creation error.
				ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero pagine")).Valore = numPagine.ToString();

				// Unless the original is to be kept, the old full path is handed back through
				// deletePathCompletoFile so the caller can remove it; nothing is deleted here.
				if (!MantieniFileOriginale)
				{
					deletePathCompletoFile = PathCompletoFile;
				}

				return true;

			}
			catch (Exception)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, clsErrori.enumTipoErrore.ERRORE_DURANTE_CREAZIONE_FILE_DOCUMENTO, ClsStrutture.enumTipoErrore.ERRORE);
				return false;
			}
		}

		/// <summary>
		/// Builds the WHERE filters that address this document's row. The column mapped to
		/// 'CodiceDitta' must equal the current company code (type 'A'), and the column mapped to
		/// 'IdCampo' must equal idDocumento (type 'N'). Column names come from the category layout
		/// via ClsCategoria.GetCorpoDB, so they follow each field's physical name.
		/// </summary>
		private List<ClsFiltroGenerico> GetFiltri()
		{
			List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();

			ClsFiltroGenerico filtroDitta = new ClsFiltroGenerico();
			DB.StrutturaProspettive csDBDitta = ClsCategoria.GetCorpoDB(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("CodiceDitta")).CorpoCat);
			filtroDitta.NomeFiltro = csDBDitta.Nome;
			filtroDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
			filtroDitta.Operatore = "=";
			filtroDitta.Valore = ClsFramework.CodiceDitta;

			ClsFiltroGenerico filtroidDoc = new ClsFiltroGenerico();
			DB.StrutturaProspettive csDBId = ClsCategoria.GetCorpoDB(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo")).CorpoCat);
			filtroidDoc.Tipo = Tipo.GetTipoGenericByLettera("N");
			filtroidDoc.NomeFiltro = csDBId.Nome;
			filtroidDoc.Operatore = "=";
			filtroidDoc.Valore = idDocumento.ToString();

			filtri.Add(filtroDitta);
			filtri.Add(filtroidDoc);

			return filtri;
		}

		/// <summary>
		/// Maps each field value to a database value carrying its text and the field's layout
		/// record, keeping the input order. An empty list gives an empty result.
		/// </summary>
		public static List<DB.ClsValoriCorpoCategoria> GetListValoriCorpoCategoria(List<ValoriCorpoDocumento> lstValori)
		{
			List<DB.ClsValoriCorpoCategoria> lstRes = new List<DB.ClsValoriCorpoCategoria>();
			foreach (ValoriCorpoDocumento valoreBF in lstValori)
			{
				DB.ClsValoriCorpoCategoria valoreDB = GetValoriCorpoCategoriaDB(valoreBF);
				lstRes.Add(valoreDB);
			}
			return lstRes;
		}

		private static DB.ClsValoriCorpoCategoria GetValoriCorpoCategoriaDB(ValoriCorpoDocumento valoreBF)
		{
			DB.ClsValoriCorpoCategoria valoreDB = new DB.ClsValoriCorpoCategoria
			{
				Valore = valoreBF.Valore,
				RecordStutturaProspettive = ClsCategoria.GetCorpoDB(valoreBF.CorpoCat)
			};
			return valoreDB;
		}

		#region Cancella Documenti
		/// <summary>
		/// Uses the same parameter decision as CancellaDocumento() but deletes through the FE path,
		/// which is the only one that accepts documents with isFE set.
		/// </summary>
		public bool CancellaDocumentoByFE()
		{
			bool cancellaStorico = false;
			// History is deleted only when revisions are managed and the parameters allow it.
			// CancellaRevisioni set to ValoreNo turns it off. ValoreBatchConsole turns it off only
			// when CancellaRevisioniBatch is also ValoreNo, and every other combination keeps it
			// on. Without revision management cancellaStorico stays false.
			if (gestisciRevisioni)
			{
				cancellaStorico = true;
				if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.ValoreNo)
				{
					cancellaStorico = false;
				}
				if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.ValoreBatchConsole && ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.ValoreNo)
				{
					cancellaStorico = false;
				}
			}
			return CancellaDocumentoByFE(cancellaStorico);
		}

		public bool CancellaDocumento()
		{
			bool cancellaStorico = false;
			// The same checks as in CancellaDocumentoByFE() choose cancellaStorico, but the non-FE
			// overload is called, which refuses documents with isFE set.
			if (gestisciRevisioni)
			{
				cancellaStorico = true;
				if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.ValoreNo)
				{
					cancellaStorico = false;
				}
				if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.ValoreBatchConsole && ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.ValoreNo)
				{
					cancellaStorico = false;
				}
			}
			return CancellaDocumento(cancellaStorico);
		}

		//OVERLOAD STATIC
		public static bool CancellaListaDocumenti(List<Utility.Documento> listaDocumenti, bool cancellaStorico, out string strLog)
		{
			return CancellaListaDocumenti(listaDocumenti, cancellaStorico, out strLog, "", false);
		}

		/// <summary>
		/// Runs the list deletion as company CodiceDitta, temporarily replacing the global company
		/// code.
		/// </summary>
		public static bool CancellaListaDocumentiDitta(List<Utility.Documento> listaDocumenti, bool cancellaStorico, out string strLog, string CodiceDitta) => CancellaListaDocumenti(listaDocumenti, cancellaStorico, out strLog, CodiceDitta, true);
		public static bool CancellaListaDocumenti(List<Utility.Documento> listaDocumenti, bool cancellaStorico, bool fromFe, out string strLog)
		{
			return CancellaListaDocumenti(listaDocumenti, cancellaStorico, out strLog, "", false, fromFe);
		}
		
		private static bool CancellaListaDocumenti(List<Utility.Documento> listaDocumenti, bool cancellaStorico, out string strLog, string CodiceDitta, bool byDitta)
		{
			return CancellaListaDocumenti(listaDocumenti, cancellaStorico, out strLog, CodiceDitta, byDitta, false);
		}

		/// <summary>
		/// Cancella la lista di documenti passata come input
		/// </summary>
		/// <param name="listaDocumenti">Lista dei documenti da cancellare</param>
		/// <param name="cancellaStorico">True o false da configurazione</param>
		/// <param name="fromFE">cancella da consolle FE</param>
		private static bool CancellaListaDocumenti(List<Utility.Documento> listaDocumenti, bool cancellaStorico, out string strLog, string CodiceDitta, bool byDitta, bool FromFE)
		{
			// The current company code is kept in me so that it can be restored both after the
			// loop and in the catch. With byDitta false, the current code is the one used to load
			// each document.
			strLog = "";
			string me = ClsFramework.CodiceDitta;
			if (byDitta)//Se passata una ditta differente lo eseguo
				ClsFramework.gCodiceDitta = CodiceDitta;
			else
				CodiceDitta = ClsFramework.CodiceDitta;

			try
			{
				bool hasAutorizzazioni = false;
				//Effettuo il giro dei documenti da cancellare
				foreach (Utility.Documento doc in listaDocumenti)
				{
					// The message type is switched to debug and the error list cleared only around
					// the load, so a document that cannot be found shows no error. A null result
					// is skipped without a log entry.
					ClsStrutture.enumMessaggeType type = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
					GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
					GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.DEBUG_MESSAGE;
					ClsDocumento docCan = GetDocumentoById(doc.idCategoria, doc.idDocumento, CodiceDitta, false, false);
					GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = type;
					if (docCan != null)
					{
						string err = "";
						bool proseguiEsecuzione = true;
						// A file extracted by another user is not deleted; the login comparison
						// ignores case. A line naming the extracting user, the extraction date and
						// the file name goes to strLog instead.
						if (docCan.isLockFileEstratto && ClsFramework.Login.ToLower() != docCan.UtenteFileEstratto.ToLower())
						{
							strLog += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_IL_FILE_E_STATO_ESTRATTO_DALLUTENTE, new string[] { docCan.UtenteFileEstratto.ToLower(), docCan.DataFileEstratto.ToString() }) + " Nome file: " + docCan.getNomeFile() + Environment.NewLine;
							proseguiEsecuzione = false;
						}

						if (proseguiEsecuzione)
						{
							// Only documents with read-write permission are deleted, with blocking
							// checks bypassed because permission is tested here. Lacking
							// permission on any number of documents adds a single generic message
							// after the loop.
							if (docCan.PermessoDoc == ClsStrutture.enumPermessi.LETTURA_SCRITTURA)
							{
								if (!docCan.CancellaDocumento(cancellaStorico, byDitta, true, FromFE, out err))//parametri; bool cancellaStorico - bool StampaErr - bool ByPassCOntrolli - FromFe
								{
									strLog += err;
								}
							}
							else
							{
								hasAutorizzazioni = true;
							}
						}
					}
				}
				ClsFramework.gCodiceDitta = me;

				if (hasAutorizzazioni)
				{
					strLog += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NON_POSSEDI_AUTORIZZAZIONI_PER_CANCELLAZIONE_DOCUMENTI, new string[] { });
				}

				// Success means nothing was logged. An empty list, or one where every loaded
				// document was deleted, returns true; any lock, failure or permission issue
				// returns false.
				if (string.IsNullOrEmpty(strLog))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch (Exception)
			{
				// The company code is restored on an exception too, so the global is not left
				// switched.
				ClsFramework.gCodiceDitta = me;
				return false;
			}
		}

		public bool CancellaDocumento(bool cancellaStorico)
		{
			string logErr = "";
			return CancellaDocumento(cancellaStorico, true, false, out logErr);
		}
		public bool CancellaDocumentoByFE(bool cancellaStorico)
		{
			string logErr = "";
			return CancellaDocumentoByFE(cancellaStorico, true, false, out logErr);
		}

		public bool CancellaDocumento(bool cancellaStorico, bool StampaErr, bool ByPassControlli, out string logErr)
		{
			return CancellaDocumento(cancellaStorico, true, false, false, out logErr);
		}

		public bool CancellaDocumentoByFE(bool cancellaStorico, bool StampaErr, bool ByPassControlli, out string logErr)
		{
			return CancellaDocumento(cancellaStorico, true, false, true, out logErr);
		}

		/// <summary>
		/// Core deletion, in this order: FE guard, revision fields, blocking checks, record and
		/// file removal through CancellaRecord, removal of the revision chain, then collection of
		/// silenced messages. With StampaErr false, messages raised during the run are gathered
		/// into logErr, one per line, instead of being shown. TipoMessaggio is restored on every
		/// return path.
		/// </summary>
		public bool CancellaDocumento(bool cancellaStorico, bool StampaErr, bool ByPassControlli, bool FromFE, out string logErr)
		{
			string metName = "CancellaDocumento";
			string chiamante = GetChiamante(NomeClasse, metName);

			logErr = "";

			ClsStrutture.enumMessaggeType type = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
			if (!StampaErr)
			{
				GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
				GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.DEBUG_MESSAGE;
			}

			try
			{
				// Documents with isFE set can be deleted only when FromFE is true; documents with
				// isPecFE_Passiva set are never deleted here.
				if ((isFE && !FromFE) || isPecFE_Passiva)
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.IMPOSSIBILE_CANCELLARE_DOCUMENTO_DA_FE, ClsStrutture.enumTipoErrore.ERRORE);
					GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = type;
					return false;
				}

				string pathDoc = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore;
				// Convert.ToInt32 on these fields requires the category to define 'IdCampo',
				// 'Padre Revisione' and 'Numero Revisione'. A missing field throws, and the catch
				// reports it.
				int idCampo = Convert.ToInt32(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo")).Valore);
				int padreRev = Convert.ToInt32(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore);
				string nomeCampoMetaPadreRev = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).CorpoCat.Nome;
				string typeCampoMetaPadreRev = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).CorpoCat.Tipo;
				string nomeCampoMetaNumRev = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).CorpoCat.Nome;
				string valoreCampoNumRev = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore;

				TestaCategoria tCatMod = TestaCategoria.GetByPk(Convert.ToInt32(idCategoria));

				// The category header's Descrizione is passed to CancellaRecord as the table name.
				if (tCatMod != null)//sono sicuro esista
				{
					string nomeTabella = tCatMod.Descrizione;

					int codLottoAssociato = -1;

					bool isCanc = true;
					string msgErr = "";
					// With controls bypassed, codLottoAssociato stays -1, so CancellaRecord
					// receives no lot.
					if (!ByPassControlli)
					{
						isCanc = ControlliBloccantiCancellazione(out codLottoAssociato, true, ref msgErr);
					}

					if (isCanc && CancellaRecord(nomeTabella, pathDoc, codLottoAssociato))
					{
						//se devo eseguire la cancellazione storica
						if ((gestisciRevisioni && cancellaStorico)
							||
							!gestisciRevisioni
						)
						{
							// The revision sweep runs for a document whose Numero Revisione is
							// above 0. All documents sharing its Padre Revisione are fetched in
							// descending revision order (e.g. 3, 2, 1) and deleted one by one with
							// cancellaStorico false, so that with revision management the nested
							// calls start no sweep of their own. The first failure raises a
							// warning and returns false, leaving the remaining revisions in place.
							if (Convert.ToInt32(valoreCampoNumRev) > 0)
							{
								//prendi la categoria dove sono presenti
								ClsCategoria categoria = new ClsCategoria(senderStatico);
								List<ClsFiltroGenerico> filtriWhereCategoria = new List<ClsFiltroGenerico>();
								ClsFiltroGenerico filtroWhereRevisioni = new ClsFiltroGenerico();
								filtroWhereRevisioni.NomeFiltro = nomeCampoMetaPadreRev;
								filtroWhereRevisioni.Operatore = "=";
								filtroWhereRevisioni.Tipo = Tipo.GetTipoGenericByLettera(typeCampoMetaPadreRev);
								filtroWhereRevisioni.Valore = padreRev.ToString();
								filtriWhereCategoria.Add(filtroWhereRevisioni);

								// The ORDER BY text wraps the field name in square brackets, so
								// names with spaces such as 'Numero Revisione' form a valid column
								// reference.
								List<int> lstDoc = EntityDinamica.GetListaIdDoc(true, ClsFramework.Login, ClsFramework.CodiceDitta, Convert.ToInt32(idCategoria), filtriWhereCategoria, "[" + nomeCampoMetaNumRev + "] desc ");

								for (int i = 0; i < lstDoc.Count; i++)
								{
									ClsDocumento docRev = GetDocumentoById(Convert.ToInt32(idCategoria), lstDoc[i], false);
									if (!(FromFE ? docRev.CancellaDocumentoByFE(false) : docRev.CancellaDocumento(false)))
									{
										GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.ERRORE_DURANTE_CANCELLAZIONE_DEI_DOCUMENTI_PRECEDENTI, ClsStrutture.enumTipoErrore.WARNING);
										GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = type;
										return false;
									}
								}
							}
						}

						// Silenced messages are read before the list is cleared, so the caller
						// still receives the reasons through logErr.
						if (!StampaErr)
						{
							List<GestoreMessaggi.ClsErrore> lstErr = GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();
							if (lstErr != null && lstErr.Count > 0)
							{
								logErr = string.Join(Environment.NewLine, lstErr.Select(x => x.Descrizione.ToString()).ToArray());
							}
							GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
						}
						GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = type;
						return true;
					}
				}
				// Reached when the category header is missing, the blocking checks fail or
				// CancellaRecord fails.
				GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = type;
				return false;

			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
				GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = type;
				return false;
			}
		}

		/// <summary>
		/// Asks the substitute-archiving store whether this document belongs to a lot; the lot code
		/// comes back through codLottoAssociato.
		/// </summary>
		public bool IsInLotto(out int codLottoAssociato)
		{
			codLottoAssociato = -1;
			return ClsArchiviazSostitutiva.IsRecordAssociatoALotto(ClsFramework.CodiceDitta, Convert.ToInt32(IdCategoria), Convert.ToInt32(IdDocumento), out codLottoAssociato);
		}

		/// <summary>
		/// True only when the document is in a lot and that lot's state is Aperto.
		/// </summary>
		public bool IsInLottoAperto()
		{
			int codLotto = -1;
			if (IsInLotto(out codLotto))
			{
				if (ClsArchiviazSostitutiva.GetStatoLotto(codLotto) == ClsStrutture.enumStatoLotto.Aperto)
				{
					return true;
				}
			}
			return false;

		}
		/// <summary>
		/// True only when the document is in a lot for which IsLottoRiapertoDaRespintaSolrilin
		/// holds.
		/// </summary>
		public bool IsLottoRiapertoDaRespintaSolrilin()
		{
			int codLotto = -1;
			if (IsInLotto(out codLotto))
			{
				if (ClsArchiviazSostitutiva.IsLottoRiapertoDaRespintaSolrilin(codLotto))
					return true;
			}
			return false;

		}

		/// <summary>
		/// verifica se l'utente ha i permessi di scrittura sul documento e se il documento fa parte di un lotto non aperto.
		/// </summary>
		public bool ControlliBloccantiCancellazione(out int codLottoAssociato, bool bstampaMessaggio, ref string MessaggioErrore)
		{
			// Both conditions are tested and their messages concatenated, one per line, so the
			// caller sees every reason at once; either one makes the result false. A document in a
			// lot counts as blocked unless the lot is open. The warning is raised only when
			// bstampaMessaggio is true. An exception returns false with its text appended to
			// MessaggioErrore but raises nothing.
			string metName = "bControlliBloccantiCancellazione";
			MessaggioErrore = string.Empty;
			bool bControlli = true;
			string chiamante = GetChiamante(NomeClasse, metName);
			codLottoAssociato = -1;
			try
			{
				if (PermessoDoc != ClsStrutture.enumPermessi.LETTURA_SCRITTURA)
				{
					bControlli = false;
					MessaggioErrore = MessaggioErrore + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NON_POSSEDI_AUTORIZZAZIONI_PER_CANCELLAZIONE, new string[] { }) + Environment.NewLine;
				}
				if (this.IsInLotto(out codLottoAssociato) && !IsInLottoAperto())
				{
					bControlli = false;
					MessaggioErrore = MessaggioErrore + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.IMPOSSIBILE_CANCELLARE_IL_DOCUMENTO_IN_QUANTO_APPARTIENE_A_LOTTO_INVIATO, new string[] { }) + Environment.NewLine;
				}

				if (MessaggioErrore != string.Empty && bstampaMessaggio)
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, MessaggioErrore, ClsStrutture.enumTipoErrore.WARNING);
				}
				return bControlli;
			}
			catch (Exception ex)
			{
				MessaggioErrore = MessaggioErrore + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.UNHANDLED_EXCEPTION_CONTROLLO_CANCELLAZIONE_DOCUMENTO, new string[] { ex.ToString() });
				return false;
			}
		}

		/// <summary>
		/// Segnala eventuali controlli non bloccanti: è in lotto aperto, è firmato, è una revisione e la sua cancellazione necessita
		/// della cancellazione forzata.
		/// </summary>
		public bool ControlliNonBloccantiCancellazione(out string MessaggioErrore, out bool RichiestaStorico)
		{
			// Returns false when any warning condition holds: the document is in an open lot, it
			// is signed, or history deletion is needed. The last case applies only with revision
			// management and CancellaRevisioni set to ValoreBatchConsole, for a document whose id
			// differs from its Padre Revisione and whose 'Ultima Revisione' is 'S'. It sets
			// RichiestaStorico without adding a message. Example: document 15 with Padre Revisione
			// 10 asks for history, while document 10 itself does not.
			string metName = "ControlliNonBloccantiCancellazione";
			MessaggioErrore = string.Empty;
			bool bControlli = true;
			string chiamante = GetChiamante(NomeClasse, metName);
			RichiestaStorico = false;
			try
			{
				int codLottoAssociato = -1;
				if (this.IsInLotto(out codLottoAssociato) && IsInLottoAperto())
				{
					bControlli = false;
					MessaggioErrore = MessaggioErrore + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.IMPOSSIBILE_CANCELLARE_IL_DOCUMENTO_IN_QUANTO_APPARTIENE_A_LOTTO_INVIATO, new string[] { }) + Environment.NewLine;
				}

				if (this.IsFirmato)
				{
					bControlli = false;
					MessaggioErrore = MessaggioErrore + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.IMPOSSIBILE_CANCELLARE_IL_DOCUMENTO_IN_QUANTO_FIRMATO, new string[] { }) + Environment.NewLine;
				}

				if (gestisciRevisioni && ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.ValoreBatchConsole)
				{
					int padreRev = Convert.ToInt32(ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore);
					string ultimaRev = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione")).Valore;

					if (idDocumento != padreRev && ultimaRev == "S")
					{
						RichiestaStorico = true;
						bControlli = false;
					}
				}
				return bControlli;
			}
			catch (Exception ex)
			{
				MessaggioErrore = MessaggioErrore + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.UNHANDLED_EXCEPTION_CONTROLLI_NON_BLOCCANTI_CANCELLAZIONE, new string[] { ex.ToString() });
				return false;
			}
		}
		#endregion
	}
}
