/*
 * Wraps the database queries and digital-signature services behind the substitute archiving module
 * in static helpers. All the methods share the static senderStatico, which they pass to the
 * digital-sign and security objects and to GestoreMessaggi when they raise errors. Most methods
 * hand the call to DB.QueryCustom. When the query throws, they log the exception and return a
 * negative result (false, NONVALIDO or null) instead of rethrowing. IsFileCollegatoALottiNonAperti
 * chains several of these lot queries into one edit-lock check for a record.
 */
#region using

using System;

#endregion

namespace GestoreFramework
{
	/// <summary>
	/// Summary description for GestioneArchiviazioneSostitutiva.
	/// </summary>
	public class ClsArchiviazSostitutiva:Cls_Base
	{
		/// <summary>
		/// Combined with each method name through GetChiamante to build the caller label used in
		/// error messages.
		/// </summary>
		private const string NomeClasse = "ClsArchiviazSostitutitva";
		/// <summary>
		/// Sender shared by every static method. The constructor sets only the instance
		/// senderPerGestore, so callers must assign this field themselves before using the static
		/// helpers.
		/// </summary>
		public static object senderStatico;

		public ClsArchiviazSostitutiva(object senderPerGestore) :base (senderPerGestore)
		{			
			this.senderPerGestore = senderPerGestore;
		}

		public static bool EseguiFirmaDigitale(string pathFileDaFirmare,string pathFileFirmato,out string errore)
		{
			string metodo = "EseguiFirmaDigitale";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);
			
			errore="";
			try
			{                
				ClsDigitalSign objDS;
				objDS=new ClsDigitalSign(senderStatico);
				// The object is initialized before the instantiation check, and the login happens
				// only when instantiation succeeds and no session is already open.
				objDS.InizializzaOggettoFirmaDigitale();
				
				if(objDS.IstanziaOggettoFirmaDigitale() == true )
				{
					if(objDS.IsLogon() == false)
					{
						objDS.EffettuaLogin(objDS);
					}
				}

				// Returns true whenever no exception occurs, even if instantiation fails and no
				// login is attempted; only an exception yields false with its text in errore.
				return true;
				
			}
			catch(Exception ex)
			{
				errore=ex.ToString();
				return false;
			}
		}

		/// <summary>
		/// Verifica se il file appartiene a un lotto chiuso o firmato
		/// </summary>
		/// <param name="idCategoria"></param>
		/// <param name="idDocumento"></param>
		/// <returns></returns>
		public static bool IsFileCollegatoALottiNonAperti(int idCategoria, int idDocumento)
		{
			string metodo = "IsFileCollegatoALottiNonAperti";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);

