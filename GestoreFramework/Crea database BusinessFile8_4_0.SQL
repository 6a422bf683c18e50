-- Business File 8.4.0: the tables of a new database (run by ClsGestioneDB.CreaNuovoDatabase), then the rows the programs start from.
-- One statement between GO lines. Columns as the DB classes read and write them.
CREATE TABLE [Acquisizione_PreferenzeUtenti] (
    [Utente] NVARCHAR(50) NOT NULL,
    [LastProfilo] SMALLINT NULL,
    [LastPeriferica] NVARCHAR(50) NULL,
    CONSTRAINT [PK_Acquisizione_PreferenzeUtenti] PRIMARY KEY ([Utente])
)
GO

CREATE TABLE [Acquisizione_Profili] (
    [Codice] SMALLINT NOT NULL,
    [Utente] NVARCHAR(50) NOT NULL,
    [Descrizione] NVARCHAR(50) NULL,
    CONSTRAINT [PK_Acquisizione_Profili] PRIMARY KEY ([Codice], [Utente])
)
GO

CREATE TABLE [Acquisizione_ValoriCorrenti] (
    [CodiceProfilo] SMALLINT NOT NULL,
    [Utente] NVARCHAR(50) NOT NULL,
    [TipoAcquisizione] SMALLINT NULL,
    [Alimentazione] SMALLINT NULL,
    [TipoImmagine] SMALLINT NULL,
    [Luminosita] INT NULL,
    [Contrasto] INT NULL,
    [Risoluzione] SMALLINT NULL,
    [FormatoPagina] NVARCHAR(30) NULL,
    [Deskew] NVARCHAR(1) NULL,
    [Duplex] NVARCHAR(1) NULL,
    [EliminaPagineBianche] NVARCHAR(1) NULL,
    CONSTRAINT [PK_Acquisizione_ValoriCorrenti] PRIMARY KEY ([CodiceProfilo], [Utente])
)
GO

CREATE TABLE [Acquisizione_ValoriDefault] (
    [CodiceProfilo] SMALLINT NOT NULL,
    [Utente] NVARCHAR(50) NOT NULL,
    [TipoAcquisizione] SMALLINT NULL,
    [Alimentazione] SMALLINT NULL,
    [TipoImmagine] SMALLINT NULL,
    [Luminosita] INT NULL,
    [Contrasto] INT NULL,
    [Risoluzione] SMALLINT NULL,
    [FormatoPagina] NVARCHAR(30) NULL,
    [Deskew] NVARCHAR(1) NULL,
    [Duplex] NVARCHAR(1) NULL,
    [EliminaPagineBianche] NVARCHAR(1) NULL,
    CONSTRAINT [PK_Acquisizione_ValoriDefault] PRIMARY KEY ([CodiceProfilo], [Utente])
)
GO

CREATE TABLE [AS_Allert] (
    [AS_AllertID] INT NOT NULL,
    [Login] NVARCHAR(50) NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [DataAllert] DATETIME NULL,
    [TipoAllert] NVARCHAR(50) NULL,
    [Messaggio] NVARCHAR(500) NULL,
    CONSTRAINT [PK_AS_Allert] PRIMARY KEY ([AS_AllertID])
)
GO

CREATE TABLE [AS_CampiCategorie] (
    [CodCategoria] INT NOT NULL,
    [CodCampoCategoria] INT NOT NULL,
    [CodCampoTipoDocumento] INT NOT NULL,
    CONSTRAINT [PK_AS_CampiCategorie] PRIMARY KEY ([CodCategoria], [CodCampoCategoria], [CodCampoTipoDocumento])
)
GO

CREATE TABLE [AS_CampiCategorie_Temp] (
    [instid] INT NOT NULL,
    [NumCampo_Cat] INT NOT NULL,
    [Posizione_Cat] INT NULL,
    [CodTabella_Cat] INT NULL,
    [CodCampo_Cat] INT NULL,
    [CodGruppo_Cat] INT NULL,
    [Tipo_Cat] NVARCHAR(1) NULL,
    [Lunghezza_Cat] SMALLINT NULL,
    [NomeTabellaBaseProvienienza_Cat] NVARCHAR(150) NULL,
    [ChiavePrimaria_Cat] NVARCHAR(1) NULL,
    [Descrizione_Cat] NVARCHAR(255) NULL,
    [CodCampo_TD] INT NULL,
    [Descrizione_TD] NVARCHAR(50) NULL,
    [Tipo_TD] NVARCHAR(1) NULL,
    [Lunghezza_TD] SMALLINT NULL,
    [ProgressivoNumerico_TD] NVARCHAR(1) NULL,
    [ProgressivoDataDa_TD] NVARCHAR(1) NULL,
    [ProgressivoDataA_TD] NVARCHAR(1) NULL,
    CONSTRAINT [PK_AS_CampiCategorie_Temp] PRIMARY KEY ([instid], [NumCampo_Cat])
)
GO

CREATE TABLE [AS_Categorie] (
    [CodCategoria] INT NOT NULL,
    [CodTipoDocumento] INT NULL,
    [CodClasseRaggruppamento] NVARCHAR(15) NULL,
    CONSTRAINT [PK_AS_Categorie] PRIMARY KEY ([CodCategoria])
)
GO

CREATE TABLE [AS_Categorie_Temp] (
    [instid] INT NOT NULL,
    [CodCategoria] INT NULL,
    [CodTipoDocumento] INT NULL,
    [CodClasseRaggruppamento] NVARCHAR(15) NULL,
    CONSTRAINT [PK_AS_Categorie_Temp] PRIMARY KEY ([instid])
)
GO

CREATE TABLE [AS_CheckScadenzaCertificato] (
    [CodiceDitta] NVARCHAR(15) NOT NULL,
    [CodiceCategoria] INT NOT NULL,
    [DataMinimaScadenzaCertificato] DATETIME NULL,
    CONSTRAINT [PK_AS_CheckScadenzaCertificato] PRIMARY KEY ([CodiceDitta], [CodiceCategoria])
)
GO

