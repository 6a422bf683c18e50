''' <summary>
''' The ERP's own tables (HHNTSPJ_*, prinot, OPERAT, anagra, tabpaga, ...): they are the host ERP's database, not in the repo, so the
''' tests create the few they need with the columns the code uses. A table may be asked for by several groups of tests with other
''' columns: Tabella creates it when missing and adds the columns it lacks, so the order of the tests does not matter.
''' </summary>
Public Module TabelleErp

    ''' <summary>Creates table strNome (key strChiave when given) with the columns, or adds to it the columns it lacks.</summary>
    Public Sub Tabella(ByVal database As DatabaseSytaVan, ByVal strNome As String, ByVal strChiave As String, ByVal ParamArray colonne As String())
        ' Builds one statement from the parts as they stand, e.g. Tabella(db, "tabcena", "codditt,
        ' tb_codcena", "codditt VARCHAR(12) NOT NULL", "tb_codcena SMALLINT NOT NULL", "tb_descena
        ' VARCHAR(40)") gives CREATE TABLE IF NOT EXISTS tabcena (codditt VARCHAR(12) NOT NULL,
        ' tb_codcena SMALLINT NOT NULL, tb_descena VARCHAR(40), PRIMARY KEY (codditt,
        ' tb_codcena)). An empty strChiave adds no key clause. When the table already exists, the
        ' whole statement does nothing, so its key and types stay as the first caller made them.
        database.Esegui("CREATE TABLE IF NOT EXISTS " & strNome & " (" & String.Join(", ", colonne) & If(strChiave = "", "", ", PRIMARY KEY (" & strChiave & ")") & ")")
        ' Every column is tried again, even on a table just created. Those ALTERs do nothing
        ' there, but on an older table they add what a later group of tests needs.
        For Each c As String In colonne
            database.Esegui("ALTER TABLE " & strNome & " ADD COLUMN IF NOT EXISTS " & c)
        Next
    End Sub

    ''' <summary>Codes of the ERP the registration models look up: causals, VAT codes, purchase kinds, accounts, analytic codes.</summary>
    Public Sub CreaAnagraficheContabili(ByVal database As DatabaseSytaVan)
        ' Account causals, keyed by their code alone, as are the VAT codes and purchase kinds
        ' below.
        Tabella(database, "tabcauc", "tb_codcauc", "tb_codcauc SMALLINT NOT NULL", "tb_descauc VARCHAR(40)", "tb_flriten VARCHAR(1)", "tb_tipmov VARCHAR(1)")
        Tabella(database, "tabciva", "tb_codciva", "tb_codciva SMALLINT NOT NULL", "tb_desciva VARCHAR(40)", "tb_aliq DECIMAL(18,2)", "tb_tipacq VARCHAR(1)", "tb_rilanacq VARCHAR(1)")
        Tabella(database, "tabtacq", "tb_codtacq", "tb_codtacq VARCHAR(1) NOT NULL", "tb_destacq VARCHAR(40)")
        ' Accounts are keyed per company (codditt) and account number. CreaConsollePassive and
        ' CreaDatiClientiFE declare anagra again with more columns, and the table ends with the
        ' union of all of them.
        Tabella(database, "anagra", "codditt, an_conto", "codditt VARCHAR(12) NOT NULL", "an_conto INT NOT NULL", "an_descr1 VARCHAR(50)", "an_tipo VARCHAR(1)", "an_blocco VARCHAR(1)")
        ' The chart of accounts has no company column, so pc_conto alone is the key.
        Tabella(database, "anagpc", "pc_conto", "pc_conto INT NOT NULL", "pc_tipacq VARCHAR(1)")
        Tabella(database, "tabcena", "codditt, tb_codcena", "codditt VARCHAR(12) NOT NULL", "tb_codcena SMALLINT NOT NULL", "tb_descena VARCHAR(40)")
        Tabella(database, "tabcfam", "codditt, tb_codcfam", "codditt VARCHAR(12) NOT NULL", "tb_codcfam VARCHAR(6) NOT NULL", "tb_descfam VARCHAR(40)")
        Tabella(database, "commess", "codditt, co_comme", "codditt VARCHAR(12) NOT NULL", "co_comme INT NOT NULL", "co_descr1 VARCHAR(50)")
        Tabella(database, "anagca", "codditt, ac_conto", "codditt VARCHAR(12) NOT NULL", "ac_conto INT NOT NULL", "ac_descr1 VARCHAR(50)")
        ' The empty key leaves tabpaga without a primary key, so duplicate payment rows are not
        ' refused.
        Tabella(database, "tabpaga", "", "codditt VARCHAR(12)", "tb_codpaga SMALLINT", "tb_despaga VARCHAR(40)", "tb_tippaga SMALLINT")
    End Sub

    ''' <summary>The FatturaPA values (tables HHNTSPJ_FE_Map_D_*: the value and its description).</summary>
    Public Sub CreaValoriFatturaPA(ByVal database As DatabaseSytaVan)
        ' Each pair is the table's suffix and its key column. The suffix is plural and the key
        ' singular, except Natura and ModalitaPagamento, which use one word for both.
        For Each t As String() In {New String() {"Natura", "Natura"}, New String() {"TipiDocumento", "TipoDocumento"}, New String() {"ModalitaPagamento", "ModalitaPagamento"},
                                   New String() {"SottotipiPagamento", "SottotipoPagamento"}, New String() {"CausaliPagamento", "CausalePagamento"},
                                   New String() {"CondizioniPagamento", "CondizionePagamento"}, New String() {"TipiCassa", "TipoCassa"}, New String() {"TipiRitenuta", "TipoRitenuta"}}
            ' {"TipiDocumento", "TipoDocumento"} gives table HHNTSPJ_FE_Map_D_TipiDocumento with
            ' key TipoDocumento VARCHAR(4) NOT NULL and a Descrizione.
            Tabella(database, "HHNTSPJ_FE_Map_D_" & t(0), t(1), t(1) & " VARCHAR(4) NOT NULL", "Descrizione VARCHAR(200)")
        Next
    End Sub

    ''' <summary>The registration models of received e-invoices (FRMQQMRFP): header, VAT rows, counterparts, suppliers.</summary>
    Public Sub CreaModelliRegistrazione(ByVal database As DatabaseSytaVan)
        ' The models point to causals, VAT codes, accounts and analytic codes, so those tables are
        ' made first. CreaMappatureFE calls the same two, and running them twice does nothing
        ' more, because Tabella only creates or adds what is missing.
        CreaAnagraficheContabili(database)
        CreaValoriFatturaPA(database)
        ' There is one header per company and model code, with its validity dates and the
        ' counterpart and period settings.
        Tabella(database, "HHNTSPJ_FEPA_ModelliRegistrazione", "codditt, tb_codmodello", "codditt VARCHAR(12) NOT NULL", "tb_codmodello INT NOT NULL", "tb_descrmodello VARCHAR(50)",
                "tb_nota VARCHAR(50)", "tb_causale SMALLINT", "tb_tipodocumento VARCHAR(4)", "tb_regauto VARCHAR(1)", "tb_operat VARCHAR(20)", "tb_ultagg DATETIME",
                "tb_dtinival DATETIME", "tb_dtfinval DATETIME", "tb_tipocontrop INT", "tb_periodocomp VARCHAR(1)")
        ' VAT rows belong to a model by (codditt, mi_codmodello) and are told apart by mi_riga.
        ' Counterparts and suppliers below follow the same three-part key.
        Tabella(database, "HHNTSPJ_FEPA_MODELLI_IVA", "codditt, mi_codmodello, mi_riga", "codditt VARCHAR(12) NOT NULL", "mi_codmodello INT NOT NULL", "mi_riga INT NOT NULL",
                "mi_codiva SMALLINT", "mi_aliqiva DECIMAL(18,2)", "mi_tipacq VARCHAR(1)", "mi_flcee VARCHAR(1)", "mi_natura VARCHAR(4)", "mi_rifnormativo VARCHAR(100)")
        ' mc_percentuale has five decimals, so a counterpart can take a share finer than a
        ' hundredth of a percent.
        Tabella(database, "HHNTSPJ_FEPA_MODELLI_CONTROP", "codditt, mc_codmodello, mc_riga", "codditt VARCHAR(12) NOT NULL", "mc_codmodello INT NOT NULL", "mc_riga INT NOT NULL",
                "mc_codcontocontr INT", "mc_percentuale DECIMAL(18,5)", "mc_codcena SMALLINT", "mc_codcfam VARCHAR(6)", "mc_contoana INT", "mc_commessa INT")
        Tabella(database, "HHNTSPJ_FEPA_ModelliFornitori", "codditt, mf_codmodello, mf_riga", "codditt VARCHAR(12) NOT NULL", "mf_codmodello INT NOT NULL", "mf_riga INT NOT NULL",
                "mf_codconto INT", "mf_dtinival DATETIME", "mf_dtfinval DATETIME", "mf_default VARCHAR(1)")
    End Sub

    ''' <summary>The e-invoice coding of the fuel items (FRMQQARCA).</summary>
    Public Sub CreaArticoliCarburante(ByVal database As DatabaseSytaVan)
        ' Code and description are NOT NULL with an empty default, so an insert that leaves them
        ' out stores "" rather than NULL.
        Tabella(database, "HHNTSPJ_FE_ArticoliCarburante", "codditt, hh_codart", "codditt VARCHAR(12) NOT NULL", "hh_codart VARCHAR(50) NOT NULL",
                "hh_codcarb VARCHAR(50) NOT NULL DEFAULT ''", "hh_descrcarb VARCHAR(200) NOT NULL DEFAULT ''")
    End Sub

    ''' <summary>The release of the add-on's tables in the company database (progressive of the scripts run) and the versions of its programs.</summary>
    Public Sub CreaRelease(ByVal database As DatabaseSytaVan)
        ' Both release tables are made without a key, so they take any number of rows.
        Tabella(database, "HHNTSPJ_FE_Release", "", "hh_prog INT NOT NULL")
        Tabella(database, "HHNTSPJ_FE_ReleaseProgrammi", "", "hh_nomeprog VARCHAR(100) NOT NULL", "hh_versione VARCHAR(30) NOT NULL", "hh_busversione VARCHAR(20) NOT NULL")
    End Sub

    ''' <summary>Received e-invoices and the ERP's journal entry or warehouse document they are linked to.</summary>
    Public Sub CreaLegamiFatturePassive(ByVal database As DatabaseSytaVan)
        ' CreaConsollePassive declares this table too, repeating these columns and adding many
        ' more. In either order the table ends with all of them, because the second call only adds
        ' what it lacks.
        Tabella(database, "HHNTSPJ_FEPA_Fatture", "", "codditt VARCHAR(12) NOT NULL", "ie_nome_fattura VARCHAR(100) NOT NULL", "ie_id_sdi VARCHAR(20) NOT NULL",
                "ie_dataScarico DATETIME", "ie_datreg DATETIME", "ie_numreg INT DEFAULT 0", "ie_legataMano VARCHAR(1) DEFAULT 'N'", "ie_tiporkDocMag VARCHAR(1) DEFAULT ''",
                "ie_annoDocMag SMALLINT DEFAULT 0", "ie_serieDocMag VARCHAR(3) DEFAULT ''", "ie_numDocDocMag INT DEFAULT 0")
    End Sub

    ''' <summary>The documents of the active e-invoices console (their keys).</summary>
    Public Sub CreaDocumentiConsolleAttiva(ByVal database As DatabaseSytaVan)
        ' These are the key columns of the console's documents. CreaConsolleAttiva adds the rest
        ' of the columns.
        Tabella(database, "HHNTSPJ_FE_TestMag", "", "hh_Id_DatiGenerali INT NOT NULL", "codditt VARCHAR(12) NOT NULL", "hh_tipork VARCHAR(1) NOT NULL", "hh_anno SMALLINT NOT NULL",
                "hh_serie VARCHAR(3) NOT NULL", "hh_numdoc INT NOT NULL")
    End Sub

    ''' <summary>Headers of the ERP's warehouse documents.</summary>
    Public Sub CreaTestmag(ByVal database As DatabaseSytaVan)
        ' Each warehouse header is keyed by company, kind, year, series and number.
        ' CreaDocumentiMagazzino adds more columns to it.
        Tabella(database, "testmag", "codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc", "codditt VARCHAR(12) NOT NULL", "tm_tipork VARCHAR(1) NOT NULL", "tm_anno SMALLINT NOT NULL",
                "tm_serie VARCHAR(3) NOT NULL", "tm_numdoc INT NOT NULL", "tm_datdoc DATETIME", "tm_ultagg DATETIME")
    End Sub

    ''' <summary>The received e-invoices console (046, 034): invoices, lots, notices and their counters, the log, the VAT summaries, the company's VAT number,
    ''' suppliers, operators, accounting states and their visibility.</summary>
    Public Sub CreaConsollePassive(ByVal database As DatabaseSytaVan)
        ' This also brings in the accounting codes and the FatturaPA values through
        ' CreaModelliRegistrazione.
        CreaModelliRegistrazione(database)
        ' ie_prog is numbered by the database and made UNIQUE, while the table itself has no
        ' primary key. An invoice can therefore be found by ie_prog, and duplicates of name or SDI
        ' id are not refused.
        Tabella(database, "HHNTSPJ_FEPA_Fatture", "", "codditt VARCHAR(12) NOT NULL", "ie_nome_fattura VARCHAR(100) NOT NULL", "ie_id_sdi VARCHAR(20) NOT NULL",
                "ie_prog INT AUTO_INCREMENT UNIQUE", "ie_codfisc VARCHAR(20)", "ie_piva VARCHAR(30)", "ie_ragSoc VARCHAR(100)", "ie_nome VARCHAR(100)", "ie_cognome VARCHAR(100)",
                "ie_contoBus INT DEFAULT 0", "ie_tipoDoc VARCHAR(4)", "ie_tipoDocBus VARCHAR(1)", "ie_numDoc VARCHAR(20)", "ie_numDocBus INT DEFAULT 0", "ie_serieBus VARCHAR(3)",
                "ie_dataDoc DATETIME", "ie_numPar VARCHAR(20)", "ie_numParBus INT DEFAULT 0", "ie_serieParBus VARCHAR(3)", "ie_dataPar DATETIME", "ie_totale DECIMAL(18,2) DEFAULT 0",
                "ie_dataScarico DATETIME", "ie_stato VARCHAR(1) DEFAULT 'N'", "ie_accettatoDaSdi VARCHAR(1) DEFAULT 'N'", "ie_versTracciato VARCHAR(10)", "ie_file_name VARCHAR(255)",
                "ie_motivo_rif VARCHAR(255)", "ie_note TEXT", "ie_notificaInviata VARCHAR(1) DEFAULT 'N'", "ie_msgIdComm VARCHAR(50)", "ie_uMsgIdPec VARCHAR(255)",
                "ie_legataMano VARCHAR(1) DEFAULT 'N'", "ie_noteManuali VARCHAR(1000)", "ie_lotto_numFatt VARCHAR(50)", "ie_lotto_annoFatt SMALLINT DEFAULT 0",
                "ie_lotto_posizFatt SMALLINT DEFAULT 0", "ie_id_provider VARCHAR(10)", "ie_id_doc_provider VARCHAR(100)", "ie_anno_protocollo INT DEFAULT 0",
                "ie_progr_protocollo INT DEFAULT 0", "ie_nome_lotto_rif VARCHAR(100)", "ie_numAllegati INT DEFAULT 0", "ie_esenzioneN6 BIT DEFAULT 0", "ie_numreg INT DEFAULT 0",
                "ie_datreg DATETIME", "ie_tiporkDocMag VARCHAR(1) DEFAULT ''", "ie_annoDocMag SMALLINT DEFAULT 0", "ie_serieDocMag VARCHAR(3) DEFAULT ''", "ie_numDocDocMag INT DEFAULT 0",
                "ie_Id_DatiGenerali INT DEFAULT 0", "ie_statoContabile INT", "ie_operatoreAssegnato VARCHAR(20)", "ie_codModelloContabile INT",
                "ie_modelloAutomatico VARCHAR(1) DEFAULT 'N'", "ie_docStampato VARCHAR(1) DEFAULT 'N'")
        ' lo_fatt_firm holds the lot's file as bytes in a LONGBLOB column.
        Tabella(database, "HHNTSPJ_FEPA_Lotti", "", "lo_nome_fattura VARCHAR(100) NOT NULL", "lo_idSdi VARCHAR(20) NOT NULL", "lo_versTracciato VARCHAR(10)", "lo_file_name VARCHAR(255)",
                "lo_accettatoDaSdi VARCHAR(1) DEFAULT 'N'", "lo_id_provider VARCHAR(10)", "lo_id_doc_provider VARCHAR(100)", "lo_fatt_firm LONGBLOB")
        Tabella(database, "HHNTSPJ_FEPA_Notifiche", "fnp_idNotifica", "fnp_idNotifica INT NOT NULL AUTO_INCREMENT", "fnp_nome_fattura VARCHAR(100)", "fnp_idSdi VARCHAR(20)",
                "fnp_tipo VARCHAR(1)", "fnp_dataArrivoMail DATETIME", "fnp_xml LONGTEXT", "fnp_tipoPec INT DEFAULT 0", "fnp_oggetto VARCHAR(255)", "fnp_tipoSDI INT DEFAULT 0",
                "fnp_errori TEXT", "fnp_descrizione TEXT", "fnp_uIdNotifica VARCHAR(255)")
        Tabella(database, "HHNTSPJ_FEPA_Notifiche_Numeratori", "", "fnn_nome_fattura VARCHAR(100)", "fnn_idsdi VARCHAR(20)", "fnn_numeratore VARCHAR(10)")
        Tabella(database, "HHNTSPJ_FEPA_Log", "", "lg_nome_fattura VARCHAR(100)", "lg_idsdi VARCHAR(20)", "lg_descrizione TEXT", "lg_data DATETIME")
        ' This holds only the two columns the received console reads. CreaConsolleAttiva declares
        ' the same table with Id_DatiGenerali NOT NULL and more columns, and the first call
        ' decides whether Id_DatiGenerali takes NULL.
        Tabella(database, "HHNTSPJ_FE_DatiRiepilogo", "", "Id_DatiGenerali INT", "Natura VARCHAR(4)")
        Tabella(database, "HHNTSPJ_FE_StatoContabile", "tb_IdStatoContabile", "tb_IdStatoContabile INT NOT NULL", "tb_Descrizione VARCHAR(100)",
                "tb_FatturaRegistrabile VARCHAR(1) DEFAULT 'S'", "tb_OrdineVisualizzazione INT DEFAULT 0", "tb_backcolor INT")
        ' This declaration has no id column. CreaStatiContabili adds its AUTO_INCREMENT id, with
        ' its PRIMARY KEY, as a new column when this call made the table first.
        Tabella(database, "HHNTSPJ_FE_StatiContabili_Visibilita", "", "ditta VARCHAR(12)", "utente VARCHAR(20)", "Id_StatoContabile INT")
        Tabella(database, "anagra", "codditt, an_conto", "codditt VARCHAR(12) NOT NULL", "an_conto INT NOT NULL", "an_descr1 VARCHAR(50)", "an_descr2 VARCHAR(50)",
                "an_tipo VARCHAR(1)", "an_pariva VARCHAR(20) DEFAULT ''", "an_codfis VARCHAR(20) DEFAULT ''", "an_codmast INT DEFAULT 0")
        ' The key on codditt alone allows one company record per company.
        Tabella(database, "tabanaz", "codditt", "codditt VARCHAR(12) NOT NULL", "tb_azrags1 VARCHAR(50)", "tb_azpiva VARCHAR(20)", "tb_azcodf VARCHAR(20)")
        ' OpAbil defaults to 'S'. CreaStatiContabili and CreaRegistrazioneMassiva declare OPERAT
        ' with opinuso instead.
        Tabella(database, "operat", "opnome", "opnome VARCHAR(20) NOT NULL", "OpAbil VARCHAR(1) DEFAULT 'S'")
    End Sub

    ''' <summary>
    ''' The active e-invoices console (077, 079, 030): its documents and their FatturaPA sections as the import leaves them (keyed by
    ''' Id_DatiGenerali, the lines by Id_DettaglioLinee), document kinds, actions, provider states, CIG data; the ERP's release,
    ''' settings and stamp-duty table.
    ''' </summary>
    Public Sub CreaConsolleAttiva(ByVal database As DatabaseSytaVan)
        CreaDocumentiConsolleAttiva(database)
        ' ID and LINEA are the two ids that tie every FatturaPA section to its document and line,
        ' and most tables below start with them.
        Const ID As String = "Id_DatiGenerali INT NOT NULL", LINEA As String = "Id_DettaglioLinee INT NOT NULL"
        Tabella(database, "HHNTSPJ_FE_TestMag", "", "hh_tipodoc VARCHAR(1)", "hh_xxconto INT DEFAULT 0", "hh_xxdatdoc DATETIME", "hh_xxtotdoc DECIMAL(18,2) DEFAULT 0",
                "hh_xxconto_des VARCHAR(50)", "hh_xxpiva VARCHAR(20)", "hh_xxcodfis VARCHAR(20)", "hh_xxtipobf INT DEFAULT 0", "hh_xxtipobf_des VARCHAR(40)", "hh_xxdest INT DEFAULT 0",
                "hh_xxdest_des VARCHAR(50)", "hh_Id_BusinessFile INT DEFAULT 0", "hh_obbl_CIG VARCHAR(1) DEFAULT 'N'", "hh_xxbollo DECIMAL(18,4) DEFAULT 0", "hh_bolloindoc VARCHAR(1) DEFAULT 'N'",
                "hh_note VARCHAR(1000) DEFAULT ''", "hh_beneficiario VARCHAR(200) DEFAULT ''", "hh_causale VARCHAR(200) DEFAULT ''", "hh_note_descr VARCHAR(1000) DEFAULT ''",
                "hh_path_xml_sim VARCHAR(500) DEFAULT ''", "hh_num_fatt_manuale VARCHAR(20) DEFAULT ''", "hh_prog INT DEFAULT 0")
        ' The general data is one row per document, keyed by Id_DatiGenerali alone.
        Tabella(database, "HHNTSPJ_FE_DatiGenerali", "Id_DatiGenerali", ID, "ClientePrivato VARCHAR(1)", "ClienteCodiceDestinatario VARCHAR(7)", "IndirizzoPecCliPriv VARCHAR(256)",
                "RiferimentoAmministrazione VARCHAR(20)", "ClienteStatoPartitaIva VARCHAR(2)", "ClienteNumeroPartitaIva VARCHAR(28)", "ClienteCodiceFiscale VARCHAR(16)",
                "ClienteDenominazione VARCHAR(80)", "ClienteNome VARCHAR(60)", "ClienteCognome VARCHAR(60)", "ClienteTitolo VARCHAR(10)", "ClienteCodEORI VARCHAR(17)",
                "SedeIndirizzo VARCHAR(60)", "SedeNumeroCivico VARCHAR(8)", "SedeCap VARCHAR(5)", "SedeComune VARCHAR(60)", "SedeProvincia VARCHAR(2)", "SedeNazione VARCHAR(2)",
                "StabOrgIndirizzo VARCHAR(60)", "StabOrgNumeroCivico VARCHAR(8)", "StabOrgCAP VARCHAR(5)", "StabOrgComune VARCHAR(60)", "StabOrgProvincia VARCHAR(2)", "StabOrgNazione VARCHAR(2)",
                "RapprFiscStatoPartitaIVA VARCHAR(2)", "RapprFiscNumeroPartitaIva VARCHAR(28)", "RapprFiscDenominazione VARCHAR(80)", "RapprFiscNome VARCHAR(60)", "RapprFiscCognome VARCHAR(60)",
                "TipoDocumento VARCHAR(4)", "Divisa VARCHAR(3)", "DataDocumento DATETIME", "NumeroDocumento VARCHAR(20)", "TipoRitenuta VARCHAR(4)", "ImportoRitenuta DECIMAL(18,2)",
                "AliquotaRitenuta DECIMAL(18,2)", "CausalePagamento VARCHAR(2)", "ImportoBollo DECIMAL(18,2)", "ImportoTotaleDocumento DECIMAL(18,2)", "Arrotondamento DECIMAL(18,2)",
                "Causale VARCHAR(1000)", "Art73 VARCHAR(2)", "NumeroFatturaPrincipale VARCHAR(20)", "DataFatturaPrincipale DATETIME", "DataImmVeicolo DATETIME", "TotalePercorso VARCHAR(15)")
        ' Lines are keyed by document and line id. The tables for codes, discounts and other data
        ' below repeat both ids but have no key.
        Tabella(database, "HHNTSPJ_FE_DettLinee", "Id_DatiGenerali, Id_DettaglioLinee", ID, LINEA, "NumeroLinea VARCHAR(4)", "TipoCessionePrestazione VARCHAR(2)", "Descrizione VARCHAR(1000)",
                "Quantita DECIMAL(18,8)", "UnitaMisura VARCHAR(10)", "DataInizioPeriodo DATETIME", "DataFinePeriodo DATETIME", "PrezzoUnitario DECIMAL(18,8)", "PrezzoTotale DECIMAL(18,8)",
                "AliquotaIva DECIMAL(18,2)", "Ritenuta VARCHAR(2)", "Natura VARCHAR(4) DEFAULT ''", "RiferimentoAmministrazione VARCHAR(20)")
        Tabella(database, "HHNTSPJ_FE_CodiceArticolo", "", ID, LINEA, "CodiceTipo VARCHAR(35)", "CodiceValore VARCHAR(35)")
        Tabella(database, "HHNTSPJ_FE_ScontoMaggRighe", "", ID, LINEA, "Tipo VARCHAR(2)", "Percentuale DECIMAL(18,2)", "Importo DECIMAL(18,2)")
        Tabella(database, "HHNTSPJ_FE_AltriDatiGest", "", ID, LINEA, "TipoDato VARCHAR(10)", "RiferimentoTesto VARCHAR(60)", "RiferimentoNumero DECIMAL(18,8)", "RiferimentoData DATETIME")
        Tabella(database, "HHNTSPJ_FE_DatiRiepilogo", "", ID, "AliquotaIva DECIMAL(18,2)", "Natura VARCHAR(4)", "SpeseAccessorie DECIMAL(18,2)", "Arrotondamento DECIMAL(18,8)",
                "ImponibileImporto DECIMAL(18,2)", "Imposta DECIMAL(18,2)", "EsigibilitaIVA VARCHAR(1)", "RiferimentoNormativo VARCHAR(100)")
        ' These are the six reference columns shared by the order, contract, agreement, receipt
        ' and linked-invoice sections.
        Dim correlati As String() = {"IdDocumento VARCHAR(20)", "Data DATETIME", "NumItem VARCHAR(20)", "CodiceCommessaConvenzione VARCHAR(100)", "CodiceCUP VARCHAR(15)", "CodiceCIG VARCHAR(15)"}
        ' Each triple is the section, its own id column and the table of line numbers it refers
        ' to.
        For Each t As String() In {New String() {"DatiOrdineAcq", "Id_DatiOrdineAcquisto", "RifNuLinOrdAcq"}, New String() {"DatiContratto", "Id_DatiContratto", "RifNuLinContr"},
                                   New String() {"DatiConvenzione", "Id_DatiConvenzione", "RifNuLinConv"}, New String() {"DatiRicezione", "Id_DatiRicezione", "RifNuLinDatiRic"},
                                   New String() {"DatiFattureColl", "Id_DatiFattureCollegate", "RifNuLinDtFtCol"}}
            ' For "DatiOrdineAcq" this makes HHNTSPJ_FE_DatiOrdineAcq keyed by (Id_DatiGenerali,
            ' Id_DatiOrdineAcquisto), with the six shared columns. Concat gives back a sequence,
            ' so ToArray turns it into the array the ParamArray takes.
            Tabella(database, "HHNTSPJ_FE_" & t(0), "Id_DatiGenerali, " & t(1), {ID, t(1) & " INT NOT NULL"}.Concat(correlati).ToArray())
            ' The line references get no key, so one section row may list many lines, e.g.
            ' HHNTSPJ_FE_RifNuLinOrdAcq.
            Tabella(database, "HHNTSPJ_FE_" & t(2), "", ID, t(1) & " INT NOT NULL", "RiferimentoNumeroLinea VARCHAR(4)")
        Next
        Tabella(database, "HHNTSPJ_FE_DatiDdt", "", ID, "Id_DatiDdt INT NOT NULL", "NumeroDDT VARCHAR(20)", "DataDDT DATETIME")
        Tabella(database, "HHNTSPJ_FE_DatiDdt_Dett", "", ID, "Id_DatiDdt_Dett INT NOT NULL", "RiferimentoNumeroLinea VARCHAR(4)")
        Tabella(database, "HHNTSPJ_FE_DatiPagamento", "", ID, "Id_DatiPagamento INT NOT NULL", "CondizioniPagamento VARCHAR(4)")
        Tabella(database, "HHNTSPJ_FE_DettPagamento", "", ID, "Id_DatiPagamento INT NOT NULL", "Beneficiario VARCHAR(200)", "ModalitaPagamento VARCHAR(4) DEFAULT ''",
                "DataRiferimentoTerminiPagamento DATETIME", "GiorniTerminiPagamento INT", "DataScadenzaPagamento DATETIME", "ImportoPagamento DECIMAL(18,2)", "CodUfficioPostale VARCHAR(20)",
                "CognomeQuietanzante VARCHAR(60)", "NomeQuietanzante VARCHAR(60)", "CFQuietanzante VARCHAR(16)", "TitoloQuietanzante VARCHAR(10)", "IstitutoFinanziario VARCHAR(80)",
                "IBAN VARCHAR(34)", "ABI VARCHAR(5)", "CAB VARCHAR(5)", "BIC VARCHAR(11)", "ScontoPagamentoAnticipato DECIMAL(18,2)", "DataLimitePagamentoAnticipato DATETIME",
                "PenalitaPagamentiRitardati DECIMAL(18,2)", "DataDecorrenzaPenale DATETIME", "CodicePagamento VARCHAR(60)")
        ' These sections are made with only the document id and no key. Columns are added only if
        ' another caller asks for them.
        For Each t As String In {"DatiCassaPrev", "ScontoMaggTesta", "DatiSal", "DatiTrasporto", "Header"}
            Tabella(database, "HHNTSPJ_FE_" & t, "", ID)
        Next
        ' The key is written inside the column definition, so strChiave stays empty. Passing it as
        ' well would add a second PRIMARY KEY clause to the CREATE.
        Tabella(database, "HHNTSPJ_FE_Allegati", "", "ID_Allegati INT NOT NULL AUTO_INCREMENT PRIMARY KEY", ID, "NomeAttachment VARCHAR(60)", "AlgoritmoCompressione VARCHAR(10)",
                "FormatoAttachment VARCHAR(10)", "DescrizioneAttachment VARCHAR(100)", "Attachment LONGBLOB")
        Tabella(database, "HHNTSPJ_FE_Causali", "", ID, "Causale VARCHAR(200)")
        ' There is one row per document kind. The self-billing flags default to 'N'.
        Tabella(database, "HHNTSPJ_FE_TabTipork", "hh_tipork", "hh_tipork VARCHAR(1) NOT NULL", "hh_descr VARCHAR(50)", "hh_import VARCHAR(1)", "hh_isSelfBilling VARCHAR(1) DEFAULT 'N'",
                "hh_isAutofattura VARCHAR(1) DEFAULT 'N'")
        Tabella(database, "HHNTSPJ_FE_TabAzioni", "", "hh_azione VARCHAR(5) NOT NULL", "hh_descr VARCHAR(100)", "hh_tipo VARCHAR(1)", "hh_stato VARCHAR(5)", "hh_order INT")
        Tabella(database, "HHNTSPJ_FE_StatiProvider", "", "hh_provider VARCHAR(20) NOT NULL", "hh_codicestato VARCHAR(50) NOT NULL", "hh_descrizione VARCHAR(100)", "hh_ordine INT")
        Tabella(database, "HHNTSPJ_FE_Parametri", "", "codditt VARCHAR(12) NOT NULL", "hh_codice VARCHAR(50) NOT NULL", "hh_valore VARCHAR(200)", "hh_descrizione VARCHAR(200)", "hh_gruppo VARCHAR(50)")
        ' The name goes into the SQL with its brackets, as it stands.
        Tabella(database, "[release]", "", "rel_maior INT NOT NULL")
        Tabella(database, "tabinsg", "", "tb_seriemaxlen SMALLINT", "tb_mod_1 VARCHAR(1)", "tb_mod_12 VARCHAR(1)")
        Tabella(database, "tabbotr", "", "tb_impftes DECIMAL(18,2)")
        ' tm_instid has no key, so many search rows can share an instance.
        Tabella(database, "HHNTSPJ_FE_Ricerca", "", "tm_instid INT NOT NULL", "codditt VARCHAR(12)", "tm_selezionato VARCHAR(1)", "tm_tipork VARCHAR(1)", "tm_anno SMALLINT",
                "tm_serie VARCHAR(3)", "tm_numdoc INT", "tm_conto INT", "tm_datdoc DATETIME", "tm_tipobf INT", "tm_tipo VARCHAR(1)", "hh_tipoDoc VARCHAR(1)")
    End Sub

    ''' <summary>The FE table mapping (FRMQQMAPT): the ERP codes mapped to the FatturaPA values, and the characters replaced in the XML.</summary>
    Public Sub CreaMappatureFE(ByVal database As DatabaseSytaVan)
        ' These are the same ERP codes and FatturaPA values the registration models use. Creating
        ' them again only adds what is missing.
        CreaAnagraficheContabili(database)
        CreaValoriFatturaPA(database)
        ' A payment is mapped by the ERP's type and code pair to one FatturaPA mode.
        Tabella(database, "HHNTSPJ_FE_Map_ModalitaPagamento", "ID_TipoPagamento, ID_CodicePagamento", "ID_TipoPagamento SMALLINT NOT NULL", "ID_CodicePagamento SMALLINT NOT NULL", "ModalitaPagamento VARCHAR(4)")
        ' This maps back the other way: one row per FatturaPA mode, to the ERP's type and subtype.
        Tabella(database, "HHNTSPJ_FEPA_Map_ModalitaPagamento", "ModalitaPagamentoFP", "ModalitaPagamentoFP VARCHAR(4) NOT NULL", "ID_TipoPagamentoFP SMALLINT", "ID_SottotipoPagamentoFP SMALLINT")
        Tabella(database, "HHNTSPJ_FE_Map_Natura", "ID_CodiceIva", "ID_CodiceIva SMALLINT NOT NULL", "Natura VARCHAR(4)")
        ' Each pair is the mapping table's suffix and its FatturaPA value column.
        For Each t As String() In {New String() {"CausaliPagamento", "CausalePagamento"}, New String() {"CondizioniPagamento", "CondizionePagamento"},
                                   New String() {"TipiCassa", "TipoCassa"}, New String() {"TipiRitenuta", "TipoRitenuta"}, New String() {"TipiDocumento", "TipoDocumento"}}
            Tabella(database, "HHNTSPJ_FE_Map_" & t(0), "Codice", "Codice VARCHAR(4) NOT NULL", t(1) & " VARCHAR(4)")
        Next
        ' There is one row per replaced character, keyed by the character, with its replacement of
        ' at most one character.
        Tabella(database, "HHNTSPJ_FE_Map_Caratteri", "Carattere", "Carattere VARCHAR(1) NOT NULL", "ID_Char INT", "Sostituzione VARCHAR(1)")
    End Sub

    ''' <summary>The accounting states of received e-invoices (FRMQQSTCO) and their visibility to the ERP's users (CLEQQVIUT).</summary>
    Public Sub CreaStatiContabili(ByVal database As DatabaseSytaVan)
        ' StatiContabiliTests inserts into these lower-case names, and orders the states by
        ' tb_ordinevisualizzazione.
        Tabella(database, "HHNTSPJ_FE_StatoContabile", "tb_idstatocontabile", "tb_idstatocontabile INT NOT NULL", "tb_descrizione VARCHAR(40)", "tb_fatturaregistrabile VARCHAR(1)",
                "tb_ordinevisualizzazione INT", "tb_backcolor INT")
        ' The AUTO_INCREMENT id lets a row read back be updated or deleted by it. With the key
        ' inside the column text, strChiave is empty.
        Tabella(database, "HHNTSPJ_FE_StatiContabili_Visibilita", "", "id INT NOT NULL AUTO_INCREMENT PRIMARY KEY", "utente VARCHAR(20)", "ditta VARCHAR(12)", "id_statocontabile INT")
        ' Only opnome and opinuso are needed. The visibility check looks for a user who is in use.
        Tabella(database, "OPERAT", "opnome", "opnome VARCHAR(20) NOT NULL", "opinuso VARCHAR(1)")
    End Sub

    ''' <summary>The bulk registration of received e-invoices (FRMQQREMF): its log and the ERP's users.</summary>
    Public Sub CreaRegistrazioneMassiva(ByVal database As DatabaseSytaVan)
        ' lg_id grows with each insert, so RegistrazioneMassivaTests reads the log rows back in
        ' the order they were written by sorting on it.
        Tabella(database, "HHNTSPJ_FEPA_RegLog", "", "lg_id INT NOT NULL AUTO_INCREMENT PRIMARY KEY", "codditt VARCHAR(12)", "lg_data DATETIME", "lg_ora VARCHAR(8)", "lg_utente VARCHAR(20)",
                "lg_record VARCHAR(50)", "lg_operazione VARCHAR(20)", "lg_tipo VARCHAR(1)", "lg_descrizione VARCHAR(1000)")
        ' This is the same declaration of OPERAT as in CreaStatiContabili, so the two groups of
        ' tests can run in either order.
        Tabella(database, "OPERAT", "opnome", "opnome VARCHAR(20) NOT NULL", "opinuso VARCHAR(1)")
    End Sub

    ''' <summary>The customers' e-invoice data (FRMQQCLIU): the add-on's table, the ERP's view that joins it to the customers, destinations.</summary>
    Public Sub CreaDatiClientiFE(ByVal database As DatabaseSytaVan)
        Tabella(database, "anagra", "codditt, an_conto", "codditt VARCHAR(12) NOT NULL", "an_conto INT NOT NULL", "an_descr1 VARCHAR(50)", "an_tipo VARCHAR(1)",
                "an_pariva VARCHAR(20) DEFAULT ''", "an_codfis VARCHAR(20) DEFAULT ''")
        ' hh_destdiv defaults to 0, so a row that names no destination belongs to the customer
        ' itself. The key allows one row per customer and destination.
        Tabella(database, "HHNTSPJ_FE_AnagraExt", "codditt, hh_conto, hh_destdiv", "codditt VARCHAR(12) NOT NULL", "hh_conto INT NOT NULL", "hh_destdiv INT NOT NULL DEFAULT 0",
                "hh_tipo VARCHAR(1) DEFAULT ''", "hh_coddest VARCHAR(7) DEFAULT ''", "hh_pec_privato VARCHAR(100) DEFAULT ''", "hh_norecapiti VARCHAR(1) DEFAULT 'N'",
                "hh_stato VARCHAR(1) DEFAULT 'A'", "hh_note VARCHAR(200) DEFAULT ''", "hh_invioallegati VARCHAR(1) DEFAULT 'N'", "hh_rifammne VARCHAR(20) DEFAULT ''", "hh_dataultimamodifica DATETIME")
        ' Destinations are keyed per company, customer account and destination code.
        Tabella(database, "destdiv", "codditt, dd_conto, dd_coddest", "codditt VARCHAR(12) NOT NULL", "dd_conto INT NOT NULL", "dd_coddest INT NOT NULL", "dd_nomdest VARCHAR(50)")
        ' The view is rebuilt on every call and lists its columns by name, so it must come after
        ' both tables. Being an inner JOIN, it leaves out any AnagraExt row with no matching
        ' anagra row for that company and account.
        database.Esegui("CREATE OR REPLACE VIEW HHNTSPJ_vw_AnagraExt AS SELECT x.codditt, x.hh_conto, x.hh_destdiv, x.hh_tipo, x.hh_coddest, x.hh_pec_privato, x.hh_norecapiti, " &
                        "x.hh_stato, x.hh_note, x.hh_invioallegati, x.hh_rifammne, x.hh_dataultimamodifica, a.an_descr1 AS xx_descr1, a.an_codfis AS xx_codfis, a.an_pariva AS xx_pariva " &
                        "FROM HHNTSPJ_FE_AnagraExt x JOIN anagra a ON a.codditt = x.codditt AND a.an_conto = x.hh_conto")
    End Sub

    ''' <summary>Warehouse documents as the Business File hook reads them (CLDHHBUSF): header with customer, registration, job and cost centre; the leads of the customers.</summary>
    Public Sub CreaDocumentiMagazzino(ByVal database As DatabaseSytaVan)
        CreaTestmag(database)
        Tabella(database, "testmag", "", "tm_conto INT DEFAULT 0", "tm_coddest INT DEFAULT 0", "tm_datregef DATETIME", "tm_numregef INT DEFAULT 0", "tm_commeca INT DEFAULT 0", "tm_codcena INT DEFAULT 0")
        ' Leads are keyed per company and code. Each one points to a customer account and
        ' destination, both 0 by default.
        Tabella(database, "leads", "codditt, le_codlead", "codditt VARCHAR(12) NOT NULL", "le_codlead INT NOT NULL", "le_conto INT DEFAULT 0", "le_coddest INT DEFAULT 0")
    End Sub

    ''' <summary>The e-invoice parameters (FRMQQFEPA): a value per company, year, group and code.</summary>
    Public Sub CreaParametriFE(ByVal database As DatabaseSytaVan)
        ' hh_anno and hh_gruppo are part of the key and default to 0 and '', so a value given
        ' without them is taken as year 0 and an empty group.
        Tabella(database, "HHNTSPJ_FE_Parametri", "codditt, hh_anno, hh_gruppo, hh_codice", "codditt VARCHAR(12) NOT NULL", "hh_anno INT NOT NULL DEFAULT 0",
                "hh_gruppo VARCHAR(50) NOT NULL DEFAULT ''", "hh_codice VARCHAR(50) NOT NULL", "hh_valore VARCHAR(255)", "hh_descrizione VARCHAR(200)")
        database.Esegui("ALTER TABLE HHNTSPJ_FE_Parametri ADD PRIMARY KEY IF NOT EXISTS (codditt, hh_anno, hh_gruppo, hh_codice)")
    End Sub

End Module