			try
			{
				int codice;
				string ditta;
				
				//verifico stato del lotto.
				codice=0;
				ditta=string.Empty;
				// A record that belongs to no lot skips both checks and falls through to false, so
				// it stays editable.
				if(DB.QueryCustom.IsRecordAssociatoALotto(idCategoria, idDocumento, out codice, out ditta)==true)
				{
					string dittaLotto = string.Empty;
					// Every state other than APERTO (for example closed or signed) blocks the edit
					// at once, and the Solrilin check is not reached.
					if(DB.QueryCustom.GetStatoLotto(codice, out dittaLotto)!= Utility.ClsStrutture.enumStatoLotto.APERTO)
					{
						GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,"Il file appartiene a un lotto chiuso o firmato; pertanto il record non può essere modificato",Utility.ClsStrutture.enumTipoErrore.LOGIC);
						return true;
					}

					//verifico che il lotto non sia aperto causa respinta solrilin e in tal caso verifico che il file sia nella lsita dei file
					if(DB.QueryCustom.IsLottoRiapertoDaRespintaSolrilin(codice))
					{
						if(DB.QueryCustom.IsRecordLottoRiapertoDaRespintaSolrilin(codice,idCategoria,idDocumento)==false)
						{
							GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,"Il file appartiene a un lotto riaperto causa respinta Solrilin ma il file attuale non è tra quelli respinti; pertanto il record non può essere modificato",Utility.ClsStrutture.enumTipoErrore.LOGIC);
							return true;
						}
					}
				}
				
				return false;
			}
			catch(Exception ex)
			{
				// A query failure is reported but returns false, which callers read as the record
				// not being locked.
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,ex.ToString(),Utility.ClsStrutture.enumTipoErrore.LOGIC);
				return false;	
			}

		}

		/// <summary>
		/// Funzione che verifica se il sottomodulo Archiviazione Sostitutiva è attivato
		/// </summary>
		/// <returns></returns>
		public static bool ArchiviazioneSostitutivaFirmaDigitaleConsentita()
		{
			string metodo = "ArchiviazioneSostitutivaFirmaDigitaleConsentita";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);
			
			try
			{
				ClsSecurity objSec=new ClsSecurity(senderStatico);
				// The answer depends on whether this computer is enabled for the ARCH_SOST module.
				// Any exception, including one from building ClsSecurity, returns false without a
				// message.
				if(objSec.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.ARCH_SOST))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// Restituisce true/false se il record appartiene a un lotto
		/// </summary>
		/// <param name="codCategoria"></param>
		/// <param name="codRecord"></param>
		/// <param name="codLotto"></param>
		/// <returns></returns>
		public static bool IsRecordAssociatoALotto(int codCategoria, int codRecord, out int codLotto)
		{
			string metodo = "IsRecordAssociatoALotto";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);

			// codLotto starts at -1 before the query, so -1 is the value meant when no lot is
			// found. The company returned by the query is discarded.
			codLotto=-1;
			string ditta;
			ditta=string.Empty;
			try
			{				
				if(DB.QueryCustom.IsRecordAssociatoALotto(codCategoria,codRecord,out codLotto, out ditta))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch(Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,ex.ToString(),Utility.ClsStrutture.enumTipoErrore.LOGIC);
				return false;
			}
		}

		/// <summary>
		/// Same check as the overload above but restricted to the given company code. This overload
		/// uses the four-argument query, which has no company output, so ditta here stays empty.
		/// </summary>
		public static bool IsRecordAssociatoALotto(string CodDitta, int codCategoria, int codRecord, out int codLotto)
		{
			string metodo = "IsRecordAssociatoALotto";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);
			
			codLotto=-1;
			string ditta;
			ditta=string.Empty;
			try
			{				
				if(DB.QueryCustom.IsRecordAssociatoALotto(CodDitta, codCategoria, codRecord, out codLotto))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch(Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,ex.ToString(),Utility.ClsStrutture.enumTipoErrore.LOGIC);
				return false;
			}
		}

		/// <summary>
		/// Restituisce true/false se il record è associato in qualche modo
		/// alla partizione attiva per i sindaci dei sindaci nei pacchetti
		/// </summary>
		/// <param name="idCategoria"></param>
		/// <param name="idDocumento"></param>
		/// <returns></returns>
		public static bool IsRecordAssociatoASindiciPacchetti(string ditta, int idCategoria, int idDocumento)
		{
			string metodo = "IsRecordAssociatoASindiciPacchetti";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);
			
			try
			{				
				// Gives back the query result as is; only an exception is turned into a logged
				// false.
				return DB.QueryCustom.IsRecordAssociatoASindiciPacchetti(ditta, idCategoria, idDocumento);
			}
			catch(Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,ex.ToString(),Utility.ClsStrutture.enumTipoErrore.LOGIC);
				return false;
			}
		}

		/// <summary>
		/// Restituisce true/false se il record è associato in qualche modo
		/// alla partizione attiva per le ricevute dei sindaci nei pacchetti
		/// </summary>
		/// <param name="idCategoria"></param>
		/// <param name="idDocumento"></param>
		/// <returns></returns>
		public static bool IsRecordAssociatoASricevutePacchetti(string ditta, int idCategoria, int idDocumento)
		{
			string metodo = "IsRecordAssociatoASricevutePacchetti";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);
			
			try
			{				
				// Same pattern as the packages-of-sindici check, applied to the receipts query.
				return DB.QueryCustom.IsRecordAssociatoASricevutePacchetti(ditta, idCategoria, idDocumento);
			}
			catch(Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,ex.ToString(),Utility.ClsStrutture.enumTipoErrore.LOGIC);
				return false;
			}
		}

		public static Utility.ClsStrutture.enumStatoLotto GetStatoLotto(int CodLotto)
		{
			string metodo = "GetStatoLotto";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);

			string Ditta = string.Empty;
			string dittaCorrente = string.Empty;

			try
			{
				// The query also returns the lot's company, which is added to the error text when
				// the state is NONVALIDO.
				Utility.ClsStrutture.enumStatoLotto objStato=DB.QueryCustom.GetStatoLotto(CodLotto, out Ditta);
				if(objStato ==  Utility.ClsStrutture.enumStatoLotto.NONVALIDO)
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo, "Lotto non valido, " + Ditta,Utility.ClsStrutture.enumTipoErrore.LOGIC);
					return objStato;
				}
				return objStato;
			}
			catch(Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,ex.ToString(),Utility.ClsStrutture.enumTipoErrore.LOGIC);
				// An exception also yields NONVALIDO, so callers see the same value for an invalid
				// lot and a failed query; only the logged message differs.
				return Utility.ClsStrutture.enumStatoLotto.NONVALIDO;
			}
		}

		public static bool IsRecordLottoRiapertoDaRespintaSolrilin(int CodLotto, int idCategoria, int idDocumento)
		{
			string metodo = "IsRecordLottoRiapertoDaRespintaSolrilin";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);

			try
			{
				// Reports whether this specific record is among those of a lot reopened by a
				// Solrilin rejection. IsFileCollegatoALottiNonAperti uses the same query to decide
				// whether such a record may still be edited.
				if(DB.QueryCustom.IsRecordLottoRiapertoDaRespintaSolrilin(CodLotto,idCategoria,idDocumento))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch(Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,ex.ToString(),Utility.ClsStrutture.enumTipoErrore.LOGIC);
				return false;
			}
		}

		public static bool IsLottoRiapertoDaRespintaSolrilin(int codLotto)
		{
			string metodo = "IsLottoRiapertoDaRespintaSolrilin";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);
			
			try
			{
				// Reports, for the lot as a whole, whether it was reopened by a Solrilin
				// rejection. IsFileCollegatoALottiNonAperti calls the same query before it checks
				// the record list.
				if(DB.QueryCustom.IsLottoRiapertoDaRespintaSolrilin(codLotto))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch(Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico,nomeMetodo,ex.ToString(),Utility.ClsStrutture.enumTipoErrore.LOGIC);
				return false;
			}
		}

		/// <summary>
		/// Trova l'impronta di un file da aggiungere al lotto
		/// </summary>
		/// <param name="pathFile"></param>
		/// <param name="errore"></param>
		/// <returns></returns>
		public static object TrovaImprontaFile(string pathFile, out string errore)
		{
			string metodo = "TrovaImprontaFile";
			string nomeMetodo = GetChiamante(NomeClasse,metodo);

			string PathFileCopia = string.Empty;
			errore="";
			try
			{                
				ClsDigitalSign objSefFD;
				objSefFD=new ClsDigitalSign(senderStatico);
				// The sender is assigned again on the object after construction, so the
				// digital-sign object reports with senderStatico.
				objSefFD.senderPerGestore=senderStatico;
				objSefFD.InizializzaOggettoFirmaDigitale();

				if(objSefFD.IstanziaOggettoFirmaDigitale() == true )
				{
					object impronta=null;
					// The fingerprint comes back as an untyped object through the out parameter
					// and is returned unchanged. It may be null if ImprontaFile leaves it unset.
					objSefFD.ImprontaFile(pathFile, out impronta, true);
					return impronta;
				}
				else
				{
					// A null return always comes with a non-empty errore: here for a failed
					// instantiation, below for an exception.
					errore="errore nell'inizializzazione del digital sign.";
					return null;
				}
			}
			catch(Exception ex)
			{
				errore="Errore nella copia dei file. Err: " + ex.ToString();
				return null;
			}
		}

	}
}