CREATE TABLE [AS_ClassiRaggruppamento] (
    [Codice] NVARCHAR(15) NOT NULL,
    [Descrizione] NVARCHAR(100) NULL,
    CONSTRAINT [PK_AS_ClassiRaggruppamento] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [AS_DirittiLotti] (
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [CodiceLotto] INT NOT NULL,
    [GestioneLotto] NVARCHAR(1) NULL,
    CONSTRAINT [PK_AS_DirittiLotti] PRIMARY KEY ([CodGruppo], [CodiceLotto])
)
GO

CREATE TABLE [AS_ImprontaInf_AnagrafiDitte] (
    [Codice] NVARCHAR(20) NOT NULL,
    [Descrizione] NVARCHAR(20) NULL,
    [TitContab_CodFiscale] NVARCHAR(16) NULL,
    [TitContab_TipoSoggetto] NVARCHAR(1) NULL,
    [TitContab_Cognome] NVARCHAR(60) NULL,
    [TitContab_Nome] NVARCHAR(60) NULL,
    [TitContab_Sesso] NVARCHAR(1) NULL,
    [TitContab_ComuneStatoNascita] NVARCHAR(40) NULL,
    [TitContab_Provincia] NVARCHAR(2) NULL,
    [TitContab_DataNascita] DATETIME NULL,
    [TitContab_Denominazione] NVARCHAR(60) NULL,
    [TitContab_DomFisc_ComuneStato] NVARCHAR(40) NULL,
    [TitContab_DomFisc_Provincia] NVARCHAR(2) NULL,
    [TitContab_DomFisc_FrazVia] NVARCHAR(60) NULL,
    [TitContab_DomFisc_NumCivico] NVARCHAR(6) NULL,
    [TitContab_DomFisc_Cap] NVARCHAR(5) NULL,
    [TitContab_FatturazioneElettronica] NVARCHAR(1) NULL,
    [RespConserv_CodFiscale] NVARCHAR(16) NULL,
    [RespConserv_TipoSoggetto] NVARCHAR(1) NULL,
    [RespConserv_Cognome] NVARCHAR(60) NULL,
    [RespConserv_Nome] NVARCHAR(60) NULL,
    [RespConserv_Sesso] NVARCHAR(1) NULL,
    [RespConserv_ComuneStatoNascita] NVARCHAR(40) NULL,
    [RespConserv_Provincia] NVARCHAR(2) NULL,
    [RespConserv_DataNascita] DATETIME NULL,
    [RespConserv_Denominazione] NVARCHAR(60) NULL,
    [RespConserv_DomFisc_ComuneStato] NVARCHAR(40) NULL,
    [RespConserv_DomFisc_Provincia] NVARCHAR(2) NULL,
    [RespConserv_DomFisc_FrazVia] NVARCHAR(35) NULL,
    [RespConserv_DomFisc_NumCivico] NVARCHAR(6) NULL,
    [RespConserv_DomFisc_Cap] NVARCHAR(5) NULL,
    [DatiTrasm_SoggettoObbTrasm] NVARCHAR(16) NULL,
    [IntermediarioTrasm_Usato] NVARCHAR(1) NULL,
    [IntermediarioTrasm_CodFisc] NVARCHAR(16) NULL,
    [IntermediarioTrasm_NumIscrCaf] NVARCHAR(5) NULL,
    [IntermediarioTrasm_ImpegnoTrasm] SMALLINT NULL,
    [IntermediarioTrasm_DataImpegno] DATETIME NULL,
    [LuogoCons_ComuneStato] NVARCHAR(40) NULL,
    [LuogoCons_Provincia] NVARCHAR(2) NULL,
    [LuogoCons_FrazVia] NVARCHAR(35) NULL,
    [LuogoCons_NumCivico] NVARCHAR(6) NULL,
    [LuogoCons_Cap] NVARCHAR(5) NULL,
    [TitContab_PartitaIva] NVARCHAR(16) NULL,
    CONSTRAINT [PK_AS_ImprontaInf_AnagrafiDitte] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [AS_ImprontaInf_Delegati] (
    [DescrSintetica] NVARCHAR(100) NULL,
    [CodFiscale] NVARCHAR(16) NULL,
    [TipoSoggetto] NVARCHAR(1) NULL,
    [Cognome] NVARCHAR(60) NULL,
    [Nome] NVARCHAR(60) NULL,
    [Sesso] NVARCHAR(1) NULL,
    [ComuneStatoNascita] NVARCHAR(40) NULL,
    [Provincia] NVARCHAR(2) NULL,
    [DataNascita] DATETIME NULL,
    [Denominazione] NVARCHAR(60) NULL,
    [DomFisc_ComuneStato] NVARCHAR(40) NULL,
    [DomFisc_Provincia] NVARCHAR(2) NULL,
    [DomFisc_FrazVia] NVARCHAR(35) NULL,
    [DomFisc_NumCivico] NVARCHAR(6) NULL,
    [DomFisc_Cap] NVARCHAR(5) NULL,
    [Id] INT IDENTITY(1,1) NOT NULL,
    CONSTRAINT [PK_AS_ImprontaInf_Delegati] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [AS_ImprontaInf_DitteBFDitteImpronta] (
    [CodiceDittaBF] NVARCHAR(15) NOT NULL,
    [CodiceAnagrafeDittaImprInf] NVARCHAR(20) NOT NULL,
    [Predefinito] NVARCHAR(1) NULL,
    [DescrDittaImpronta] NVARCHAR(255) NULL,
    CONSTRAINT [PK_AS_ImprontaInf_DitteBFDitteImpronta] PRIMARY KEY ([CodiceDittaBF], [CodiceAnagrafeDittaImprInf])
)
GO

CREATE TABLE [AS_ImprontaInf_DitteDelegati] (
    [IdDelegato] INT NOT NULL,
    [CodiceAnagrafeDittaImprInf] NVARCHAR(20) NOT NULL,
    CONSTRAINT [PK_AS_ImprontaInf_DitteDelegati] PRIMARY KEY ([IdDelegato], [CodiceAnagrafeDittaImprInf])
)
GO

CREATE TABLE [AS_ImprontaInf_TipiDocumento] (
    [Codice] SMALLINT NOT NULL,
    [Descrizione] NVARCHAR(255) NULL,
    [ValoreTagXml] NVARCHAR(255) NULL,
    CONSTRAINT [PK_AS_ImprontaInf_TipiDocumento] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [AS_IndiciConser] (
    [Id] INT NOT NULL,
    [CodiceLotto] INT NULL,
    [CodiceTipoDocumento] INT NULL,
    [NomeFile] NVARCHAR(500) NULL,
    [Id_Notifica] INT NULL,
    [Id_PadreNotifica] NVARCHAR(50) NULL,
    [MessageId] NVARCHAR(500) NULL,
    [DataNotifica] DATETIME NULL,
    [Tipo] NVARCHAR(500) NULL,
    [IdCategoria] INT NULL,
    [IdCampo] INT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [TipoDoc] NVARCHAR(255) NULL,
    [CodCampo] NVARCHAR(255) NULL,
    [AttributoConservazione] NVARCHAR(255) NULL,
    CONSTRAINT [PK_AS_IndiciConser] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [AS_IndiciPacchetti] (
    [Id_Indice] INT NOT NULL,
    [Tipo] NVARCHAR(50) NULL,
    [Codicelotto] INT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [TipoDocumento] INT NULL,
    [ClasseRaggruppamento] NVARCHAR(15) NULL,
    [Esito] NVARCHAR(100) NULL,
    [DataCreazione] DATETIME NULL,
    [CodiceAnagraficaDittaImprontaInf] NVARCHAR(20) NULL,
    [CodiceCategoria] INT NULL,
    [FileXml] NVARCHAR(MAX) NULL,
    [IdCampo] INT NULL,
    [Motivazione] NVARCHAR(1000) NULL,
    CONSTRAINT [PK_AS_IndiciPacchetti] PRIMARY KEY ([Id_Indice])
)
GO

CREATE TABLE [AS_LogConservazione] (
    [Utente] NVARCHAR(150) NULL,
    [Ditta] NVARCHAR(150) NULL,
    [DittaImprontaInformatica] NVARCHAR(150) NULL,
    [Data] DATETIME NULL,
    [Parametri] NVARCHAR(500) NULL,
    [Descrizione] NVARCHAR(500) NULL,
    [Risultato] NVARCHAR(500) NULL,
    [TipoElaborazione] NVARCHAR(500) NULL,
    [LogConservazioneID] INT IDENTITY(1,1) NOT NULL,
    CONSTRAINT [PK_AS_LogConservazione] PRIMARY KEY ([LogConservazioneID])
)
GO

CREATE TABLE [AS_Lotti_Corpo] (
    [CodLotto] INT NOT NULL,
    [CodCategoria] INT NOT NULL,
    [CodCampo] INT NOT NULL,
    [RespintoDaSolrilin] NVARCHAR(1) NULL,
    CONSTRAINT [PK_AS_Lotti_Corpo] PRIMARY KEY ([CodLotto], [CodCategoria], [CodCampo])
)
GO

CREATE TABLE [AS_Lotti_Testata] (
    [Codice] INT NOT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [CodDescrittivo] NVARCHAR(100) NULL,
    [TipoDocumento] INT NULL,
    [ClasseRaggruppamento] NVARCHAR(15) NULL,
    [Stato] NVARCHAR(1) NULL,
    [DataCreazione] DATETIME NULL,
    [DataChiusura] DATETIME NULL,
    [DataFirma] DATETIME NULL,
    [InizioProgressivo] INT NULL,
    [FineProgressivo] INT NULL,
    [InizioProgressivoData] DATETIME NULL,
    [FineProgressivoData] DATETIME NULL,
    [ValoreCampoRottura] NVARCHAR(255) NULL,
    [CodSupportoArchiviazioneMassa] NVARCHAR(30) NULL,
    [Note] NVARCHAR(1000) NULL,
    [ValoreCampoRottura2] NVARCHAR(255) NULL,
    [SaltaControlliProgrConAltriLotti] NVARCHAR(1) NULL,
    [NomeXmlPerInvioASolrilin] NVARCHAR(255) NULL,
    [RespintoDaSolrilin] NVARCHAR(1) NULL,
    [AnnoImpostaImprontaInf] SMALLINT NULL,
    [CodiceAnagraficaDittaImprontaInf] NVARCHAR(20) NULL,
    [SaltaControlliProgrInLotto] NVARCHAR(1) NULL,
    [StatoDocEasy] NVARCHAR(50) NULL,
    [ScartiDocEasy] NVARCHAR(255) NULL,
    [Storicizzato] NVARCHAR(1) NULL,
    [CodiceBackup] NVARCHAR(500) NULL,
    [PDV_Codice] NVARCHAR(150) NULL,
    [PDV_VersioneSoftware] NVARCHAR(50) NULL,
    [PDV_ProduttoreSoftware] NVARCHAR(150) NULL,
    [PDV_DataCreazione] DATETIME NULL,
    [PDV_Stato] NVARCHAR(50) NULL,
    [PDV_utente] NVARCHAR(500) NULL,
    [PDV_Produttore_Nome] NVARCHAR(500) NULL,
    [PDV_Produttore_CodFiscale] NVARCHAR(16) NULL,
    [PDV_Destinatario_Nome] NVARCHAR(500) NULL,
    [PDV_Destinatario_CodFiscale] NVARCHAR(16) NULL,
    [PDA_Codice] NVARCHAR(150) NULL,
    [PDA_VersioneSoftware] NVARCHAR(50) NULL,
    [PDA_ProduttoreSoftware] NVARCHAR(150) NULL,
    [PDA_DataCreazione] DATETIME NULL,
    [PDA_Stato] NVARCHAR(50) NULL,
    [PDA_utente] NVARCHAR(500) NULL,
    [PDA_ResponsabileConservazione_Nome] NVARCHAR(500) NULL,
    [PDA_PDA_ResponsabileConservazione_CodFiscale] NVARCHAR(16) NULL,
    [SaltaControlliFirmaValida] NVARCHAR(1) NULL,
    [DataUltimaVerificaIntegrita] DATETIME NULL,
    [DataUltimaModifica] DATETIME NULL,
    [ID_LavorazioneFenberia] INT NULL,
    [StatoFenberia] NVARCHAR(50) NULL,
    [RdVFenberia] NVARCHAR(MAX) NULL,
    CONSTRAINT [PK_AS_Lotti_Testata] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [AS_RicevutePacchetti] (
    [Id_Ricevuta] INT NOT NULL,
    [TipoRicevuta] NVARCHAR(50) NULL,
    [Codicelotto] INT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [TipoDocumento] INT NULL,
    [ClasseRaggruppamento] NVARCHAR(15) NULL,
    [Esito] NVARCHAR(100) NULL,
    [DataCreazione] DATETIME NULL,
    [CodiceAnagraficaDittaImprontaInf] NVARCHAR(20) NULL,
    [CodiceCategoria] INT NULL,
    [FileXml] NVARCHAR(MAX) NULL,
    [IdCampo] INT NULL,
    CONSTRAINT [PK_AS_RicevutePacchetti] PRIMARY KEY ([Id_Ricevuta])
)
GO

CREATE TABLE [AS_Solrilin_Metadati] (
    [Codice] NVARCHAR(10) NOT NULL,
    [Descrizione] NVARCHAR(20) NULL,
    [Standard] NVARCHAR(1) NULL,
    [PosizioneCampo] INT NULL,
    [Parziale] NVARCHAR(1) NULL,
    [Formula] NVARCHAR(255) NULL,
    CONSTRAINT [PK_AS_Solrilin_Metadati] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [AS_Solrilin_NomiProcedure] (
    [Codice] NVARCHAR(2) NOT NULL,
    [Descrizione] NVARCHAR(50) NULL,
    [NomeProcedura] NVARCHAR(30) NULL,
    CONSTRAINT [PK_AS_Solrilin_NomiProcedure] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [AS_Solrilin_Parametri] (
    [Id] INT NOT NULL,
    [XmlDiTest] NVARCHAR(1) NULL,
    [ZCode] NVARCHAR(10) NULL,
    [Username] NVARCHAR(50) NULL,
    [Password] NVARCHAR(50) NULL,
    [DominioHttp] NVARCHAR(255) NULL,
    [PageHttp] NVARCHAR(255) NULL,
    [PortaHttp] INT NULL,
    [DimensioneMaxPdfSolrilin] INT NULL,
    [LimitePagDocumentiGrandi] INT NULL,
    [WorkProcessId] NVARCHAR(9) NULL,
    [WorkProcessIdDocGrandi] NVARCHAR(9) NULL,
    CONSTRAINT [PK_AS_Solrilin_Parametri] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [AS_TipiDocumento_Corpo] (
    [CodTipoDocumento] INT NOT NULL,
    [CodCampo] INT NOT NULL,
    [Descrizione] NVARCHAR(50) NULL,
    [Tipo] NVARCHAR(1) NULL,
    [Lunghezza] SMALLINT NULL,
    [ProgressivoNumerico] NVARCHAR(1) NULL,
    [ProgressivoDataDa] NVARCHAR(1) NULL,
    [ProgressivoDataA] NVARCHAR(1) NULL,
    [CampoRottura] NVARCHAR(1) NULL,
    [Obbligatorio] NVARCHAR(1) NULL,
    [CampoControlloProgrLottoPrecedenti] NVARCHAR(1) NULL,
    [CodiceMetadatoSolrilin] NVARCHAR(10) NULL,
    [DataInizioValiditaDocumenti] NVARCHAR(1) NULL,
    [DataFineValiditaDocumenti] NVARCHAR(1) NULL,
    [CodCampoObbligatorietaAlternativa] INT NULL,
    [AttributoDocEasy] NVARCHAR(200) NULL,
    [AttributoConservazione] NVARCHAR(200) NULL,
    [AmmettiSpazio] NVARCHAR(1) NULL,
    CONSTRAINT [PK_AS_TipiDocumento_Corpo] PRIMARY KEY ([CodTipoDocumento], [CodCampo])
)
GO

CREATE TABLE [AS_TipiDocumento_Testata] (
    [Codice] INT NOT NULL,
    [Descrizione] NVARCHAR(50) NULL,
    [AmmetteControlloProgressivi] NVARCHAR(1) NULL,
    [Obbligatorio] NVARCHAR(1) NULL,
    [TipoProceduraSolrilin] NVARCHAR(2) NULL,
    [TipoDocImprontaInf] SMALLINT NULL,
    [flgDocEasy] NVARCHAR(1) NULL,
    [CartellaDocEasy] NVARCHAR(150) NULL,
    [ClasseDocumentaleDocEasy] NVARCHAR(200) NULL,
    [LUL] NVARCHAR(1) NULL,
    CONSTRAINT [PK_AS_TipiDocumento_Testata] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [AS_VisibilitaVerificatore] (
    [CodiceTipoDocumento] INT NOT NULL,
    [Anno] INT NOT NULL,
    CONSTRAINT [PK_AS_VisibilitaVerificatore] PRIMARY KEY ([CodiceTipoDocumento], [Anno])
)
GO

CREATE TABLE [BackUpStorico] (
    [IdBAckUp] INT NOT NULL,
    [CodiceBackUp] NVARCHAR(50) NULL,
    [DataEsecuzione] DATETIME NULL,
    [Server] NVARCHAR(100) NULL,
    [Login] NVARCHAR(100) NULL,
    [Password] NVARCHAR(500) NULL,
    [Db] NVARCHAR(100) NULL,
    [TipoAutenticazione] NVARCHAR(100) NULL,
    [CartellaBackupIndicizzati] NVARCHAR(255) NULL,
    [DataInizio] DATETIME NULL,
    [DataFine] DATETIME NULL,
    [CategorieFiltroDataCreazione] NVARCHAR(1) NULL,
    [CategorieFiltroDataModifica] NVARCHAR(1) NULL,
    [CategoriaCancellaRecord] NVARCHAR(1) NULL,
    [ElencoCodiciCategorie] NVARCHAR(255) NULL,
    [FascicoliStoricizzaManuali] NVARCHAR(1) NULL,
    [FascicoliStoricizzaAutomatici] NVARCHAR(1) NULL,
    [FascicoliFiltroDataApertura] NVARCHAR(1) NULL,
    [FascicoliFiltroDataChiusura] NVARCHAR(1) NULL,
    [FascicoloCancellaNonVuoto] NVARCHAR(1) NULL,
    [FascicoliStoricizza] NVARCHAR(1) NULL,
    [LottiStoricizza] NVARCHAR(1) NULL,
    [LottiCancellaDaDb] NVARCHAR(1) NULL,
    [TabelleDiBaseStoricizza] NVARCHAR(1) NULL,
    [LogElaborazione] NVARCHAR(255) NULL,
    [DBCorrente] NVARCHAR(1) NULL,
    CONSTRAINT [PK_BackUpStorico] PRIMARY KEY ([IdBAckUp])
)
GO

CREATE TABLE [Barcode_CodificaOggetti] (
    [CodiceOggetto] NVARCHAR(16) NOT NULL,
    [CodicePerBarcode] NVARCHAR(2) NULL,
    CONSTRAINT [PK_Barcode_CodificaOggetti] PRIMARY KEY ([CodiceOggetto])
)
GO

CREATE TABLE [Barcode_MappaturaCorpo] (
    [Progressivo] INT IDENTITY(1,1) NOT NULL,
    [CodiceTestaMappatura] INT NOT NULL,
    [CodCategoria] INT NOT NULL,
    [CodCampo] INT NOT NULL,
    [Inizio] INT NULL,
    [Lunghezza] INT NULL,
    [Valore] NVARCHAR(50) NULL,
    [Note] NVARCHAR(500) NULL,
    [TipoDato] NVARCHAR(1) NULL,
    CONSTRAINT [PK_Barcode_MappaturaCorpo] PRIMARY KEY ([Progressivo], [CodiceTestaMappatura], [CodCategoria], [CodCampo])
)
GO

CREATE TABLE [Barcode_MappaturaTesta] (
    [Codice] INT NOT NULL,
    [CodCategoria] INT NULL,
    [Descrizione] NVARCHAR(100) NULL,
    CONSTRAINT [PK_Barcode_MappaturaTesta] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [Barcode_Parametri] (
    [id] INT NOT NULL,
    [PercentualeTolleranza] FLOAT NULL,
    [ProgressivoBarcodeGenerico] INT NULL,
    [CodCategoriaArchiviazioneBarcodeGenerici] INT NULL,
    [GestisciBarcodeSpecifici] NVARCHAR(1) NULL,
    [GestisciBarcodeGenerici] NVARCHAR(1) NULL,
    [UtilizzaSerieTreCaratteri] NVARCHAR(1) NULL,
    [NumeroMassimoPagine] SMALLINT NULL,
    CONSTRAINT [PK_Barcode_Parametri] PRIMARY KEY ([id])
)
GO

CREATE TABLE [Barcode_Transcodifiche] (
    [Id] INT IDENTITY(1,1) NOT NULL,
    [Tipo] NVARCHAR(1) NULL,
    [StringaDaSostituire] NVARCHAR(10) NULL,
    [StringaSostitutiva] NVARCHAR(10) NULL,
    CONSTRAINT [PK_Barcode_Transcodifiche] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [BUS_CampiBusiness_Temp] (
    [instid] INT NOT NULL,
    [NomeCampo] NVARCHAR(100) NOT NULL,
    [Descrizione] NVARCHAR(200) NULL,
    CONSTRAINT [PK_BUS_CampiBusiness_Temp] PRIMARY KEY ([instid], [NomeCampo])
)
GO

CREATE TABLE [BUS_CodificaInternaOggetti] (
    [CodOggetto] NVARCHAR(16) NOT NULL,
    [TipologiaOggetto] NVARCHAR(10) NOT NULL,
    [CodificaInterna] NVARCHAR(50) NULL,
    [DescrizioneEstesa] NVARCHAR(100) NULL,
    CONSTRAINT [PK_BUS_CodificaInternaOggetti] PRIMARY KEY ([CodOggetto], [TipologiaOggetto])
)
GO

CREATE TABLE [BUS_CollegamentiPredefinitiCategorie_Corpo] (
    [CodOggetto] NVARCHAR(16) NOT NULL,
    [ProgressivoTipo] INT NOT NULL,
    [CodCategoria] INT NOT NULL,
    [NomeCampoBus] NVARCHAR(100) NULL,
    [CodiceCampoBed] INT NOT NULL,
    [Serie] NVARCHAR(3) NOT NULL,
    [Registro] NVARCHAR(1) NOT NULL,
    CONSTRAINT [PK_BUS_CollegamentiPredefinitiCategorie_Corpo] PRIMARY KEY ([CodOggetto], [ProgressivoTipo], [CodCategoria], [CodiceCampoBed], [Serie], [Registro])
)
GO

CREATE TABLE [BUS_CollegamentiPredefinitiCategorie_Testa] (
    [CodOggetto] NVARCHAR(16) NOT NULL,
    [ProgressivoTipo] INT NOT NULL,
    [CodCategoria] INT NOT NULL,
    [TipologiaOggetto] NVARCHAR(10) NULL,
    [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
    [Serie] NVARCHAR(3) NOT NULL,
    [FascicoloAutomatico] NVARCHAR(1) NULL,
    [TabellaGestionale] NVARCHAR(50) NULL,
    [ArchiviazioneConBarcode] NVARCHAR(1) NULL,
    [Registro] NVARCHAR(1) NOT NULL,
    CONSTRAINT [PK_BUS_CollegamentiPredefinitiCategorie_Testa] PRIMARY KEY ([CodOggetto], [ProgressivoTipo], [CodCategoria], [Serie], [Registro])
)
GO

CREATE TABLE [BUS_CollegamentiPredefinitiTabBase_Corpo] (
    [CodTabBase] INT NOT NULL,
    [CodCampoTabBase] INT NOT NULL,
    [DescrCampoTabBase] NVARCHAR(100) NULL,
    [CampoTabellaGestionale] NVARCHAR(100) NULL,
    CONSTRAINT [PK_BUS_CollegamentiPredefinitiTabBase_Corpo] PRIMARY KEY ([CodTabBase], [CodCampoTabBase])
)
GO

CREATE TABLE [BUS_CollegamentiPredefinitiTabBase_Testa] (
    [CodTabBase] INT NOT NULL,
    [DescrTabBase] NVARCHAR(100) NULL,
    [TabellaGestionale] NVARCHAR(100) NULL,
    [FiltroWhere] NVARCHAR(4000) NULL,
    [CampoCodiceDittaGestionale] NVARCHAR(100) NULL,
    [Attivo] NVARCHAR(1) NULL,
    CONSTRAINT [PK_BUS_CollegamentiPredefinitiTabBase_Testa] PRIMARY KEY ([CodTabBase])
)
GO

CREATE TABLE [BUS_Connessioni] (
    [AziendaBusiness] NVARCHAR(100) NOT NULL,
    [Descrizione] NVARCHAR(100) NULL,
    [Server] NVARCHAR(100) NULL,
    [Login] NVARCHAR(100) NULL,
    [Password] NVARCHAR(500) NULL,
    [Db] NVARCHAR(100) NULL,
    [TipoArcProc] NVARCHAR(1) NULL,
    [DbBusiness] NVARCHAR(1) NULL,
    [TipoDatabase] NVARCHAR(100) NULL,
    [Converita] INT NULL,
    [PathRpt] NVARCHAR(550) NULL,
    [PathAgg] NVARCHAR(550) NULL,
    [PosMenuFeBus] NVARCHAR(2) NULL,
    [IsSBC] NVARCHAR(1) NULL,
    CONSTRAINT [PK_BUS_Connessioni] PRIMARY KEY ([AziendaBusiness])
)
GO

CREATE TABLE [BUS_Ditte] (
    [DittaBed] NVARCHAR(15) NOT NULL,
    [AziendaBusiness] NVARCHAR(100) NOT NULL,
    [DittaBusiness] NVARCHAR(12) NOT NULL,
    CONSTRAINT [PK_BUS_Ditte] PRIMARY KEY ([DittaBed], [AziendaBusiness], [DittaBusiness])
)
GO

CREATE TABLE [BUS_FascicoliAutomatici] (
    [CodFascicolo] INT NOT NULL,
    [codditt] NVARCHAR(12) NULL,
    [tm_tipork] NVARCHAR(1) NULL,
    [tm_anno] SMALLINT NULL,
    [tm_serie] NVARCHAR(3) NULL,
    [tm_numdoc] INT NULL,
    [AziendaBusiness] NVARCHAR(100) NULL,
    [ar_codart] NVARCHAR(18) NULL,
    [mo_tipork] NVARCHAR(1) NULL,
    [mo_anno] SMALLINT NULL,
    [mo_serie] NVARCHAR(3) NULL,
    [mo_numord] INT NULL,
    [mo_riga] INT NULL,
    [mm_tipork] NVARCHAR(1) NULL,
    [mm_anno] SMALLINT NULL,
    [mm_serie] NVARCHAR(3) NULL,
    [mm_numdoc] INT NULL,
    [mm_riga] INT NULL,
    [mo_vers] INT NULL,
    [td_tipork] NVARCHAR(1) NULL,
    [td_anno] SMALLINT NULL,
    [td_serie] NVARCHAR(3) NULL,
    [td_numord] INT NULL,
    [an_conto] INT NULL,
    [pn_datreg] DATETIME NULL,
    [pn_numreg] INT NULL,
    [td_numrda] INT NULL,
    [to_rdotipork] NVARCHAR(1) NULL,
    [to_rdoanno] SMALLINT NULL,
    [to_rdoserie] NVARCHAR(1) NULL,
    [to_rdonum] INT NULL,
    [co_comme] INT NULL,
    [tb_codcage] SMALLINT NULL,
    [td_numrda1] INT NULL,
    [to_rdotipork1] NVARCHAR(1) NULL,
    [to_rdoanno1] SMALLINT NULL,
    [to_rdoserie1] NVARCHAR(1) NULL,
    [to_rdonum1] INT NULL,
    [co_comme1] INT NULL,
    [tb_codcage1] SMALLINT NULL,
    [le_codlead] INT NULL,
    [op_codoppo] INT NULL,
    [descrizioneFascicolo] NVARCHAR(255) NULL,
    CONSTRAINT [PK_BUS_FascicoliAutomatici] PRIMARY KEY ([CodFascicolo])
)
GO

CREATE TABLE [BUS_Link_CampiOggetto_CampiCategoria] (
    [AziendaBusiness] NVARCHAR(100) NOT NULL,
    [CodOggetto] NVARCHAR(16) NOT NULL,
    [ProgressivoTipo] INT NOT NULL,
    [CodCategoria] INT NOT NULL,
    [NomeCampoBus] NVARCHAR(100) NULL,
    [CodiceCampoBed] INT NOT NULL,
    [Serie] NVARCHAR(3) NOT NULL,
    [Registro] NVARCHAR(10) NOT NULL,
    CONSTRAINT [PK_BUS_Link_CampiOggetto_CampiCategoria] PRIMARY KEY ([AziendaBusiness], [CodOggetto], [ProgressivoTipo], [CodCategoria], [CodiceCampoBed], [Serie], [Registro])
)
GO

CREATE TABLE [BUS_LinkCampiTabBaseCampiGestionale] (
    [AziendaBusiness] NVARCHAR(100) NOT NULL,
    [CodTabBase] INT NOT NULL,
    [CodCampoTabBase] INT NOT NULL,
    [DescrCampoTabBase] NVARCHAR(100) NULL,
    [CampoTabellaGestionale] NVARCHAR(100) NULL,
    CONSTRAINT [PK_BUS_LinkCampiTabBaseCampiGestionale] PRIMARY KEY ([AziendaBusiness], [CodTabBase], [CodCampoTabBase])
)
GO

CREATE TABLE [BUS_LinkOggettiCategorie] (
    [AziendaBusiness] NVARCHAR(100) NOT NULL,
    [CodOggetto] NVARCHAR(16) NOT NULL,
    [ProgressivoTipo] INT NOT NULL,
    [CodCategoria] INT NOT NULL,
    [TipologiaOggetto] NVARCHAR(10) NULL,
    [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
    [Serie] NVARCHAR(3) NOT NULL,
    [FascicoloAutomatico] NVARCHAR(1) NULL,
    [TabellaGestionale] NVARCHAR(50) NULL,
    [ArchiviazioneConBarcode] NVARCHAR(1) NULL,
    [Registro] NVARCHAR(10) NOT NULL,
    [FiltroWhere] NVARCHAR(250) NOT NULL,
    [wmt_Codice] INT NULL,
    [FascicoliAutomaticiContabilizzazione] NVARCHAR(1) NULL,
    [ArchiviazioneAutomaticaMassiva] NVARCHAR(1) NULL,
    CONSTRAINT [PK_BUS_LinkOggettiCategorie] PRIMARY KEY ([AziendaBusiness], [CodOggetto], [ProgressivoTipo], [CodCategoria], [Serie], [Registro], [FiltroWhere])
)
GO

CREATE TABLE [BUS_LinkTabBaseTabGestionale] (
    [AziendaBusiness] NVARCHAR(100) NOT NULL,
    [CodTabBase] INT NOT NULL,
    [DescrTabBase] NVARCHAR(100) NULL,
    [TabellaGestionale] NVARCHAR(100) NULL,
    [FiltroWhere] NVARCHAR(4000) NULL,
    [CampoCodiceDittaGestionale] NVARCHAR(100) NULL,
    [Attivo] NVARCHAR(1) NULL,
    CONSTRAINT [PK_BUS_LinkTabBaseTabGestionale] PRIMARY KEY ([AziendaBusiness], [CodTabBase])
)
GO

CREATE TABLE [BUS_Oggetti] (
    [Codice] NVARCHAR(16) NOT NULL,
    [Descrizione] NVARCHAR(100) NULL,
    [Visibile] NVARCHAR(1) NULL,
    [TabellaGestionale] NVARCHAR(255) NULL,
    [Fl_Diff] NVARCHAR(1) NULL,
    [AmmetteSerie] NVARCHAR(1) NULL,
    [AmmetteTipoDoc] NVARCHAR(1) NULL,
    [AmmetteArchAuto] NVARCHAR(1) NULL,
    [AmmetteFascAuto] NVARCHAR(1) NULL,
    [CampiSalvataggioDoc] NVARCHAR(255) NULL,
    [AmmetteArchConBarcode] NVARCHAR(1) NULL,
    [AmmetteRegistro] NVARCHAR(1) NULL,
    [CampoRicerca] NVARCHAR(30) NULL,
    [CampoTipoDoc] NVARCHAR(30) NULL,
    [CampoSerie] NVARCHAR(30) NULL,
    [AmmetteWhere] NVARCHAR(1) NULL,
    [FunzioneNomeFascicolo] NVARCHAR(500) NULL,
    [CampoRegistro] NVARCHAR(30) NULL,
    [DescNomeCampoTabPrincipale] NVARCHAR(30) NULL,
    [DescTabDecodifica] NVARCHAR(30) NULL,
    [DescKeyTabDecodifica] NVARCHAR(30) NULL,
    [DescNomeCampoTabDecodifica] NVARCHAR(30) NULL,
    [DescNomeCampoRestituito] NVARCHAR(30) NULL,
    [SelectCampiAggiuntivi] NVARCHAR(500) NULL,
    [WhereFiltro] NVARCHAR(500) NULL,
    CONSTRAINT [PK_BUS_Oggetti] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [BUS_SalvataggioDoc] (
    [Id] INT NOT NULL,
    [CodiceCategoria] INT NOT NULL,
    [ChiaveRecordCategoria] INT NOT NULL,
    [DaArchiviazioneAutomatica] NVARCHAR(1) NULL,
    [codditt] NVARCHAR(20) NULL,
    [td_tipork] NVARCHAR(1) NULL,
    [td_anno] SMALLINT NULL,
    [td_serie] NVARCHAR(3) NULL,
    [td_numord] INT NULL,
    [tm_tipork] NVARCHAR(1) NULL,
    [tm_anno] SMALLINT NULL,
    [tm_serie] NVARCHAR(3) NULL,
    [tm_numdoc] INT NULL,
    [ar_codart] NVARCHAR(50) NULL,
    [an_conto] INT NULL,
    [pn_datreg] DATETIME NULL,
    [pn_numreg] INT NULL,
    [DaAssociazioneDifferita] NVARCHAR(1) NULL,
    [td_numrda] INT NULL,
    [to_rdotipork] NVARCHAR(1) NULL,
    [to_rdoanno] SMALLINT NULL,
    [to_rdoserie] NVARCHAR(3) NULL,
    [to_rdonum] INT NULL,
    [co_comme] INT NULL,
    [tb_codcage] SMALLINT NULL,
    [AziendaBusiness] NVARCHAR(100) NULL,
    [DaArchiviazioneConBarcode] NVARCHAR(1) NULL,
    [td_vers] INT NULL,
    [le_codlead] INT NULL,
    [op_codoppo] INT NULL,
    [PRINCIPALE] NVARCHAR(1) NULL,
    [MO_TIPORK] NVARCHAR(1) NULL,
    [MO_ANNO] SMALLINT NULL,
    [MO_SERIE] NVARCHAR(3) NULL,
    [MO_NUMORD] INT NULL,
    [MO_RIGA] INT NULL,
    [MM_TIPORK] NVARCHAR(1) NULL,
    [MM_ANNO] SMALLINT NULL,
    [MM_SERIE] NVARCHAR(3) NULL,
    [MM_NUMDOC] INT NULL,
    [MM_RIGA] INT NULL,
    [MO_VERS] INT NULL,
    [alo_lotto] INT NULL,
    [alo_codart] NVARCHAR(50) NULL,
    [alo_codalf] NVARCHAR(18) NULL,
    [IdAssociazioneMultifile] INT NULL,
    [tb_codcena] SMALLINT NULL,
    [ae_codcesp] INT NULL,
    [rl_matric] NVARCHAR(30) NULL,
    [op_codchia] INT NULL,
    [ap_codattp] INT NULL,
    [tb_codprob] INT NULL,
    [nnc_numcontr] INT NULL,
    [CodAnagra] INT NULL,
    [tb_codvett] SMALLINT NULL,
    [em_idmsgest] NVARCHAR(500) NULL,
    CONSTRAINT [PK_BUS_SalvataggioDoc] PRIMARY KEY ([Id], [CodiceCategoria], [ChiaveRecordCategoria])
)
GO

CREATE TABLE [BUS_TipologieOggetto_Temp] (
    [instid] INT NOT NULL,
    [Codice] NVARCHAR(10) NOT NULL,
    [Descrizione] NVARCHAR(300) NULL,
    CONSTRAINT [PK_BUS_TipologieOggetto_Temp] PRIMARY KEY ([instid], [Codice])
)
GO

CREATE TABLE [BUS_Utenti] (
    [UtenteBed] NVARCHAR(50) NOT NULL,
    [UtenteBusiness] NVARCHAR(20) NOT NULL,
    CONSTRAINT [PK_BUS_Utenti] PRIMARY KEY ([UtenteBed], [UtenteBusiness])
)
GO

CREATE TABLE [BUS_UtentiBusiness_Temp] (
    [instid] INT NOT NULL,
    [UtenteBusiness] NVARCHAR(20) NOT NULL,
    CONSTRAINT [PK_BUS_UtentiBusiness_Temp] PRIMARY KEY ([instid], [UtenteBusiness])
)
GO

CREATE TABLE [CampiCategoriaNonVisibiliWeb] (
    [CodScheda] INT NOT NULL,
    [NumCampo] INT NOT NULL,
    CONSTRAINT [PK_CampiCategoriaNonVisibiliWeb] PRIMARY KEY ([CodScheda], [NumCampo])
)
GO

CREATE TABLE [CampiNotifiche] (
    [CodiceDitta] NVARCHAR(15) NOT NULL,
    [CodScheda] INT NOT NULL,
    [NumCampo] INT NOT NULL,
    [Progressivo] INT NOT NULL,
    [ValoreCampo] NVARCHAR(250) NULL,
    [TestoOggetto] NVARCHAR(250) NULL,
    [TestoEmail] NVARCHAR(500) NULL,
    [indirizziEmail] NVARCHAR(500) NULL,
    CONSTRAINT [PK_CampiNotifiche] PRIMARY KEY ([CodiceDitta], [CodScheda], [NumCampo], [Progressivo])
)
GO

CREATE TABLE [CampiTabella] (
    [CodTabella] INT NOT NULL,
    [CodCampo] INT NOT NULL,
    [Posizione] INT NULL,
    [Nome] NVARCHAR(100) NULL,
    [Tipo] NVARCHAR(1) NULL,
    [Lunghezza] SMALLINT NULL,
    [ChiavePrimaria] NVARCHAR(1) NULL,
    [ValDefault] NVARCHAR(4000) NULL,
    [Univoco] NVARCHAR(1) NULL,
    [Obbligatorio] NVARCHAR(1) NULL,
    [Visibile] NVARCHAR(1) NULL,
    [Autoincrementante] NVARCHAR(1) NULL,
    [Metadato] NVARCHAR(100) NULL,
    [CampoOggettoBus] NVARCHAR(50) NULL,
    CONSTRAINT [PK_CampiTabella] PRIMARY KEY ([CodTabella], [CodCampo])
)
GO

CREATE TABLE [CampiTabella_Temp] (
    [instid] INT NOT NULL,
    [CodTabellaTemp] INT NOT NULL,
    [CodCampo] INT NOT NULL,
    [Nome] NVARCHAR(100) NULL,
    [Tipo] NVARCHAR(1) NULL,
    [Lunghezza] SMALLINT NULL,
    [ChiavePrimaria] NVARCHAR(1) NULL,
    [ValDefault] NVARCHAR(4000) NULL,
    [Univoco] NVARCHAR(1) NULL,
    [Obbligatorio] NVARCHAR(1) NULL,
    [Visibile] NVARCHAR(1) NULL,
    [Posizione] INT NULL,
    [Autoincrementante] NVARCHAR(1) NULL,
    CONSTRAINT [PK_CampiTabella_Temp] PRIMARY KEY ([instid], [CodTabellaTemp], [CodCampo])
)
GO

CREATE TABLE [Decodifica] (
    [Codice] NVARCHAR(30) NOT NULL,
    [Descrizione] NVARCHAR(30) NULL,
    CONSTRAINT [PK_Decodifica] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [DecodificaMagicNumber] (
    [Id] INT NOT NULL,
    [Tipo] NVARCHAR(50) NULL,
    [MagicNumberHex] NVARCHAR(50) NULL,
    [MagicNumberIso] NVARCHAR(50) NULL,
    [lunghezza] INT NULL,
    CONSTRAINT [PK_DecodificaMagicNumber] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [DIFF_Link_CampiOggetto_CampiCategoria] (
    [AziendaBusiness] NVARCHAR(100) NOT NULL,
    [CodOggetto] NVARCHAR(16) NOT NULL,
    [TipologiaOggetto] NVARCHAR(10) NOT NULL,
    [CodCategoria] INT NOT NULL,
    [NomeCampoBus] NVARCHAR(100) NULL,
    [CodiceCampoBed] INT NOT NULL,
    [Serie] NVARCHAR(3) NOT NULL,
    [Registro] NVARCHAR(1) NOT NULL,
    [ProgressivoTipo] NVARCHAR(255) NULL,
    CONSTRAINT [PK_DIFF_Link_CampiOggetto_CampiCategoria] PRIMARY KEY ([AziendaBusiness], [CodOggetto], [TipologiaOggetto], [CodCategoria], [CodiceCampoBed], [Serie], [Registro])
)
GO

CREATE TABLE [DIFF_LinkOggettiCategorie] (
    [AziendaBusiness] NVARCHAR(100) NOT NULL,
    [CodOggetto] NVARCHAR(16) NOT NULL,
    [TipologiaOggetto] NVARCHAR(10) NOT NULL,
    [CodCategoria] INT NOT NULL,
    [Serie] NVARCHAR(3) NOT NULL,
    [Registro] NVARCHAR(1) NOT NULL,
    [ProgressivoTipo] NVARCHAR(255) NULL,
    [ArchiviazioneAutomatica] NVARCHAR(255) NULL,
    [FascicoloAutomatico] NVARCHAR(255) NULL,
    [TabellaGestionale] NVARCHAR(255) NULL,
    [ArchiviazioneConBarcode] NVARCHAR(255) NULL,
    CONSTRAINT [PK_DIFF_LinkOggettiCategorie] PRIMARY KEY ([AziendaBusiness], [CodOggetto], [TipologiaOggetto], [CodCategoria], [Serie], [Registro])
)
GO

CREATE TABLE [DIFF_log] (
    [Id_Elab] INT NOT NULL,
    [NRiga] INT NOT NULL,
    [DataElab] DATETIME NULL,
    [TipoElab] NVARCHAR(255) NULL,
    [Utente] NVARCHAR(255) NULL,
    [Esito] NVARCHAR(255) NULL,
    [Note] NVARCHAR(MAX) NULL,
    [CodCategoria] INT NULL,
    [DittaBusiness] NVARCHAR(255) NULL,
    CONSTRAINT [PK_DIFF_log] PRIMARY KEY ([Id_Elab], [NRiga])
)
GO

CREATE TABLE [DIFF_Schedulazione] (
    [Id] INT NOT NULL,
    [Password] NVARCHAR(500) NULL,
    [Login] NVARCHAR(100) NULL,
    [DataIni] DATETIME NULL,
    [DataFine] DATETIME NULL,
    [DittaBF] NVARCHAR(15) NULL,
    [OggettoBusiness] NVARCHAR(16) NULL,
    [ElencoTipiDoc] NVARCHAR(1500) NULL,
    [codIni] NVARCHAR(255) NULL,
    [codFine] NVARCHAR(255) NULL,
    [assMultipla] NVARCHAR(255) NULL,
    CONSTRAINT [PK_DIFF_Schedulazione] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [DirittiDitta] (
    [Ditta] NVARCHAR(15) NOT NULL,
    [Tipo] NVARCHAR(1) NOT NULL,
    [Codice] INT NOT NULL,
    [Lettura] NVARCHAR(1) NULL,
    [Scrittura] NVARCHAR(1) NULL,
    CONSTRAINT [PK_DirittiDitta] PRIMARY KEY ([Ditta], [Tipo], [Codice])
)
GO

CREATE TABLE [DirittiDitta_Temp] (
    [instid] INT NOT NULL,
    [CodiceDitta] NVARCHAR(15) NOT NULL,
    [Tipo] NVARCHAR(1) NOT NULL,
    [Codice] INT NOT NULL,
    [DescrizioneDitta] NVARCHAR(200) NULL,
    [DescrizioneOggetto] NVARCHAR(255) NULL,
    [Lettura] NVARCHAR(1) NULL,
    [Scrittura] NVARCHAR(1) NULL,
    CONSTRAINT [PK_DirittiDitta_Temp] PRIMARY KEY ([instid], [CodiceDitta], [Tipo], [Codice])
)
GO

CREATE TABLE [DirittiGruppi] (
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [Tipo] NVARCHAR(1) NOT NULL,
    [Codice] INT NOT NULL,
    [Lettura] NVARCHAR(1) NULL,
    [Scrittura] NVARCHAR(1) NULL,
    [CopiaFile] NVARCHAR(1) NULL,
    CONSTRAINT [PK_DirittiGruppi] PRIMARY KEY ([CodGruppo], [Tipo], [Codice])
)
GO

CREATE TABLE [DirittiGruppi_Temp] (
    [instid] INT NOT NULL,
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [Tipo] NVARCHAR(1) NOT NULL,
    [Codice] INT NOT NULL,
    [Descrizione] NVARCHAR(255) NULL,
    [Lettura] NVARCHAR(1) NULL,
    [Scrittura] NVARCHAR(1) NULL,
    [CopiaFile] NVARCHAR(1) NULL,
    CONSTRAINT [PK_DirittiGruppi_Temp] PRIMARY KEY ([instid], [CodGruppo], [Tipo], [Codice])
)
GO

CREATE TABLE [DirittiGruppiDitta] (
    [CodiceDitta] NVARCHAR(15) NOT NULL,
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [Lettura] NVARCHAR(1) NULL,
    [Scrittura] NVARCHAR(1) NULL,
    [ConservazioneSost] NVARCHAR(1) NULL,
    CONSTRAINT [PK_DirittiGruppiDitta] PRIMARY KEY ([CodiceDitta], [CodGruppo])
)
GO

CREATE TABLE [DirittiGruppiDitta_Temp] (
    [instid] INT NOT NULL,
    [CodiceDitta] NVARCHAR(15) NOT NULL,
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [Descrizione] NVARCHAR(200) NULL,
    [Lettura] NVARCHAR(1) NULL,
    [Scrittura] NVARCHAR(1) NULL,
    [ConservazioneSost] NVARCHAR(1) NULL,
    CONSTRAINT [PK_DirittiGruppiDitta_Temp] PRIMARY KEY ([instid], [CodiceDitta], [CodGruppo])
)
GO

CREATE TABLE [Ditte] (
    [Codice] NVARCHAR(15) NOT NULL,
    [Descrizione] NVARCHAR(200) NULL,
    CONSTRAINT [PK_Ditte] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [ElencoParametri] (
    [IdParametro] INT NOT NULL,
    [DescrizioneParametro] NVARCHAR(100) NULL,
    [Note] NVARCHAR(MAX) NULL,
    CONSTRAINT [PK_ElencoParametri] PRIMARY KEY ([IdParametro])
)
GO

CREATE TABLE [ElencoParametriValori] (
    [IdParametriValori] INT NOT NULL,
    [Utente] NVARCHAR(50) NULL,
    [Ditta] NVARCHAR(15) NULL,
    [IdParametro] INT NULL,
    [ValoreParametro] NVARCHAR(250) NULL,
    CONSTRAINT [PK_ElencoParametriValori] PRIMARY KEY ([IdParametriValori])
)
GO

CREATE TABLE [Fascicoli_Corpo] (
    [CodFascicolo] INT NOT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [CodProspettiva] INT NOT NULL,
    [ChiaveProspettiva] INT NOT NULL,
    [DaFascicolazioneAutomatica] NVARCHAR(1) NULL,
    CONSTRAINT [PK_Fascicoli_Corpo] PRIMARY KEY ([CodFascicolo], [CodProspettiva], [ChiaveProspettiva])
)
GO

CREATE TABLE [Fascicoli_DirittiGruppi_Temp] (
    [instid] INT NOT NULL,
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [CodFascicolo] INT NOT NULL,
    [Scrittura] NVARCHAR(1) NULL,
    CONSTRAINT [PK_Fascicoli_DirittiGruppi_Temp] PRIMARY KEY ([instid], [CodGruppo], [CodFascicolo])
)
GO

CREATE TABLE [Fascicoli_Testa] (
    [Codice] INT NOT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [Descrizione] NVARCHAR(100) NULL,
    [UtenteCreatore] NVARCHAR(50) NULL,
    [Automatico] NVARCHAR(1) NULL,
    [Temporaneo] NVARCHAR(1) NULL,
    [DataApertura] DATETIME NULL,
    [DataChiusura] DATETIME NULL,
    [Note] NVARCHAR(500) NULL,
    [Riferimento1] NVARCHAR(100) NULL,
    [Riferimento2] NVARCHAR(100) NULL,
    [Riferimento3] NVARCHAR(100) NULL,
    [idWorkFlow] INT NULL,
    [Blocco] NVARCHAR(1) NULL,
    [Completo] NVARCHAR(1) NULL,
    CONSTRAINT [PK_Fascicoli_Testa] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [FE_Campi_Import] (
    [FE_Codice_Campo] INT NOT NULL,
    [Descizione] NVARCHAR(50) NULL,
    [XPathNavigator] NVARCHAR(500) NULL,
    [TipoCampo] NVARCHAR(1) NULL,
    [LunghezzaCampo] INT NULL,
    [Separatore] NVARCHAR(1) NULL,
    [IndiceSeparatore] INT NULL,
    CONSTRAINT [PK_FE_Campi_Import] PRIMARY KEY ([FE_Codice_Campo])
)
GO

CREATE TABLE [FE_Consolle] (
    [ID_Record] INT NOT NULL,
    [CodiceCategoria] INT NULL,
    [ChiaveRecordCategoria] INT NULL,
    [CodiceDittaImprontaInformatica] NVARCHAR(20) NULL,
    [StatoCodice] NVARCHAR(5) NULL,
    [StatoSDI] NVARCHAR(5) NULL,
    [StatoPA] NVARCHAR(5) NULL,
    [IdSdi] NVARCHAR(12) NULL,
    [DataInvioSdi] DATETIME NULL,
    [DataPresaInCaricoPA] DATETIME NULL,
    [U_MsgIdPec] NVARCHAR(100) NULL,
    [DataGenerazioneXML] DATETIME NULL,
    [DocData] DATETIME NULL,
    [DocNum] NVARCHAR(100) NULL,
    [DocTipo] NVARCHAR(100) NULL,
    [DocCliente] NVARCHAR(100) NULL,
    [DocClienteRagioneSociale] NVARCHAR(1000) NULL,
    [DocSerie] NVARCHAR(3) NULL,
    [TipoArchiviazione] NVARCHAR(1) NULL,
    [StatoDocEasy] NVARCHAR(256) NULL,
    [IdProvider] INT NULL,
    [dataregistrazione] DATETIME NULL,
    [numeroregistrazione] INT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [NomeFileOriginale] NVARCHAR(200) NULL,
    [Note] NVARCHAR(1000) NULL,
    [LoginModStatoManuale] NVARCHAR(50) NULL,
    [NomeFileInvioProvider] NVARCHAR(500) NULL,
    CONSTRAINT [PK_FE_Consolle] PRIMARY KEY ([ID_Record])
)
GO

CREATE TABLE [FE_Consolle_Notifiche] (
    [Id_Notifica] INT IDENTITY(1,1) NOT NULL,
    [ID_Record] INT NULL,
    [CodiceCategoria] INT NULL,
    [ChiaveRecordCategoria] INT NULL,
    [Tipo] NVARCHAR(1) NULL,
    [DataArrivoMail] DATETIME NULL,
    [FileXml] NVARCHAR(MAX) NULL,
    [TipoPec] SMALLINT NULL,
    [Oggetto] NVARCHAR(500) NULL,
    [TipoSDI] SMALLINT NULL,
    [Errori] NVARCHAR(MAX) NULL,
    [Descrizione] NVARCHAR(255) NULL,
    [U_IdNotifica] NVARCHAR(100) NULL,
    [MessaggeId] NVARCHAR(500) NULL,
    [Obsoleta] NVARCHAR(1) NULL,
    [SyncroPec] NVARCHAR(1) NULL,
    CONSTRAINT [PK_FE_Consolle_Notifiche] PRIMARY KEY ([Id_Notifica])
)
GO

CREATE TABLE [FE_Consolle_Notifiche_Passive] (
    [Id_Notifica] INT IDENTITY(1,1) NOT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [NomeFattura] NVARCHAR(100) NULL,
    [Id_Sdi] NVARCHAR(12) NULL,
    [CodiceCategoria] INT NULL,
    [ChiaveRecordCategoria] INT NULL,
    [Tipo] NVARCHAR(1) NULL,
    [DataArrivoMail] DATETIME NULL,
    [FileXml] NVARCHAR(MAX) NULL,
    [TipoPec] SMALLINT NULL,
    [Oggetto] NVARCHAR(500) NULL,
    [TipoSDI] SMALLINT NULL,
    [Errori] NVARCHAR(MAX) NULL,
    [Descrizione] NVARCHAR(255) NULL,
    [U_IdNotifica] NVARCHAR(100) NULL,
    [MessaggeId] NVARCHAR(500) NULL,
    [Obsoleta] NVARCHAR(1) NULL,
    [SyncroPec] NVARCHAR(1) NULL,
    CONSTRAINT [PK_FE_Consolle_Notifiche_Passive] PRIMARY KEY ([Id_Notifica])
)
GO

CREATE TABLE [FE_DEC_RegimeFiscale] (
    [Codice] NVARCHAR(1) NOT NULL,
    [Descrizione] NVARCHAR(500) NULL,
    CONSTRAINT [PK_FE_DEC_RegimeFiscale] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [FE_DEC_TipoDocumento] (
    [Codice] NVARCHAR(4) NOT NULL,
    [Descrizione] NVARCHAR(100) NULL,
    CONSTRAINT [PK_FE_DEC_TipoDocumento] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [FE_FEPA_Fatture] (
    [ie_nome_fattura] NVARCHAR(100) NOT NULL,
    [dittabf] NVARCHAR(15) NULL,
    [ie_id_sdi] NVARCHAR(12) NOT NULL,
    [ie_codfisc] NVARCHAR(30) NULL,
    [ie_piva] NVARCHAR(30) NULL,
    [ie_ragSoc] NVARCHAR(100) NULL,
    [ie_nome] NVARCHAR(100) NULL,
    [ie_cognome] NVARCHAR(100) NULL,
    [ie_contoBus] INT NULL,
    [ie_tipoDoc] NVARCHAR(5) NULL,
    [ie_tipoDocBus] NVARCHAR(1) NULL,
    [ie_numDoc] NVARCHAR(50) NULL,
    [ie_numDocBus] INT NULL,
    [ie_serieBus] NVARCHAR(1) NULL,
    [ie_dataDoc] DATETIME NULL,
    [ie_numPar] NVARCHAR(50) NULL,
    [ie_numParBus] INT NULL,
    [ie_serieParBus] NVARCHAR(1) NULL,
    [ie_dataPar] DATETIME NULL,
    [ie_totale] DECIMAL(18,4) NULL,
    [ie_dataScarico] DATETIME NULL,
    [ie_stato] NVARCHAR(1) NULL,
    [ie_accettatoDaSdi] NVARCHAR(1) NULL,
    [ie_file_name] NVARCHAR(255) NULL,
    [ie_versTracciato] NVARCHAR(10) NULL,
    [ie_motivo_rif] NVARCHAR(255) NULL,
    [ie_note] NVARCHAR(MAX) NULL,
    [ie_notificaInviata] NVARCHAR(1) NULL,
    [ie_msgIdComm] NVARCHAR(20) NULL,
    [ie_uMsgIdPec] NVARCHAR(100) NULL,
    [ie_legataMano] NVARCHAR(1) NULL,
    [ie_noteManuali] NVARCHAR(1000) NULL,
    [ie_lotto_numFatt] NVARCHAR(50) NULL,
    [ie_lotto_annoFatt] SMALLINT NULL,
    [ie_lotto_posizFatt] SMALLINT NULL,
    [ie_id_provider] NVARCHAR(3) NULL,
    [ie_id_doc_provider] NVARCHAR(100) NULL,
    [ie_anno_protocollo] INT NULL,
    [ie_progr_protocollo] INT NULL,
    [ie_nome_lotto_rif] NVARCHAR(100) NULL,
    CONSTRAINT [PK_FE_FEPA_Fatture] PRIMARY KEY ([ie_nome_fattura], [ie_id_sdi])
)
GO

CREATE TABLE [FE_FEPA_Lotti] (
    [lo_nome_fattura] NVARCHAR(100) NOT NULL,
    [lo_idSdi] NVARCHAR(12) NOT NULL,
    [lo_versTracciato] NVARCHAR(10) NULL,
    [lo_file_name] NVARCHAR(255) NULL,
    [lo_accettatoDaSdi] NVARCHAR(1) NULL,
    [lo_id_provider] NVARCHAR(3) NULL,
    [lo_id_doc_provider] NVARCHAR(100) NULL,
    [lo_fatt_firm] NVARCHAR(255) NULL,
    CONSTRAINT [PK_FE_FEPA_Lotti] PRIMARY KEY ([lo_nome_fattura], [lo_idSdi])
)
GO

-- FE_FileFirmati: columns guessed from its only reader (038 ClsXml: the signed files of a document, by category and document).
CREATE TABLE [FE_FileFirmati] (
    [IdCategoria] INT NOT NULL,
    [IdDocumento] INT NOT NULL,
    [NomeFile] NVARCHAR(260) NOT NULL,
    CONSTRAINT [PK_FE_FileFirmati] PRIMARY KEY ([IdCategoria], [IdDocumento], [NomeFile])
)
GO

CREATE TABLE [FE_Mappatura_Testata] (
    [FE_Mappatura_Testata_Id] INT NOT NULL,
    [CodiceCategoria] INT NOT NULL,
    [versioneXML] NVARCHAR(50) NULL,
    CONSTRAINT [PK_FE_Mappatura_Testata] PRIMARY KEY ([FE_Mappatura_Testata_Id], [CodiceCategoria])
)
GO

CREATE TABLE [FE_Mappature_Dettaglio] (
    [FE_Mappatura_Testata_ID] INT NOT NULL,
    [CodiceCategoria] INT NOT NULL,
    [FE_Codice_Campo] INT NULL,
    [NumCampoCategoria] INT NOT NULL,
    [nomeCampoCategoria] NVARCHAR(255) NULL,
    CONSTRAINT [PK_FE_Mappature_Dettaglio] PRIMARY KEY ([FE_Mappatura_Testata_ID], [CodiceCategoria], [NumCampoCategoria])
)
GO

CREATE TABLE [FE_Parametri] (
    [DittaImprontaInf] NVARCHAR(100) NOT NULL,
    [Tramisttente_IdPaese] NVARCHAR(MAX) NULL,
    [Tramisttente_IdCodice] NVARCHAR(MAX) NULL,
    [ProgressivoInvio] NVARCHAR(MAX) NULL,
    [FormatoTrasmissione] NVARCHAR(MAX) NULL,
    [Trasmittente_Telefono] NVARCHAR(MAX) NULL,
    [Trasmittente_Email] NVARCHAR(MAX) NULL,
    [Cedente_IdPaese] NVARCHAR(MAX) NULL,
    [Cedente_IdCodice] NVARCHAR(MAX) NULL,
    [Cedente_CodiceFiscale] NVARCHAR(MAX) NULL,
    [Cedente_Denominazione] NVARCHAR(255) NULL,
    [Cedente_Nome] NVARCHAR(255) NULL,
    [Cedente_Cognome] NVARCHAR(255) NULL,
    [Cedente_Titolo] NVARCHAR(255) NULL,
    [Cedente_CodEori] NVARCHAR(255) NULL,
    [Cedente_AlboProfessionale] NVARCHAR(255) NULL,
    [Cedente_ProvinciaAlbo] NVARCHAR(255) NULL,
    [Cedente_NumeroIscrizioneAlbo] NVARCHAR(255) NULL,
    [Cedente_DataIscrizioneAlbo] DATETIME NULL,
    [Cedente_RegimeFiscale] NVARCHAR(255) NULL,
    [Cedente_Indirizzo] NVARCHAR(255) NULL,
    [Cedente_NumeroCivico] NVARCHAR(255) NULL,
    [Cedente_Cap] NVARCHAR(255) NULL,
    [Cedente_Comune] NVARCHAR(255) NULL,
    [Cedente_Provincia] NVARCHAR(255) NULL,
    [Cedente_Nazione] NVARCHAR(255) NULL,
    [Cedente_Organiz_Presente] BIT NULL,
    [Cedente_Organiz_Indirizzo] NVARCHAR(255) NULL,
    [Cedente_Organiz_NumeroCivico] NVARCHAR(255) NULL,
    [Cedente_Organiz_Cap] NVARCHAR(255) NULL,
    [Cedente_Organiz_Comune] NVARCHAR(255) NULL,
    [Cedente_Organiz_Provincia] NVARCHAR(255) NULL,
    [Cedente_Organiz_Nazione] NVARCHAR(255) NULL,
    [Cedente_Rea_Presente] BIT NULL,
    [Cedente_Rea_Ufficio] NVARCHAR(255) NULL,
    [Cedente_Rea_Numero] NVARCHAR(255) NULL,
    [Cedente_Rea_Capitale] DECIMAL(18,4) NULL,
    [Cedente_Rea_SocioUnico] NVARCHAR(255) NULL,
    [Cedente_Rea_StatoLiquidazione] NVARCHAR(255) NULL,
    [Cedente_Contatti_Presente] BIT NULL,
    [Cedente_Contatti_Telefono] NVARCHAR(255) NULL,
    [Cedente_Contatti_Fax] NVARCHAR(255) NULL,
    [Cedente_Contatti_Email] NVARCHAR(255) NULL,
    [Cedente_RifAmministrazione] NVARCHAR(255) NULL,
    [Rappresent_Presente] BIT NULL,
    [Rappresent_IdPaese] NVARCHAR(255) NULL,
    [Rappresent_IdCodice] NVARCHAR(255) NULL,
    [Rappresent_CodiceFiscale] NVARCHAR(255) NULL,
    [Rappresent_Denominazione] NVARCHAR(255) NULL,
    [Rappresent_Nome] NVARCHAR(255) NULL,
    [Rappresent_Cognome] NVARCHAR(255) NULL,
    [Rappresent_Titolo] NVARCHAR(255) NULL,
    [Rappresent_CodEori] NVARCHAR(255) NULL,
    [Terzo_Presente] BIT NULL,
    [Terzo_IdPaese] NVARCHAR(255) NULL,
    [Terzo_IdCodice] NVARCHAR(255) NULL,
    [Terzo_CodiceFiscale] NVARCHAR(255) NULL,
    [Terzo_Denominazione] NVARCHAR(255) NULL,
    [Terzo_Nome] NVARCHAR(255) NULL,
    [Terzo_Cognome] NVARCHAR(255) NULL,
    [Terzo_Titolo] NVARCHAR(255) NULL,
    [Terzo_CodEori] NVARCHAR(255) NULL,
    [indirizzoPecSdi] NVARCHAR(255) NULL,
    [userNamePec] NVARCHAR(255) NULL,
    [passwordPec] NVARCHAR(255) NULL,
    [portaPec] NVARCHAR(255) NULL,
    [smtpServer] NVARCHAR(255) NULL,
    [indirizzoMittente] NVARCHAR(255) NULL,
    [maxDimInBytes] INT NULL,
    [imapAddress] NVARCHAR(255) NULL,
    [imapPort] NVARCHAR(255) NULL,
    [mailbox] NVARCHAR(255) NULL,
    [nomeXMLAllegatoCertificazione] NVARCHAR(MAX) NULL,
    [NumeroGiorniRecuperoEmail] INT NULL,
    [ProtSMTP] INT NULL,
    [dominioDocEasy] NVARCHAR(255) NULL,
    [userDocEasy] NVARCHAR(255) NULL,
    [passwordDocEasy] NVARCHAR(255) NULL,
    [CartellaPadre] NVARCHAR(255) NULL,
    [IdTipoCartella] NVARCHAR(255) NULL,
    [testoPreavvisoIsNonConsegna] NVARCHAR(MAX) NULL,
    [Passive_CodDest] NVARCHAR(255) NULL,
    [Passive_IndirizzoPecSdi] NVARCHAR(255) NULL,
    [Passive_IndirizzoPec] NVARCHAR(255) NULL,
    [Passive_UsernamePec] NVARCHAR(255) NULL,
    [Passive_PasswordPec] NVARCHAR(255) NULL,
    [Passive_Mailbox] NVARCHAR(255) NULL,
    [Passive_SmtpPec] NVARCHAR(255) NULL,
    [Passive_PortaPec] NVARCHAR(255) NULL,
    [Passive_ProtocolloSmtp] INT NULL,
    [Passive_ImapAddress] NVARCHAR(255) NULL,
    [Passive_ImapPort] NVARCHAR(255) NULL,
    [Passive_MaxDimFattInBytes] INT NULL,
    [Passive_NomeAllegatoCert] NVARCHAR(255) NULL,
    [Passive_PreavvisoIsNonConsegna] NVARCHAR(255) NULL,
    [ConveritaDocEasy] INT NULL,
    [ConveritaPec] INT NULL,
    [ConveritaPecPassive] INT NULL,
    [UtenteDocEasyApi] NVARCHAR(255) NULL,
    [PasswordDocEasyApi] NVARCHAR(255) NULL,
    [IdProviderInvio] INT NULL,
    [IdProviderRicezione] INT NULL,
    [mailboxArchivio] NVARCHAR(255) NULL,
    [Passive_MailboxArchivio] NVARCHAR(255) NULL,
    [userFenberia] NVARCHAR(255) NULL,
    [passwordFenberia] NVARCHAR(255) NULL,
    CONSTRAINT [PK_FE_Parametri] PRIMARY KEY ([DittaImprontaInf])
)
GO

CREATE TABLE [FE_Provider] (
    [Codice] INT NOT NULL,
    [Descrizione] NVARCHAR(50) NULL,
    [flServizioFirma] NVARCHAR(1) NULL,
    [flServizioInvio] NVARCHAR(1) NULL,
    [flServizioRicezione] NVARCHAR(1) NULL,
    [classe] NVARCHAR(250) NULL,
    CONSTRAINT [PK_FE_Provider] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [FE_ProviderDittaImp] (
    [CodiceProvider] INT NOT NULL,
    [CodiceDittaImp] NVARCHAR(20) NOT NULL,
    [flAttivoFirma] NVARCHAR(1) NULL,
    [flAttivoRicezione] NVARCHAR(1) NULL,
    [flAttivoInvio] NVARCHAR(1) NULL,
    CONSTRAINT [PK_FE_ProviderDittaImp] PRIMARY KEY ([CodiceProvider], [CodiceDittaImp])
)
GO

CREATE TABLE [FE_ProviderLogAccessi] (
    [CodiceProvider] INT NOT NULL,
    [idLog] BIGINT NOT NULL,
    [LogChiamata] NVARCHAR(255) NULL,
    [DettaglioLog] NVARCHAR(MAX) NULL,
    [DataDocumento] NVARCHAR(50) NULL,
    [NumeroDocumento] NVARCHAR(50) NULL,
    [DataOperazione] DATETIME NULL,
    [sDataOperazione] NVARCHAR(50) NULL,
    [utente] NVARCHAR(50) NULL,
    [codiceDitta] NVARCHAR(50) NULL,
    CONSTRAINT [PK_FE_ProviderLogAccessi] PRIMARY KEY ([CodiceProvider], [idLog])
)
GO

CREATE TABLE [FE_ProviderParametri] (
    [CodiceProvider] INT NOT NULL,
    [Parametro] NVARCHAR(50) NOT NULL,
    [DescrizioneParametro] NVARCHAR(50) NULL,
    [Tipo] NVARCHAR(50) NULL,
    [flCriptato] NVARCHAR(1) NULL,
    CONSTRAINT [PK_FE_ProviderParametri] PRIMARY KEY ([CodiceProvider], [Parametro])
)
GO

CREATE TABLE [FE_ProviderParametriValori] (
    [DittaImprontaInf] NVARCHAR(20) NOT NULL,
    [CodiceProvider] INT NOT NULL,
    [Parametro] NVARCHAR(50) NOT NULL,
    [Valore] NVARCHAR(500) NULL,
    CONSTRAINT [PK_FE_ProviderParametriValori] PRIMARY KEY ([DittaImprontaInf], [CodiceProvider], [Parametro])
)
GO

CREATE TABLE [FE_ProviderStato] (
    [IdProvider] INT NOT NULL,
    [CodiceStatoProvider] NVARCHAR(50) NOT NULL,
    [DescrizioneStatoProvider] NVARCHAR(250) NULL,
    [IdStatoBF] NVARCHAR(5) NOT NULL,
    CONSTRAINT [PK_FE_ProviderStato] PRIMARY KEY ([IdProvider], [CodiceStatoProvider], [IdStatoBF])
)
GO

CREATE TABLE [FE_SoggettiEmittenti] (
    [idSoggettoEmittente] INT IDENTITY(1,1) NOT NULL,
    [SoggettoEmittente] NVARCHAR(10) NULL,
    [PartitaIva] NVARCHAR(11) NULL,
    [FE_Codice_Campo] INT NULL,
    CONSTRAINT [PK_FE_SoggettiEmittenti] PRIMARY KEY ([idSoggettoEmittente])
)
GO

CREATE TABLE [FE_Stati] (
    [codice] NVARCHAR(5) NOT NULL,
    [descr] NVARCHAR(100) NULL,
    [order] INT NULL,
    [IsSdi] NVARCHAR(1) NULL,
    [IsPa] NVARCHAR(1) NULL,
    [CodiceSdi] NVARCHAR(5) NULL,
    [CodicePA] NVARCHAR(5) NULL,
    [FeRigenerabile] NVARCHAR(1) NULL,
    [StatoSdi] NVARCHAR(1) NULL,
    [StatodocEasy] NVARCHAR(50) NULL,
    [IsCancellabileDocEasy] NVARCHAR(1) NULL,
    CONSTRAINT [PK_FE_Stati] PRIMARY KEY ([codice])
)
GO

CREATE TABLE [FE_TipoDocumento] (
    [idTipoDocumento] INT IDENTITY(1,1) NOT NULL,
    [Serie] NVARCHAR(10) NULL,
    [CodFE] NVARCHAR(4) NULL,
    [CodiceCategoria] INT NULL,
    [NumCampoDocData] INT NULL,
    [NumCampoDocNum] INT NULL,
    [NumCampoDocTipo] INT NULL,
    [NumCampoDocCliente] INT NULL,
    [NumCampoDocClienteRagioneSociale] INT NULL,
    [NumCampoDocSerie] INT NULL,
    [idCartellaDocEasy] NVARCHAR(500) NULL,
    CONSTRAINT [PK_FE_TipoDocumento] PRIMARY KEY ([idTipoDocumento])
)
GO

CREATE TABLE [FileNonVisibiliVisualizzatore] (
    [ID_FileNonVisibiliVisualizzatore] INT NOT NULL,
    [Descrizione] NVARCHAR(50) NULL,
    [Estensione] NVARCHAR(10) NULL,
    CONSTRAINT [PK_FileNonVisibiliVisualizzatore] PRIMARY KEY ([ID_FileNonVisibiliVisualizzatore])
)
GO

CREATE TABLE [FormatiFogli] (
    [Descrizione] NVARCHAR(30) NOT NULL,
    [Top_mm] DECIMAL(18,4) NULL,
    [Left_mm] DECIMAL(18,4) NULL,
    [Height_mm] DECIMAL(18,4) NULL,
    [Width_mm] DECIMAL(18,4) NULL,
    [ValoreCapabilityTwain] NVARCHAR(30) NULL,
    CONSTRAINT [PK_FormatiFogli] PRIMARY KEY ([Descrizione])
)
GO

CREATE TABLE [GDPR_ElencoPassword] (
    [Id] INT NOT NULL,
    [Login] NVARCHAR(50) NULL,
    [Password] NVARCHAR(500) NULL,
    CONSTRAINT [PK_GDPR_ElencoPassword] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [GDPR_Log] (
    [id] INT NOT NULL,
    [Login] NVARCHAR(50) NULL,
    [Evento] NVARCHAR(50) NULL,
    [Note] NVARCHAR(MAX) NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [categoria] INT NULL,
    [idCampo] INT NULL,
    [NomeFileCancellato] NVARCHAR(255) NULL,
    [Origine] NVARCHAR(50) NULL,
    [Data] DATETIME NULL,
    [NomePC] NVARCHAR(250) NULL,
    [NomeProgramma] NVARCHAR(250) NULL,
    [IdMacchina] NVARCHAR(250) NULL,
    CONSTRAINT [PK_GDPR_Log] PRIMARY KEY ([id])
)
GO

CREATE TABLE [GDPR_Parametri] (
    [ID] INT NOT NULL,
    [ModuloGDPR] NVARCHAR(255) NULL,
    [PasswordStrong] NVARCHAR(255) NULL,
    [LunghezzaMinimaPassword] INT NULL,
    [GiorniScadenzaPassword] INT NULL,
    [NumeroPasswordUsate] INT NULL,
    [SchedulazioniCriptate] NVARCHAR(255) NULL,
    [TipologiaLogAccessi] INT NULL,
    [PathCestinoCondiviso] NVARCHAR(255) NULL,
    [GiorniMaxNoLogin] INT NULL,
    CONSTRAINT [PK_GDPR_Parametri] PRIMARY KEY ([ID])
)
GO

CREATE TABLE [GDPR_ParametriCategorie] (
    [CodiceCategoria] INT NOT NULL,
    [CodiceGruppo] NVARCHAR(50) NOT NULL,
    [EventoInserimento] NVARCHAR(1) NULL,
    [EventoVisualizzazione] NVARCHAR(1) NULL,
    [EventoModifica] NVARCHAR(1) NULL,
    [EventoCancellazione] NVARCHAR(1) NULL,
    [EventoExport] NVARCHAR(1) NULL,
    [EventoStampa] NVARCHAR(1) NULL,
    [DescrizioneCategoria] NVARCHAR(255) NULL,
    CONSTRAINT [PK_GDPR_ParametriCategorie] PRIMARY KEY ([CodiceCategoria], [CodiceGruppo])
)
GO

CREATE TABLE [Gruppi_Anagrafe] (
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [DescrizioneEstesa] NVARCHAR(255) NULL,
    [flagAmministratore] NVARCHAR(1) NULL,
    CONSTRAINT [PK_Gruppi_Anagrafe] PRIMARY KEY ([CodGruppo])
)
GO

CREATE TABLE [Gruppi_AssociazioneUtenti] (
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [Utente] NVARCHAR(50) NOT NULL,
    CONSTRAINT [PK_Gruppi_AssociazioneUtenti] PRIMARY KEY ([CodGruppo], [Utente])
)
GO

CREATE TABLE [HH_Clienti_GetDoc] (
    [CodCliente] INT NOT NULL,
    CONSTRAINT [PK_HH_Clienti_GetDoc] PRIMARY KEY ([CodCliente])
)
GO

CREATE TABLE [HH_Parametri_GetDoc] (
    [Id] INT IDENTITY(1,1) NOT NULL,
    [NomeTabDDTEmessi] NVARCHAR(255) NULL,
    [CampoCodClienteDDTEm] NVARCHAR(255) NULL,
    [CampoDataDDTEm] NVARCHAR(255) NULL,
    [CampoAnnoDDTEm] NVARCHAR(255) NULL,
    [CampoSerieDDTEm] NVARCHAR(255) NULL,
    [CampoNumeroDDTEm] NVARCHAR(255) NULL,
    [CartellaBaseLavoro] NVARCHAR(255) NULL,
    [CodiceCategoria] INT NULL,
    [GiorniEstrazioneDocumenti] INT NULL,
    CONSTRAINT [PK_HH_Parametri_GetDoc] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [HH_Parametri_Weltario] (
    [Id] INT NOT NULL,
    [CodCategoriaSchedeMatricola] INT NULL,
    [NomeCampoBarcodeSchedeMatr] NVARCHAR(400) NULL,
    CONSTRAINT [PK_HH_Parametri_Weltario] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [InserimentoCampiExtra_Temp] (
    [instid] INT NOT NULL,
    [NumCampo] INT NOT NULL,
    [Posizione] INT NULL,
    [Nome] NVARCHAR(98) NULL,
    [Tipo] NVARCHAR(1) NULL,
    [Lunghezza] SMALLINT NULL,
    [ValDefault] NVARCHAR(4000) NULL,
    [Obbligatorio] NVARCHAR(1) NULL,
    [Univoco] NVARCHAR(1) NULL,
    CONSTRAINT [PK_InserimentoCampiExtra_Temp] PRIMARY KEY ([instid], [NumCampo])
)
GO

CREATE TABLE [KEY_DatiLicenza] (
    [Id] INT NOT NULL,
    [RagSocCliente] NVARCHAR(200) NULL,
    [RagSocRivenditore] NVARCHAR(200) NULL,
    [PartIvaCliente] NVARCHAR(11) NULL,
    [PartIvaRivenditore] NVARCHAR(11) NULL,
    [ComuneCliente] NVARCHAR(50) NULL,
    [ComuneRivenditore] NVARCHAR(50) NULL,
    [ProvCliente] NVARCHAR(2) NULL,
    [ProvRivenditore] NVARCHAR(2) NULL,
    [VersioneProgramma] NVARCHAR(16) NULL,
    [DataScadenza] NVARCHAR(10) NULL,
    [CodiceControllo] NVARCHAR(64) NULL,
    [Codice] NVARCHAR(500) NULL,
    CONSTRAINT [PK_KEY_DatiLicenza] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [KEY_ModuliAcquistati] (
    [Id] INT NOT NULL,
    [NomeModulo] NVARCHAR(8) NOT NULL,
    [UtentiAcquistati] INT NULL,
    CONSTRAINT [PK_KEY_ModuliAcquistati] PRIMARY KEY ([Id], [NomeModulo])
)
GO

CREATE TABLE [KEY_ModuliAttivati] (
    [Id] INT NOT NULL,
    [NomeModulo] NVARCHAR(8) NOT NULL,
    [IdMacchina] NVARCHAR(64) NOT NULL,
    [NomeMacchina] NVARCHAR(64) NOT NULL,
    [DataAttivazione] DATETIME NULL,
    CONSTRAINT [PK_KEY_ModuliAttivati] PRIMARY KEY ([Id], [NomeModulo], [IdMacchina], [NomeMacchina])
)
GO

CREATE TABLE [LOG_ATTIVITA_BUSINESSFILE] (
    [Id] INT NOT NULL,
    [Ditta] NVARCHAR(15) NULL,
    [Login] NVARCHAR(50) NULL,
    [Data] DATETIME NULL,
    [Operazione] NVARCHAR(50) NULL,
    [Descrizione] NVARCHAR(1000) NULL,
    [Query] NVARCHAR(1000) NULL,
    [Classe] NVARCHAR(200) NULL,
    CONSTRAINT [PK_LOG_ATTIVITA_BUSINESSFILE] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [LogExport] (
    [ID_Log] INT NOT NULL,
    [login] NVARCHAR(50) NULL,
    [DataEstrazione] DATETIME NULL,
    [NumeroFiles] INT NULL,
    [CategoriaEstratta] INT NULL,
    CONSTRAINT [PK_LogExport] PRIMARY KEY ([ID_Log])
)
GO

CREATE TABLE [LogOutlookAddin] (
    [Email_ID] NVARCHAR(255) NULL,
    [Utente] NVARCHAR(255) NULL,
    [Ditta] NVARCHAR(255) NULL,
    [DataCreazione] DATETIME NULL,
    [PathCartellaTemp] NVARCHAR(255) NULL,
    [Parametri] NVARCHAR(MAX) NULL,
    [TipoArchiviazione] NVARCHAR(255) NULL,
    [NomeFile] NVARCHAR(255) NULL,
    [DatiEmail] NVARCHAR(MAX) NULL,
    [Elaborazione] NVARCHAR(255) NULL
)
GO

CREATE TABLE [Mail_Parametri] (
    [IdMailParametri] INT NOT NULL,
    [userName] NVARCHAR(256) NULL,
    [password] NVARCHAR(50) NULL,
    [indirizzoMittente] NVARCHAR(256) NULL,
    [imapAddress] NVARCHAR(256) NULL,
    [imapPort] NVARCHAR(256) NULL,
    [mailbox] NVARCHAR(256) NULL,
    [NumeroGiorniRecuperoEmail] INT NULL,
    [CodCategoria] INT NULL,
    [DataUltimoAggiornamento] DATETIME NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [ProtocolloSmtp] INT NULL,
    [Converita] INT NULL,
    CONSTRAINT [PK_Mail_Parametri] PRIMARY KEY ([IdMailParametri])
)
GO

CREATE TABLE [Metadato] (
    [Nome] NVARCHAR(100) NOT NULL,
    [Tipo] NVARCHAR(1) NULL,
    [Descrizione] NVARCHAR(200) NULL,
    [Lunghezza] INT NULL,
    CONSTRAINT [PK_Metadato] PRIMARY KEY ([Nome])
)
GO

CREATE TABLE [MultiFile_Associazione] (
    [IdAssociazione] INT IDENTITY(1,1) NOT NULL,
    [CodiceCategoria] INT NULL,
    [CodCampoCategoria] INT NULL,
    [CodiceDittaCategoria] NVARCHAR(15) NULL,
    [CodiceTabBase] INT NULL,
    [CodiceDittaTabBase] NVARCHAR(15) NULL,
    [ValoreKeyTabBase] NVARCHAR(255) NULL,
    CONSTRAINT [PK_MultiFile_Associazione] PRIMARY KEY ([IdAssociazione])
)
GO

CREATE TABLE [MultiFile_CategoriaTabBase] (
    [CodiceCategoria] INT NOT NULL,
    [CodiceTabBase] INT NOT NULL,
    [ordine] INT NULL,
    CONSTRAINT [PK_MultiFile_CategoriaTabBase] PRIMARY KEY ([CodiceCategoria], [CodiceTabBase])
)
GO

CREATE TABLE [MultiFile_ViewCampiTabBase] (
    [CodiceCategoria] INT NOT NULL,
    [CodiceTabBase] INT NOT NULL,
    [CodCampo] INT NOT NULL,
    CONSTRAINT [PK_MultiFile_ViewCampiTabBase] PRIMARY KEY ([CodiceCategoria], [CodiceTabBase], [CodCampo])
)
GO

CREATE TABLE [Outlook_Business_Default] (
    [Codicecategoria] INT NOT NULL,
    [TipoEmail] NVARCHAR(50) NOT NULL,
    [CodiceBusOggetti] NVARCHAR(16) NOT NULL,
    [Descrizione] NVARCHAR(255) NULL,
    [Selezionato] NVARCHAR(255) NULL,
    CONSTRAINT [PK_Outlook_Business_Default] PRIMARY KEY ([Codicecategoria], [TipoEmail], [CodiceBusOggetti])
)
GO

CREATE TABLE [Outlook_Mappatura_Dettaglio] (
    [Codicecategoria] INT NOT NULL,
    [TipoEmail] NVARCHAR(100) NOT NULL,
    [NumCampo] INT NOT NULL,
    [CampoOutlook] NVARCHAR(255) NULL,
    CONSTRAINT [PK_Outlook_Mappatura_Dettaglio] PRIMARY KEY ([Codicecategoria], [TipoEmail], [NumCampo])
)
GO

CREATE TABLE [Outlook_Mappatura_Testata] (
    [Codicecategoria] INT NOT NULL,
    [TipoEmail] NVARCHAR(100) NOT NULL,
    [DefaultArchiviazioneManuale] NVARCHAR(255) NULL,
    CONSTRAINT [PK_Outlook_Mappatura_Testata] PRIMARY KEY ([Codicecategoria], [TipoEmail])
)
GO

CREATE TABLE [Parametri] (
    [id] INT NOT NULL,
    [Versione] FLOAT NULL,
    [instid] INT NULL,
    [IdRicercaEstesa] INT NULL,
    [CartellaAppoggioBackupDb] NVARCHAR(255) NULL,
    [DestinazioneBackup] NVARCHAR(255) NULL,
    [MessaggioAvvenutaIndicizzazione] NVARCHAR(MAX) NULL,
    [PathBaseFileIndicizzati] NVARCHAR(255) NULL,
    [MessaggioIndicizzazioneNonRiuscita] NVARCHAR(MAX) NULL,
    [Fascicoli_VisibilitaDefault] NVARCHAR(255) NULL,
    [MaxFileIndicizzatiSuCartella] INT NULL,
    [ComprimiFileInArchiviazione] NVARCHAR(255) NULL,
    [SogliaCompressione] INT NULL,
    [MessaggioCompressioneNonRiuscita] NVARCHAR(MAX) NULL,
    [FiltroAutomaticoInRicercaInCategoria] NVARCHAR(MAX) NULL,
    [RicercaAutomaticamenteFascicoli] NVARCHAR(255) NULL,
    [ValidazioneUtentiBusiness] NVARCHAR(255) NULL,
    [CartellaAggiornamenti] NVARCHAR(255) NULL,
    [AggiornamentiAutomatici] NVARCHAR(255) NULL,
    [TopGriglia] INT NULL,
    [SmtpHost] NVARCHAR(255) NULL,
    [SmtpPassword] NVARCHAR(255) NULL,
    [SmtpUserName] NVARCHAR(255) NULL,
    [SmtpPorta] NVARCHAR(255) NULL,
    [CancellaRevisioni] INT NULL,
    [CancellaRevisioniBatch] INT NULL,
    [BloccaModificheRevisioni] NVARCHAR(255) NULL,
    [SmtpEmailFrom] NVARCHAR(255) NULL,
    [CodGruppoRicerca] NVARCHAR(255) NULL,
    [VisualizzaTutteCategorieInRicerca] NVARCHAR(255) NULL,
    [ChiudiFormRicerca] NVARCHAR(255) NULL,
    [ControllaValidazioneXml] NVARCHAR(MAX) NULL,
    [AbilitaModicheStatoFE] NVARCHAR(255) NULL,
    [NumeroGiorniRecuperoEmail] INT NULL,
    [idCategoriaNotifiche] INT NULL,
    [idCategorieAllegati] INT NULL,
    [CodGruppoSuperWF] NVARCHAR(255) NULL,
    [AbilitaActiveDirectory] NVARCHAR(255) NULL,
    [urlWsDocEasy] NVARCHAR(255) NULL,
    [AggiornaStatoDocEasyAutomatico] NVARCHAR(255) NULL,
    [MantieniNomeFileOriginaleInRevisione] NVARCHAR(255) NULL,
    [SicurezzaUtente] NVARCHAR(255) NULL,
    [SicurezzaPassword] NVARCHAR(255) NULL,
    [SicurezzaDominio] NVARCHAR(255) NULL,
    [SicurezzaAbilitata] NVARCHAR(255) NULL,
    [AbilitaCreazioneAnteprime] NVARCHAR(255) NULL,
    [CodGruppoProtocollo] NVARCHAR(255) NULL,
    [ProduttoSoftware] NVARCHAR(255) NULL,
    [NomeSoftware] NVARCHAR(255) NULL,
    [AbilitaCheckInOut] NVARCHAR(255) NULL,
    [AbilitaCheckInOutFileGrafici] NVARCHAR(255) NULL,
    [AbilitaCheckInOutMantieniTipoFile] NVARCHAR(255) NULL,
    [CodiceChk] NVARCHAR(255) NULL,
    [ConveritaSicurezza] INT NULL,
    [ConveritaSMTP] INT NULL,
    [idCategoriaManuale] INT NULL,
    [idCategoriaFePassive] INT NULL,
    [urlWsDocEasyApi] NVARCHAR(255) NULL,
    [NomeMacchinaDaemonAgg] NVARCHAR(255) NULL,
    [NumeroGiorniRecuperoEmailFePassive] INT NULL,
    [VersioneComp] INT NULL,
    [idCategoriaNotifichePassive] INT NULL,
    [urlWsFenberia] NVARCHAR(255) NULL,
    CONSTRAINT [PK_Parametri] PRIMARY KEY ([id])
)
GO

CREATE TABLE [Progressivi] (
    [Tipologia] NVARCHAR(2) NOT NULL,
    [Codice] INT NOT NULL,
    [Progressivo] INT NULL,
    CONSTRAINT [PK_Progressivi] PRIMARY KEY ([Tipologia], [Codice])
)
GO

CREATE TABLE [Protocollo] (
    [ProtocoloID] INT NOT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [Tipo] NVARCHAR(50) NULL,
    [Serie] NVARCHAR(50) NULL,
    [Anno] INT NULL,
    [NumeroProtocollo] BIGINT NULL,
    [DisbilitaUnivocitaUpdate] NVARCHAR(1) NULL,
    [DisabilitaUnivocitaInsert] NVARCHAR(1) NULL,
    CONSTRAINT [PK_Protocollo] PRIMARY KEY ([ProtocoloID])
)
GO

CREATE TABLE [ProtocolloTipo] (
    [Tipo] NVARCHAR(50) NOT NULL,
    [Descrizione] NVARCHAR(50) NULL,
    CONSTRAINT [PK_ProtocolloTipo] PRIMARY KEY ([Tipo])
)
GO

CREATE TABLE [RALVENIA_Parametri] (
    [id] INT NOT NULL,
    [PathBaseFileFirmati] NVARCHAR(170) NULL,
    [PathBaseLottiFirmati] NVARCHAR(170) NULL,
    [PathBaseLottiMasterizzati] NVARCHAR(170) NULL,
    [UltimaModificaTipiDocumento] DATETIME NULL,
    [ControlloValiditaCertificatoFirmaDigitale] NVARCHAR(1) NULL,
    [VerificaCRL] NVARCHAR(1) NULL,
    [RichiediTimestamp] NVARCHAR(1) NULL,
    [ProgrNumericiDaUno] NVARCHAR(1) NULL,
    [ServizioArchiviazioneSostitutiva] NVARCHAR(1) NULL,
    [PathBaseFileSolrilin] NVARCHAR(170) NULL,
    [CreazioneXmlSolrilinInChiusuraLotti] NVARCHAR(1) NULL,
    [CodGruppo] NVARCHAR(50) NULL,
    [PathPacchettiVersamento] NVARCHAR(500) NULL,
    [idCategorieRicevute] INT NULL,
    [idCatIndicePdV] INT NULL,
    [idCatIndicePdD] INT NULL,
    [idCatRappContrInteg] INT NULL,
    [NumMinAnniVerif] SMALLINT NULL,
    [NumGGAvviso] SMALLINT NULL,
    [CodGruppoVerificatore] NVARCHAR(50) NULL,
    [PercentualeControlloIntegrita] INT NULL,
    [AmmettiTutteLeEsten] NVARCHAR(1) NULL,
    [CodiceChk] NVARCHAR(255) NULL,
    CONSTRAINT [PK_RALVENIA_Parametri] PRIMARY KEY ([id])
)
GO

CREATE TABLE [Recent] (
    [Utente] NVARCHAR(100) NOT NULL,
    [Codice] NVARCHAR(100) NOT NULL,
    [Valore] NVARCHAR(100) NULL,
    CONSTRAINT [PK_Recent] PRIMARY KEY ([Utente], [Codice])
)
GO

CREATE TABLE [RecentLayout] (
    [Utente] NVARCHAR(50) NOT NULL,
    [Ditta] NVARCHAR(15) NOT NULL,
    [Identificatico] NVARCHAR(255) NOT NULL,
    [LayoutStr] NVARCHAR(MAX) NULL,
    CONSTRAINT [PK_RecentLayout] PRIMARY KEY ([Utente], [Ditta], [Identificatico])
)
GO

CREATE TABLE [RecentPerMacchina] (
    [Codice] INT NOT NULL,
    [Valore] NVARCHAR(50) NULL,
    [Macchina] NVARCHAR(50) NULL,
    CONSTRAINT [PK_RecentPerMacchina] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [RecentPerUtente] (
    [Codice] INT NOT NULL,
    [Valore] NVARCHAR(50) NULL,
    [Utente] NVARCHAR(50) NULL,
    CONSTRAINT [PK_RecentPerUtente] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [RegolaNomeFile] (
    [CodCategoria] INT NOT NULL,
    [Progressivo] INT NOT NULL,
    [Utilizzo] NVARCHAR(4) NULL,
    [Valore] NVARCHAR(200) NULL,
    [NumCampo] INT NULL,
    [Lunghezza] INT NULL,
    CONSTRAINT [PK_RegolaNomeFile] PRIMARY KEY ([CodCategoria], [Progressivo])
)
GO

CREATE TABLE [RicercaDettaglio] (
    [IdProgressivo] INT NOT NULL,
    [IdTestataRicerca] INT NOT NULL,
    [Tipo] NVARCHAR(1) NULL,
    [NomeMetadato] NVARCHAR(100) NULL,
    [ElencoCategorie] NVARCHAR(255) NULL,
    [NomeCampoSistema] NVARCHAR(255) NULL,
    [Operatore] NVARCHAR(50) NULL,
    [ValoreRicerca1] NVARCHAR(250) NULL,
    [ValoreRicerca2] NVARCHAR(250) NULL,
    CONSTRAINT [PK_RicercaDettaglio] PRIMARY KEY ([IdProgressivo], [IdTestataRicerca])
)
GO

CREATE TABLE [RicercaTestata] (
    [IdTestataRicerca] INT NOT NULL,
    [Descrizione] NVARCHAR(250) NULL,
    [TipoQuery] NVARCHAR(3) NULL,
    [CodificaQuery] NVARCHAR(MAX) NULL,
    [VisualizzaRevisioni] NVARCHAR(1) NULL,
    [VisualizzaScaduti] NVARCHAR(1) NULL,
    CONSTRAINT [PK_RicercaTestata] PRIMARY KEY ([IdTestataRicerca])
)
GO

CREATE TABLE [StrutturaProspettive] (
    [CodScheda] INT NOT NULL,
    [NumCampo] INT NOT NULL,
    [Posizione] INT NULL,
    [CodTabella] INT NULL,
    [CodCampo] INT NULL,
    [CodGruppo] INT NULL,
    [Nome] NVARCHAR(400) NULL,
    [Tipo] NVARCHAR(1) NULL,
    [Lunghezza] SMALLINT NULL,
    [ChiavePrimaria] NVARCHAR(1) NULL,
    [ValDefault] NVARCHAR(4000) NULL,
    [CampoAggiuntivo] NVARCHAR(1) NULL,
    [Descrizione] NVARCHAR(255) NULL,
    [Univoco] NVARCHAR(1) NULL,
    [Obbligatorio] NVARCHAR(1) NULL,
    [Visibile] NVARCHAR(1) NULL,
    [CampoDiSistema] NVARCHAR(1) NULL,
    [Metadato] NVARCHAR(100) NULL,
    [NascondiAdUtente] NVARCHAR(1) NULL,
    CONSTRAINT [PK_StrutturaProspettive] PRIMARY KEY ([CodScheda], [NumCampo])
)
GO

CREATE TABLE [T_Tmp_Multifile] (
    [Id_Key_Tmp] UNIQUEIDENTIFIER NULL,
    [Utente] NVARCHAR(50) NULL,
    [ValoreNumerico] INT NULL,
    [ValoreStringa] NVARCHAR(500) NULL,
    [ValoreDecimale] DECIMAL(18,4) NULL,
    [ValoreData] DATETIME NULL
)
GO

CREATE TABLE [Tabelle] (
    [Codice] INT NOT NULL,
    [Descrizione] NVARCHAR(100) NULL,
    [CaricamentoAutomaticoDatiInCategorie] NVARCHAR(1) NULL,
    [Generale] NVARCHAR(1) NULL,
    [Schedulazione] NVARCHAR(1) NULL,
    [CodiceOggettoBus] NVARCHAR(16) NULL,
    [IdentificativoAssociazioneMultipla] NVARCHAR(500) NULL,
    CONSTRAINT [PK_Tabelle] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [TestataProspettiva] (
    [Codice] INT NOT NULL,
    [Descrizione] NVARCHAR(255) NULL,
    [CartellaCorrente] INT NULL,
    [ProgressivoFile] INT NULL,
    [Versioning] NVARCHAR(1) NULL,
    [TipoProtocollo] NVARCHAR(50) NULL,
    [SerieProtocollo] NVARCHAR(50) NULL,
    [AmmettiCambioProtocollo] NVARCHAR(1) NULL,
    [NumeroMesiValiditaDocumenti] INT NULL,
    [DocumentiCriptati] NVARCHAR(1) NULL,
    CONSTRAINT [PK_TestataProspettiva] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [TipiFileGestiti] (
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [Estensione] NVARCHAR(10) NOT NULL,
    [Descrizione] NVARCHAR(100) NULL,
    CONSTRAINT [PK_TipiFileGestiti] PRIMARY KEY ([CodGruppo], [Estensione])
)
GO

CREATE TABLE [UtenteVisibilita] (
    [CodCategoria] INT NULL,
    [CodCampo] INT NULL,
    [CodUtente] NVARCHAR(50) NULL,
    [ValoreAttributo] NVARCHAR(200) NULL,
    [CodDitta] NVARCHAR(15) NULL,
    [Progressivo] INT IDENTITY(1,1) NOT NULL,
    [Lettura] NVARCHAR(1) NULL,
    [Scrittura] NVARCHAR(1) NULL,
    [CopiaFile] NVARCHAR(1) NULL,
    [CodGruppo] NVARCHAR(50) NULL,
    [Operatore] NVARCHAR(10) NULL,
    [ValoreAttributo2] NVARCHAR(200) NULL,
    [Ordinamento] SMALLINT NULL,
    CONSTRAINT [PK_UtenteVisibilita] PRIMARY KEY ([Progressivo])
)
GO

CREATE TABLE [Utenti] (
    [Login] NVARCHAR(100) NOT NULL,
    [Password] NVARCHAR(255) NULL,
    [CartellaSorgente] NVARCHAR(255) NULL,
    [CartellaScollegati] NVARCHAR(255) NULL,
    [CartellaReindicizzati] NVARCHAR(255) NULL,
    [CartellaModificati] NVARCHAR(255) NULL,
    [AttivoWeb] NVARCHAR(255) NULL,
    [Barcode_CartellaBase] NVARCHAR(255) NULL,
    [Barcode_CartellaInputSpezzamento] NVARCHAR(255) NULL,
    [Barcode_CartellaInputArchDiretta] NVARCHAR(255) NULL,
    [CartellaEstratti] NVARCHAR(255) NULL,
    [UtenteWindowOutlookAddin] NVARCHAR(255) NULL,
    [idDittaOutlookAddin] NVARCHAR(255) NULL,
    [note] NVARCHAR(MAX) NULL,
    [email] NVARCHAR(255) NULL,
    [Converita] INT NULL,
    [DataModificaPassword] DATETIME NULL,
    [DataUltimoLogin] DATETIME NULL,
    [Disattivo] NVARCHAR(255) NULL,
    [ObbligoCambioPwd] NVARCHAR(255) NULL,
    CONSTRAINT [PK_Utenti] PRIMARY KEY ([Login])
)
GO

CREATE TABLE [WF_Attivita] (
    [IdAttivitaWorkFlow] INT NOT NULL,
    [IdAttivitaWorkFlowPadre] INT NULL,
    [CodiceDitta] NVARCHAR(15) NULL,
    [wmt_Codice] INT NULL,
    [codiceFascicolo] INT NULL,
    [wmc_codice] INT NULL,
    [dataCreazione] DATETIME NULL,
    [dataPrevistaChiusura] DATETIME NULL,
    [dataChiusura] DATETIME NULL,
    [CodGruppoInCarico] NVARCHAR(50) NULL,
    [UtenteChiusura] NVARCHAR(50) NULL,
    [UtenteApertura] NVARCHAR(50) NULL,
    [Stato] NVARCHAR(1) NULL,
    [NotePerRespinta] NVARCHAR(MAX) NULL,
    [NoteUtente] NVARCHAR(MAX) NULL,
    [wmc_CodicePadre] INT NULL,
    CONSTRAINT [PK_WF_Attivita] PRIMARY KEY ([IdAttivitaWorkFlow])
)
GO

CREATE TABLE [WF_Attivita_Gruppi] (
    [wmc_codice] INT NOT NULL,
    [CodGruppo] NVARCHAR(50) NOT NULL,
    [Permesso] NVARCHAR(1) NULL,
    CONSTRAINT [PK_WF_Attivita_Gruppi] PRIMARY KEY ([wmc_codice], [CodGruppo])
)
GO

CREATE TABLE [WF_Email] (
    [wfe_CodiceEmail] NVARCHAR(10) NOT NULL,
    [Testo] NVARCHAR(255) NULL,
    [Corpo] NVARCHAR(255) NULL,
    CONSTRAINT [PK_WF_Email] PRIMARY KEY ([wfe_CodiceEmail])
)
GO

CREATE TABLE [WF_Mod_Corpo] (
    [wmc_codice] INT NOT NULL,
    [wmc_nRiga] INT NULL,
    [wmc_CodiceWmt] INT NULL,
    [wmc_nome] NVARCHAR(80) NULL,
    [wmc_descrAtt] NVARCHAR(1000) NULL,
    [wmc_email] NVARCHAR(500) NULL,
    [wmc_CodGruppo] NVARCHAR(50) NULL,
    [wmc_flgChiusura] NVARCHAR(1) NULL,
    [wmc_flgDocuFull] NVARCHAR(1) NULL,
    [wmc_ggStima] INT NULL,
    [wmc_padreId] INT NULL,
    [wmc_flgCancPrevTask] NVARCHAR(1) NULL,
    [wmc_flgAbiliNote] NVARCHAR(1) NULL,
    [wmc_CodiceEmail] NVARCHAR(10) NULL,
    [wmc_flgDistattivo] NVARCHAR(1) NULL,
    CONSTRAINT [PK_WF_Mod_Corpo] PRIMARY KEY ([wmc_codice])
)
GO

CREATE TABLE [WF_Mod_Corpo_Categorie] (
    [wmg_flgObblig] NVARCHAR(1) NULL,
    [wmg_codiceTp] INT NOT NULL,
    [wmg_codiceWmc] INT NOT NULL,
    CONSTRAINT [PK_WF_Mod_Corpo_Categorie] PRIMARY KEY ([wmg_codiceTp], [wmg_codiceWmc])
)
GO

CREATE TABLE [WF_Mod_Testa] (
    [wmt_Codice] INT NOT NULL,
    [wmt_Descrizione] NVARCHAR(50) NULL,
    [wmt_flgBloccoFascCat] NVARCHAR(1) NULL,
    [wmt_flgBloccoDoc] NVARCHAR(1) NULL,
    [wmt_flgAbiliAttPers] NVARCHAR(1) NULL,
    CONSTRAINT [PK_WF_Mod_Testa] PRIMARY KEY ([wmt_Codice])
)
GO

CREATE TABLE [WF_Mod_Testa_Categorie] (
    [wmp_CodiceWmt] INT NOT NULL,
    [wmp_CodiceTp] INT NOT NULL,
    [wmp_flgObblig] NVARCHAR(1) NULL,
    CONSTRAINT [PK_WF_Mod_Testa_Categorie] PRIMARY KEY ([wmp_CodiceWmt], [wmp_CodiceTp])
)
GO

CREATE TABLE [XMLGest_LinkOggettiCategorie_Corpo] (
    [CodOggetto] NVARCHAR(16) NOT NULL,
    [CodTipoDocumento] NVARCHAR(5) NOT NULL,
    [CodCategoria] INT NOT NULL,
    [CodCampoCategoria] INT NOT NULL,
    [TagXml] NVARCHAR(20) NULL,
    CONSTRAINT [PK_XMLGest_LinkOggettiCategorie_Corpo] PRIMARY KEY ([CodOggetto], [CodTipoDocumento], [CodCategoria], [CodCampoCategoria])
)
GO

CREATE TABLE [XMLGest_LinkOggettiCategorie_Testa] (
    [CodOggetto] NVARCHAR(16) NOT NULL,
    [CodTipoDocumento] NVARCHAR(5) NOT NULL,
    [CodCategoria] INT NOT NULL,
    [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
    CONSTRAINT [PK_XMLGest_LinkOggettiCategorie_Testa] PRIMARY KEY ([CodOggetto], [CodTipoDocumento], [CodCategoria])
)
GO

CREATE TABLE [XMLGest_MappaturaTagFiltri_CampiCategorie] (
    [CodCategoria] INT NOT NULL,
    [CodCampoCategoria] INT NOT NULL,
    [TagXml] NVARCHAR(20) NULL,
    CONSTRAINT [PK_XMLGest_MappaturaTagFiltri_CampiCategorie] PRIMARY KEY ([CodCategoria], [CodCampoCategoria])
)
GO

CREATE TABLE [XMLGest_MappaturaTagFiltri_Categorie] (
    [CodCategoria] INT NOT NULL,
    CONSTRAINT [PK_XMLGest_MappaturaTagFiltri_Categorie] PRIMARY KEY ([CodCategoria])
)
GO

CREATE TABLE [XMLGest_Oggetti] (
    [Codice] NVARCHAR(16) NOT NULL,
    [Descrizione] NVARCHAR(100) NULL,
    [AmmetteArchAuto] NVARCHAR(1) NULL,
    CONSTRAINT [PK_XMLGest_Oggetti] PRIMARY KEY ([Codice])
)
GO

CREATE TABLE [XMLGest_TipiDocumento] (
    [CodiceOggetto] NVARCHAR(16) NOT NULL,
    [CodTipoDocumento] NVARCHAR(5) NOT NULL,
    [DescrizioneTipoDocumento] NVARCHAR(50) NULL,
    CONSTRAINT [PK_XMLGest_TipiDocumento] PRIMARY KEY ([CodiceOggetto], [CodTipoDocumento])
)
GO

INSERT INTO [Parametri] ([id], [Versione], [instid], [IdRicercaEstesa], [TopGriglia], [MaxFileIndicizzatiSuCartella], [CartellaAggiornamenti], [AggiornamentiAutomatici], [VersioneComp]) VALUES (0, 80400, 0, 0, 1000, 1000, '', 'N', 0)
GO
INSERT INTO [GDPR_Parametri] ([ID], [ModuloGDPR], [PasswordStrong], [LunghezzaMinimaPassword], [GiorniScadenzaPassword], [NumeroPasswordUsate], [SchedulazioniCriptate], [TipologiaLogAccessi], [GiorniMaxNoLogin]) VALUES (1, 'N', 'N', 0, 0, 0, 'N', 0, 0)
GO
INSERT INTO [RALVENIA_Parametri] ([id]) VALUES (1)
GO
INSERT INTO [Barcode_Parametri] ([id], [PercentualeTolleranza], [ProgressivoBarcodeGenerico], [CodCategoriaArchiviazioneBarcodeGenerici], [GestisciBarcodeSpecifici], [GestisciBarcodeGenerici], [UtilizzaSerieTreCaratteri], [NumeroMassimoPagine]) VALUES (1, 0, 0, 0, 'N', 'N', 'N', 0)
GO
INSERT INTO [AS_ImprontaInf_TipiDocumento] ([Codice], [Descrizione], [ValoreTagXml]) VALUES (1, 'Fatture attive', '1'), (2, 'Fatture passive', '2'), (3, 'Libro giornale', '3'), (4, 'Libro inventari', '4'), (5, 'Registro IVA acquisti', '5'), (6, 'Registro IVA vendite', '6'), (7, 'Registro dei corrispettivi', '7'), (8, 'Registro dei beni ammortizzabili', '8'), (9, 'Documenti di trasporto', '9'), (10, 'Libro unico del lavoro', '10'), (11, 'Dichiarazioni fiscali', '11'), (12, 'Contratti', '12'), (13, 'Altri documenti rilevanti ai fini tributari', '13')
GO
INSERT INTO [FE_DEC_TipoDocumento] ([Codice], [Descrizione]) VALUES ('TD01', 'fattura'), ('TD02', 'acconto/anticipo su fattura'), ('TD03', 'acconto/anticipo su parcella'), ('TD04', 'nota di credito'), ('TD05', 'nota di debito'), ('TD06', 'parcella'), ('TD16', 'integrazione fattura reverse charge interno'), ('TD17', 'integrazione/autofattura per acquisto servizi dall''estero'), ('TD18', 'integrazione per acquisto di beni intracomunitari'), ('TD19', 'integrazione/autofattura per acquisto di beni ex art.17 c.2 DPR 633/72'), ('TD20', 'autofattura'), ('TD21', 'autofattura per splafonamento'), ('TD22', 'estrazione beni da Deposito IVA'), ('TD23', 'estrazione beni da Deposito IVA con versamento dell''IVA'), ('TD24', 'fattura differita di cui all''art.21, comma 4, lett. a)')
GO
INSERT INTO [Ditte] ([Codice], [Descrizione]) VALUES ('DEFAULT', 'DEFAULT')
GO
INSERT INTO [Gruppi_Anagrafe] ([CodGruppo], [DescrizioneEstesa], [flagAmministratore]) VALUES ('ADMIN', 'Amministratori', 'S')
GO
INSERT INTO [Utenti] ([Login], [Password], [CartellaSorgente], [CartellaScollegati], [CartellaReindicizzati], [CartellaModificati], [Barcode_CartellaBase], [Barcode_CartellaInputSpezzamento], [Barcode_CartellaInputArchDiretta], [CartellaEstratti], [Disattivo], [ObbligoCambioPwd]) VALUES ('Admin', 'xGfFeZMZaHrUzitpQ82+aHj3u7No2j17dQXYXuthZOk=', '', '', '', '', '', '', '', '', 'N', 'N')
GO
INSERT INTO [Gruppi_AssociazioneUtenti] ([CodGruppo], [Utente]) VALUES ('ADMIN', 'Admin')
GO
INSERT INTO [DirittiGruppiDitta] ([CodiceDitta], [CodGruppo], [Lettura], [Scrittura], [ConservazioneSost]) VALUES ('DEFAULT', 'ADMIN', 'S', 'S', 'S')
GO
INSERT INTO [Progressivi] ([Tipologia], [Codice], [Progressivo]) VALUES ('T', 0, 0)
GO
INSERT INTO [Progressivi] ([Tipologia], [Codice], [Progressivo]) VALUES ('C', 0, 0)
GO
INSERT INTO [Progressivi] ([Tipologia], [Codice], [Progressivo]) VALUES ('F', 0, 0)
GO
INSERT INTO [Progressivi] ([Tipologia], [Codice], [Progressivo]) VALUES ('B', 0, 0)
GO
INSERT INTO [Progressivi] ([Tipologia], [Codice], [Progressivo]) VALUES ('L', 0, 0)
GO
