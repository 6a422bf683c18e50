using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Utility;

using GestoreFramework;
using GestoreFiles;
using GestoreMessaggi;

namespace IntegrazioneSdk {
  public partial class ClsIntegrazioneSdk : IDisposable {

    #region Business File
    /// <summary>
    /// Get Elenco Metadati di ricerca
    /// </summary>
    /// <param name="elencoMetadati"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_GetElencoMetadati(out ClsMetadato.Metadato_Collection elencoMetadati, out string errore) {
      ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
      ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Errore;
      errore = "";
      ClsMetadato clsMetadato = new ClsMetadato();
      elencoMetadati = new ClsMetadato.Metadato_Collection();
      try {
        elencoMetadati = clsMetadato.GetAllCollection();
        List<ClsErrore> elencoErr = ClsGestioneMessaggi.GetListaMessaggiErrore();
        if (elencoErr != null && elencoErr.Count > 0) {
          errore = String.Join(Environment.NewLine, elencoErr.Select(x => x.Descrizione.ToString()).ToArray());
        }
        return true;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_GetElencoMetadati(): " + ex.Message;
      } finally {
        clsMetadato = null;
      }
      return false;
    }

    /// <summary>
    /// Ricerca su categoria, eseguendo un Like su filtertext e/o una ricerca By Filter su idCategoria,filtri
    /// </summary>
    /// <param name="idCategoria"></param>
    /// <param name="filtertext"></param>
    /// <param name="offsetRecord"></param>
    /// <param name="topRecord"></param>
    /// <param name="dtDocumenti"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_RicercaByFilterText(int idCategoria, string filtertext, int offsetRecord, int topRecord, out DataTable dtDocumenti, out string errore) {
      errore = "";
      dtDocumenti = null;
      try {
        List<ClsFiltroGenerico> filtri = null;
        FiltroSuCategoria(idCategoria, filtertext, offsetRecord, topRecord, filtri, out dtDocumenti);
        return true;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_RicercaByFilterText(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Ricerca su categoria, eseguendo un Like su filtertext e/o una ricerca By Filter su idCategoria,filtri
    /// </summary>
    /// <param name="idCategoria"></param>
    /// <param name="filtri"></param>
    /// <param name="offsetRecord"></param>
    /// <param name="topRecord"></param>
    /// <param name="dtDocumenti"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_RicercaByFilterAttributi(int idCategoria, List<ClsFiltroGenerico> filtri, int offsetRecord, int topRecord, out DataTable dtDocumenti, out string errore) {
      errore = "";
      dtDocumenti = null;
      try {
        string filtertext = string.Empty;
        FiltroSuCategoria(idCategoria, filtertext, offsetRecord, topRecord, filtri, out dtDocumenti);
        return true;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_RicercaByFilterAttributi(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Ricerca delle categorie sulla base dei metadati
    /// </summary>
    /// <param name="tipoQuery">tipo query 'E' = tipo ricerca AND, 'O' = tipo ricerca OR</param>
    /// <param name="filtro"></param>
    /// <param name="lsRisultati"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_RicercaCategoriaByFilterMetadati(string tipoQuery, ClsRicercaDettaglio_Collection filtro, out List<ClsRicercaRisultati> lsRisultati, out string errore) {
      errore = "";
      lsRisultati = null;
      try {
        ClsRicercaTestata ricercaTestata = new ClsRicercaTestata();
        ricercaTestata.TipoQuery = tipoQuery.ToUpper();
        ricercaTestata.Descrizione = "***bfilewcf***";

        //Setto la query in modo che sia un insieme di and oppure di and e or
        if (filtro.Count > 1) {
          ricercaTestata.CodificaQuery = "1 AND 2";
        } else {
          ricercaTestata.CodificaQuery = "1";
        }
        ricercaTestata.collFiltri = filtro;
        if (ricercaTestata.Valida(true)) {
          lsRisultati = ricercaTestata.EseguiRicerca(true, null);
        } else {
          errore = "I Metadati per filtrare le categorie non sono stati validati!";
          return false;
        }
        return true;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_RicercaCategoriaByFilterMetadati(): " + ex.Message;
      }
      return false;
    }
    /// <summary>
    /// Ricerca sulla categoria a partire da un filtro di metadati
    /// </summary>
    /// <param name="tipoQuery">E = and, O = or</param>
    /// <param name="filtro">filtri utilizzti per la composizione della query in modalità wcf</param>
    /// <param name="idCategoria">0 = ricerca su più categorie, se > 0 la ricerca è solo su quella categoria</param>
    /// <param name="dtRisultati">dt con: IdCategoria, IdDocumento, attributi, nomeFile, Databasename</param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_RicercaDocumentiByFilterMetadati(string tipoQuery, ClsRicercaDettaglio_Collection filtro, int idCategoria, out DataTable dtRisultati, out string errore) {
      errore = "";
      dtRisultati = null;
      try {
        List<ClsRicercaRisultati> lsRisultati = new List<ClsRicercaRisultati>();

        ClsRicercaTestata ricercaTestata = new ClsRicercaTestata();
        ricercaTestata.TipoQuery = tipoQuery.ToUpper();
        ricercaTestata.Descrizione = "***bfilewcf***";

        //Setto la query in modo che sia un insieme di and oppure di and e or
        if (filtro.Count > 1) {
          ricercaTestata.CodificaQuery = "1 AND 2";
        } else {
          ricercaTestata.CodificaQuery = "1";
        }
        ricercaTestata.collFiltri = filtro;
        if (ricercaTestata.Valida(true)) {
          lsRisultati = ricercaTestata.EseguiRicercaEstesaWcf(idCategoria);
        } else {
          errore = "I Metadati per filtrare le categorie non sono stati validati!";
          return false;
        }
        if (lsRisultati != null && lsRisultati.Count > 0 &&
          lsRisultati[0].dtCategoria != null && lsRisultati[0].dtCategoria.Rows.Count > 0) {

          dtRisultati = lsRisultati[0].dtCategoria;
          ClsDocumento.GetNomeFileconRegola(idCategoria, ref dtRisultati, ref errore);
        }
        return true;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_RicercaDocumentiByFilterMetadati(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Get documenti da una idCategoria
    /// </summary>
    /// <param name="idCategoria"></param>
    /// <param name="offsetRecord"></param>
    /// <param name="topRecord"></param>
    /// <param name="dtDocumenti"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_RicercaByCategoria(int idCategoria, int offsetRecord, int topRecord, out DataTable dtDocumenti, out string errore) {
      errore = "";
      dtDocumenti = null;
      try {
        List<ClsFiltroGenerico> filtri = null;
        string filtertext = string.Empty;
        FiltroSuCategoria(idCategoria, filtertext, offsetRecord, topRecord, filtri, out dtDocumenti);
        return true;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_RicercaByCategoria(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Get singolo documento
    /// </summary>
    /// <param name="idCategoria"></param>
    /// <param name="idDocumento"></param>
    /// <param name="ditta"></param>
    /// <param name="documento"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_GetDocumento(int idCategoria, int idDocumento, string ditta, out ClsDocumento documento, out string errore) {
      errore = "";
      documento = null;
      try {
        documento = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
        List<ClsErrore> elencoErr = ClsGestioneMessaggi.GetListaMessaggiErrore();
        if (elencoErr != null && elencoErr.Count > 0) {
          errore = String.Join(Environment.NewLine, elencoErr.Select(x => x.Descrizione.ToString()).ToArray());
          return false;
        }
        if (documento == null) {
          errore = $"Il documento id={idDocumento}, categoria={idCategoria}, ditta={ditta} non è stato trovato";
          return false;
        }
        return true;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_GetDocumentoById(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Get categoria di default su cui fare upload
    /// </summary>
    /// <param name="categoria"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_GetValoreCategoriaUpload(out ClsCategoria categoria, out string errore) {
      errore = "";
      categoria = null;
      try {
        string valoreCollezione = string.Empty;
        if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.CATEGORIA_DEFAULT_BFILE_UPLOAD,
          ClsFramework.CodiceDitta, ClsFramework.Login, out valoreCollezione)) {
          ClsCategoria categoriaSdk = new ClsCategoria(this);
          categoriaSdk.ValorizzaClasseCategoriaByCodice(Convert.ToInt32(valoreCollezione));
          categoria = categoriaSdk;
        }
        List<ClsErrore> elencoErr = ClsGestioneMessaggi.GetListaMessaggiErrore();
        if (elencoErr != null && elencoErr.Count > 0) {
          errore = String.Join(Environment.NewLine, elencoErr.Select(x => x.Descrizione.ToString()).ToArray());
          return false;
        }
        if (string.IsNullOrEmpty(valoreCollezione)) {
          errore = $"Il parametro 'CATEGORIA_DEFAULT_BFILE_UPLOAD' non è stato trovato per ditta={ClsFramework.CodiceDitta}, utente={ClsFramework.Login}";
          return false;
        }
        return true;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_GetValoreParametroPers(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Inserimento documento in Business File nella categoria di default presa dai parametri
    /// </summary>
    /// <param name="nomeFileOriginale">nome file con estensione</param>
    /// <param name="base64FileContent">file in formato base64</param>
    /// <param name="pathFile">path di upload</param>
    /// <param name="note">note da inserire in E!note</param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_SetFileUpload(string nomeFileOriginale, string base64FileContent, string pathFile, string note, out string errore) {
      errore = "";
      try {
        string valoreCategoria = string.Empty;
        if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.CATEGORIA_DEFAULT_BFILE_UPLOAD,
          ClsFramework.CodiceDitta, ClsFramework.Login, out valoreCategoria)) {
          int codCategoria = 0;
          int.TryParse(valoreCategoria, out codCategoria);
          if (codCategoria != 0) {
            string nomeFile = String.Format("{0}{1}", DateTime.Now.ToString("yyyyMMddTHHmmss"), Path.GetExtension(nomeFileOriginale));
            string pathFileName = Path.Combine(pathFile, nomeFile);
            Stream file = null;
            if (SaveBase64ToFileSystem(base64FileContent, pathFileName, out file, out errore)) {
              int idDocumento = 0;
              ClsDocumento documento;
              using (documento = ClsDocumento.GetDocumentoById(codCategoria, idDocumento, false)) {
                documento.MantieniFileOriginale = false;
                documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = nomeFileOriginale;
                documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("E!Note")).Valore = note;
                documento.PathCompletoFile = pathFileName;
                documento.PathCompletoFileDowload = pathFileName;
                documento.StreamFile = file;
                documento.SalvaDocumento();
              }
              file.Close();
              file.Dispose();
            }
          } else {
            errore = "Non è stato possibile valorizzare il codice della categoria di default";
          }
        }
        if (!string.IsNullOrEmpty(errore)) {
          return false;
        }
        List<ClsErrore> elencoErr = ClsGestioneMessaggi.GetListaMessaggiErrore();
        if (elencoErr != null && elencoErr.Count > 0) {
          errore = String.Join(Environment.NewLine, elencoErr.Select(x => x.Descrizione.ToString()).ToArray());
          return false;
        }
        return true;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_SetFileUpload(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Aggiornamento MB scaricati da BF e restituzione valore incidenza download di questa sessione
    /// </summary>
    /// <param name="totaleMegabyteScaricati"></param>
    /// <param name="incidenza"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_StatusQuota(double totaleMegabyteScaricati, out double incidenza, out string errore) {
      errore = "";
      incidenza = 100;
      double pacchettoMegabytes = 0;
      double totaleMegabytesScaricati = 0;
      string valoreCryptSdk = string.Empty;
      string valoreCryptBFw = string.Empty;
      ClsSecurity security = new ClsSecurity(this);
      ClsDatiLicenza datilic = security.GetdatiLicenza();
      try {
        datilic.CodiceControllo = string.Empty;

        //Get MB acquistati
        security.LeggiLicenzaDaDB();
        pacchettoMegabytes = security.GetNumUtentiAcquistatiModulo(security.GetNomeModuloFromId(ClsStrutture.enumModuli.BUSINESSFILESDK));

        valoreCryptSdk = ClsRALVENIAParametri.GetCodiceControllo();
        valoreCryptBFw = ClsParametri.GetCodiceControllo();
        //Controlli
        if (VerifyCheck(valoreCryptSdk, valoreCryptBFw, out errore) &&
          DecryptTotMega(valoreCryptSdk, out totaleMegabytesScaricati, out errore)) {
          if (Math.Round(totaleMegabyteScaricati, 6) < Math.Round(totaleMegabytesScaricati, 6)) {
            errore = $"Traffico dati esaurito - contattare il fornitore dell’app per aumentare il traffico dati S: {Math.Round(totaleMegabyteScaricati, 6)}, R: {Math.Round(totaleMegabytesScaricati, 6)}, P: {pacchettoMegabytes}";
            return false;
          }

          //Set un nuovo valore della quota di incidenza sdk nei parametri
          if (pacchettoMegabytes >= totaleMegabyteScaricati) {
            incidenza = Math.Round(100 * totaleMegabyteScaricati / pacchettoMegabytes, 6);
            //Encrypt codice di controllo
            if (EncryptTotMega(totaleMegabyteScaricati, out valoreCryptSdk, out errore) &&
              ClsRALVENIAParametri.SetCodiceControllo(valoreCryptSdk, out errore)) {
              ClsParametri.SetCodiceControllo(valoreCryptSdk, out errore);
              return true;
            }
          }
          return true;
        }
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_StatusQuota(): " + ex.Message;
      } finally {
        datilic = null;
        security = null;
      }
      return false;
    }

    /// <summary>
    /// Restituzione del nome file della categoria di default da un path completo
    /// </summary>
    /// <param name="pathFile"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public string SDK_BFile_GetNomeFile(string pathFile, out string errore) {
      errore = string.Empty;
      string nomeFile = string.Empty;
      try {
        nomeFile = Path.GetFileName(pathFile);
        if (!string.IsNullOrEmpty(nomeFile)) {
          nomeFile = nomeFile.Replace("ENCR_", "");
        }
        return nomeFile;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_GetNomeFile(): " + ex.Message;
      }
      return string.Empty;
    }

    /// <summary>
    /// Restituzione del nome del file decriptato originale dal path del file indicizzato
    /// </summary>
    /// <param name="pathFile"></param>
    /// <param name="nomefile"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public string SDK_BFile_GetNomeFileOriginale(string pathFile, string nomefile, out string errore) {
      errore = string.Empty;
      try {
        string nomeFileDecript = string.Empty;
        if (!string.IsNullOrEmpty(pathFile) && pathFile.Trim().Length > 0) {
          if (string.IsNullOrEmpty(nomefile) || nomefile.Trim().Length == 0) {
            ClsGestoreFiles.TrovaNomeFileInPath(pathFile, out nomeFileDecript);
          } else {
            nomeFileDecript = nomefile;
          }
        }
        return nomeFileDecript;
      } catch (Exception ex) {
        errore = "Errore SDK_BFile_GetNomeFileOriginale(): " + ex.Message;
      }
      return string.Empty;
    }

    /// <summary>
    /// Calcola il checksum MD5 e la dimensione del file indicizzato
    /// </summary>
    /// <param name="pathFile"></param>
    /// <param name="md5checksum"></param>
    /// <param name="dimensioneByte"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    public bool SDK_BFile_GetMD5Checksum(string pathFile, out string md5checksum, out long dimensioneByte, out string errore) {
      errore = string.Empty;
      string baseFileIndicizzati = string.Empty;
      bool isCryptFile = true;
      md5checksum = string.Empty;
      dimensioneByte = 0;
      try {
        ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out baseFileIndicizzati);
        string pathCompleto = baseFileIndicizzati + "\\" + pathFile;
        string cartellaBaseCompleta = Path.GetFullPath(baseFileIndicizzati + "\\");
        if (!Path.GetFullPath(pathCompleto).StartsWith(cartellaBaseCompleta, StringComparison.OrdinalIgnoreCase)) {
          errore = "Errore SDK_BFile_GetMD5Checksum(): il percorso del file non è valido";
          return false;
        }
        return ClsGestoreFiles.GetMD5Checksum(pathCompleto, isCryptFile, out md5checksum, out dimensioneByte, out errore);

      } catch (Exception ex) {
        errore = "Errore SDK_BFile_GetMD5Checksum(): " + ex.Message;
      }
      return false;
    }

    #region Private Methods
    /// <summary>
    /// Restituzione del datatable con i risultati dal filtro testuale o filtro by FiltroGenerico
    /// </summary>
    /// <param name="idCategoria"></param>
    /// <param name="filtertext"></param>
    /// <param name="offsetRecord"></param>
    /// <param name="topRecord"></param>
    /// <param name="filtri"></param>
    /// <param name="dtDocumenti"></param>
    private void FiltroSuCategoria(int idCategoria, string filtertext, int offsetRecord, int topRecord, List<ClsFiltroGenerico> filtri,
      out DataTable dtDocumenti) {
      dtDocumenti = null;
      ClsCategoria categoria = new ClsCategoria(this);
      string articolatoTestoCategoria = " OR ";
      try {
        List<ClsFiltroGenerico> lsFiltri = new List<ClsFiltroGenerico>();
        if (!string.IsNullOrEmpty(filtertext)) {
          using (ClsDocumento documento = ClsDocumento.GetDocumentoById(idCategoria, 0, ClsFramework.CodiceDitta, false, null, false)) {
            if (documento != null) {
              foreach (ValoriCorpoDocumento valoreCorpoDocumento in documento.ValoriCorpo) {
                //Si aggiungono alla query solo i campi di tipo alfanumerico
                if (!valoreCorpoDocumento.CorpoCat.NascondiAdUtente && valoreCorpoDocumento.CorpoCat.Visibile &&
                  valoreCorpoDocumento.CorpoCat.Tipo.Equals("A")) {
                  foreach (string testo in filtertext.Split(' ')) {
                    ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                    filtro.NomeFiltro = valoreCorpoDocumento.CorpoCat.Nome;
                    filtro.Operatore = "contiene";
                    filtro.Tipo = Tipo.GetTipoGenericByLettera(valoreCorpoDocumento.CorpoCat.Tipo);
                    filtro.Valore = testo;
                    lsFiltri.Add(filtro);
                  }
                }
              }
            }
          }
        } else if (filtri != null && filtri.Count > 0) {
          articolatoTestoCategoria = " AND ";
          lsFiltri = filtri;
        }
        dtDocumenti = categoria.GetDocumentiCategoria(idCategoria, lsFiltri, offsetRecord, topRecord,
          " DataUltimaModifica DESC, IdCampo DESC ", articolatoTestoCategoria);
      } catch (Exception ex) {
        throw ex;
      } finally {
        categoria = null;
      }
    }

    /// <summary>
    /// Salva il base64 in formato File nel FileSystem
    /// </summary>
    /// <param name="base64FileContent"></param>
    /// <param name="pathFileName"></param>
    /// <param name="file"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    private bool SaveBase64ToFileSystem(string base64FileContent, string pathFileName, out Stream file, out string errore) {
      errore = "";
      file = null;
      try {
        Stream s = new MemoryStream(Convert.FromBase64String(base64FileContent));
        if (ClsGestoreFiles.SalvaFileByPathAssoluto(s, pathFileName, false, false)) {
          file = s;
          return true;
        }
      } catch (Exception ex) {
        errore = "Errore SaveBase64ToFileSystem(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Verifica i checksum per capire se il valore del controllo sia corrente
    /// </summary>
    /// <param name="valoreCrypt1"></param>
    /// <param name="valoreCrypt2"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    private bool VerifyCheck(string valoreCrypt1, string valoreCrypt2, out string errore) {
      errore = string.Empty;
      try {
        if (valoreCrypt1 == valoreCrypt2) {
          return true;
        } else {
          errore = "Attenzione! Problemi con i MB acquistati";
        }
      } catch (Exception ex) {
        errore = "Errore CoerenzaCampi(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Decrypt del campo MB
    /// </summary>
    /// <param name="valoreCrypt"></param>
    /// <param name="totMegabytes"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    private bool DecryptTotMega(string valoreCrypt, out double totMegabytes, out string errore) {
      errore = string.Empty;
      totMegabytes = 0;
      string decrypt = string.Empty;
      double decryptDouble = 0;
      try {
        if (ClsCrypt.Decrypt(valoreCrypt, ref decrypt, false)) {
          if (double.TryParse(decrypt, out decryptDouble)) {
            totMegabytes = decryptDouble;
            return true;
          } else {
            errore = "Errore DecryptTotMega(): " + decrypt;
          }
        }
      } catch (Exception ex) {
        errore = "Errore DecryptTotMega(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Encrypt del campo MB
    /// </summary>
    /// <param name="totMegabytes"></param>
    /// <param name="valoreCrypt"></param>
    /// <param name="errore"></param>
    /// <returns></returns>
    private bool EncryptTotMega(double totMegabytes, out string valoreCrypt, out string errore) {
      errore = string.Empty;
      valoreCrypt = string.Empty;
      string encrypt = string.Empty;
      try {
        if (ClsCrypt.Crypta(totMegabytes.ToString(), ref encrypt, false)) {
          valoreCrypt = encrypt;
          return true;
        }
      } catch (Exception ex) {
        errore = "Errore EncryptTotMega(): " + ex.Message;
      }
      return false;
    }

    /// <summary>
    /// Ritorna TRUE se il modulo BFCRYPT è attivo
    /// </summary>
    /// <returns></returns>
    private bool IsModuloCryptAttivo() {
      bool isModuloCryptAttivo = false;
      using (ClsSecurity sec = new ClsSecurity(null)) {
        if (sec.IsModuloPresenteSuLic(ClsStrutture.enumModuli.BF_CRYPT)) {
          if (ClsEncryptionSecurity.GDPR_Modulo.Value)
            isModuloCryptAttivo = true;
        }
      }
      return isModuloCryptAttivo;
    }

    #endregion
    #endregion


    #region Fatture Elettroniche Gateway
    /// <summary>
    /// Esegue il test di login e l'inizializzazione delle variabili di login
    /// </summary>
    /// <param name="username">username per test login</param>
    /// <param name="password">password per test login</param>
    /// <param name="ditta">ditta</param>
    /// <param name="errore">eventuale messaggio di errore</param>
    /// <returns>true/false</returns>
    public bool SDK_FEGateway_Initialize(string username, string password, string ditta, out string errore) {
      ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
      ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Errore;
      errore = string.Empty;
      if (!new ClsSecurity(this).ValidaLoginBySHA2(username, password, out errore)) {
        return false;
      }
      return InitFunzioniGestione(username, password, ditta, false, out errore);
    }

    /// <summary>
    /// Legge da BF della company indicata i parametri dell'anagrafica Ditte, dei Parametri, dei Compilatori
    /// </summary>
    /// <param name="parametriFe">lista contenente i parametri di Business File</param>
    /// <param name="errore">eventuale messaggio di errore da tornare</param>
    /// <returns>true/false</returns>
    public bool SDK_FEGateway_GetParametriDitteImpInf(out List<ClsFE_Parametri> parametriFe, out string errore) {
      errore = string.Empty;
      parametriFe = new List<ClsFE_Parametri>();
      ClsDitte.Ditte_Collection dittaBF = new ClsDitte.Ditte_Collection();
      ClsFE_Parametri paramBF = new ClsFE_Parametri();
      if (SDK_BFile_GetElencoDitte(out dittaBF, out errore)) {
        foreach (ClsDitte ditta in dittaBF) {
          using (ClsASImprontaInfAnagrafiDitte anagrafica = ClsASImprontaInfAnagrafiDitte.GetByPreferitoAssociato(ditta.Codice)) {
            try {
              if (anagrafica != null) {
                if (GetParametri(anagrafica.Codice, ref paramBF, ref errore)) {
                  paramBF.DittaBfCod = ditta.Codice;
                  paramBF.DittaBfDescr = ditta.Descrizione;
                  parametriFe.Add(paramBF);
                }
              }
            } catch (Exception ex) {
              errore = "SDK_FEGateway_GetParametriDitteImpInf(). Errore: " + ex.Message;
              continue;
            }
          }
        }
        return true;
      }
      return false;
    }

    /// <summary>
    /// Archiviazione della Fattura Elettronica Passiva
    /// </summary>
    /// <param name="dittaBf">ditta a cui appartiene la fattura</param>
    /// <param name="utenteBf">utente con cui eseguire l'importazione</param>
    /// <param name="codCategoria">codice della categoria su cui importare la fattura</param>
    /// <param name="pathTmp">path della fattura firmata</param>
    /// <param name="pathTmpInChiaro">path della fattura in chiaro</param>
    /// <param name="vAnnoProtocollo">anno di protocollo ATT</param>
    /// <param name="vNumProtocollo">numero di protocollo ATT</param>
    /// <param name="numCampoAnnoProtocollo">numero campo anno protocollo da aggiornare</param>
    /// <param name="numCampoNumProtocollo">numero campo numero protocollo da aggiornare</param>
    /// <param name="idDocumento">id del documento salvato da BF </param>
    /// <param name="err">messaggio di errore</param>
    /// <returns></returns>
    public bool SDK_FEGateway_ArchiviaDocumento(string dittaBf, string utenteBf, int codCategoria, string pathTmp,
      string pathTmpInChiaro, int vAnnoProtocollo, int vNumProtocollo, int numCampoAnnoProtocollo,
      int numCampoNumProtocollo, out int idDocumento, out string err) {
      err = null;
      idDocumento = 0;
      DateTime vDataInvio;
      vDataInvio = new DateTime();
      string vNomeFile = null, vFatturaId = null, vCedPrestId = null, vCedPrestDenominazione = null, vPartIvaCodFisc = null;
      ClsStrutture.enumMessaggeType tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
      ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Errore;
      ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
      try {
        if (InitFunzioniGestione(utenteBf, null, dittaBf, false, out err)) {
          using (ClsDocumento doc = ClsDocumento.GetDocumentoById(codCategoria, 0, false)) {
            if (!doc.ValorizzaAttributiFEdaFile("", pathTmpInChiaro, false, ref vDataInvio, ref vNomeFile,
              ref vFatturaId, ref vCedPrestId, ref vCedPrestDenominazione, ref vPartIvaCodFisc, ref err)) {
              err = "SDK_FEGateway_ArchiviaDocumento(). Impossibile valorizzare gli attributi da file FE Passiva";
              return false;
            }

            ValoriCorpoDocumento valorecorpo = doc.ValoriCorpo.Find(c => c.CorpoCat.NumCampo == numCampoAnnoProtocollo);
            if (valorecorpo != null) {
              if (valorecorpo.Valore.Trim() == "0") {
                valorecorpo.Valore = vAnnoProtocollo.ToString();
              }
            } else {
              err = "SDK_FEGateway_ArchiviaDocumento(). Il campo Anno Protocollo non è stato trovato con il NumeroCampo specificato nei parametri";
              return false;
            }
            valorecorpo = doc.ValoriCorpo.Find(c => c.CorpoCat.NumCampo == numCampoNumProtocollo);
            if (valorecorpo != null) {
              if (valorecorpo.Valore.Trim() == "0") {
                valorecorpo.Valore = vNumProtocollo.ToString();
              }
            } else {
              err = "SDK_FEGateway_ArchiviaDocumento(). Il campo Numero Protocollo non è stato trovato con il NumeroCampo specificato nei parametri";
              return false;
            }
            doc.MantieniFileOriginale = true;
            doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = Path.GetFileName(pathTmp);
            doc.LoadStreamFromfile(pathTmp, false);
            doc.PathCompletoFile = pathTmp;
            doc.PathCompletoFileDowload = pathTmp;
            if (doc.SalvaDocumento()) {
              idDocumento = (int)doc.IdDocumento;
              return true;
            }
            err = "SDK_FEGateway_ArchiviaDocumento(). Salvataggio del documento in Business File non effettuato ";
            List<ClsErrore> elencoErr = ClsGestioneMessaggi.GetListaMessaggiErrore();
            if (elencoErr != null) {
              foreach (ClsErrore err1 in elencoErr) {
                err = err + err1.Descrizione + Environment.NewLine;
              }
            }
          }
        }
      } catch (Exception ex) {
        err = ex.Message;
      } finally {
        ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
        ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
      }
      return false;
    }

    /// <summary>
    /// Import di una singola Fattura Elettronica Passiva
    /// </summary>
    /// <param name="dittaBf">ditta a cui importare la fattura</param>
    /// <param name="utenteBf">utente con cui importare la fattura</param>
    /// <param name="nomeFatturaCompleto">path completo del file fattura</param>
    /// <param name="nomeFatturaEstensione">nome del file fattura con estensione</param>
    /// <param name="idConsolle">id della riga di consolle</param>
    /// <param name="err">messaggio di errore</param>
    /// <returns></returns>
    public bool SDK_FEGateway_ImportaFattElettManuale(string dittaBf, string utenteBf, string nomeFatturaCompleto,
      string nomeFatturaEstensione, out int idConsolle, out string err) {
      err = null;
      idConsolle = 0;
      string descrizioneErrore = null, commenti = null, xml = null, ivaOCF = null, errore = null;
      string partitaIva = null, cFiscale = null, msg = null;
      bool errImport = false;
      DateTime dataInserimento;
      dataInserimento = new DateTime();
      ClsStrutture.enumMessaggeType tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
      ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Errore;
      ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
      if (InitFunzioniGestione(utenteBf, null, dittaBf, false, out err)) {
        ClsDocumento doc = new ClsDocumento(null);
        try {
          ClsFE_TipoDocumento tipoFattura = new ClsFE_TipoDocumento();
          if (ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(nomeFatturaCompleto, false, true, ref descrizioneErrore, ref errImport, ref tipoFattura, ref err, ref doc,
              ref dataInserimento, ref commenti, ref xml, ref ivaOCF, ref errore, ref partitaIva, ref cFiscale)) {
            doc.SetNomeFile(nomeFatturaEstensione);
            doc.MantieniFileOriginale = true;
            if (!doc.SalvaDocumentoNoMessaggiVideo(ref msg)) {
              err = "SDK_FEGateway_ImportaFattElettManuale(). Salvataggio del documento in Business File non effettuato. " + msg;
              List<ClsErrore> elencoErr = ClsGestioneMessaggi.GetListaMessaggiErrore();
              if (elencoErr != null) {
                foreach (ClsErrore err1 in elencoErr) {
                  err = err + err1.Descrizione + Environment.NewLine;
                }
              }
              return false;
            }
            //Aggiorno Consolle con Id Documento
            if (!ClsFE_Consolle.AggiornaConsollePostImport(true, descrizioneErrore, errImport, tipoFattura, doc, ref idConsolle, ref msg)) {
              err = "SDK_FEGateway_ImportaFattElettManuale(). Aggiornamento della Consolle non effettuato. " + msg;
              List<ClsErrore> elencoErr = ClsGestioneMessaggi.GetListaMessaggiErrore();
              if (elencoErr != null) {
                foreach (ClsErrore err1 in elencoErr) {
                  err = err + err1.Descrizione + Environment.NewLine;
                }
              }
              return false;
            }
            return true;
          }
        } catch (Exception ex) {
          err = ex.Message;
        } finally {
          if (doc != null) {
            doc.Dispose();
          }
          ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
          ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
        }
      }
      return false;
    }


    #endregion
  }
}
