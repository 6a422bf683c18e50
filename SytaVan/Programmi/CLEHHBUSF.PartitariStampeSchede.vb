' Toolbar handlers that tie the document-integration SDK to three kinds of records: ledger
' registrations (partitari and prima nota), order sheets, and customer/supplier accounts. Every
' handler first checks the integration-module flag, and archiving also checks the archiving flag.
' It then usually runs a Test…Possibili guard on the current entity and fills a
' Utility.ClsBusSalvataggio with the record's keys. That object goes to InserimentoDaSdk
' (archive), VisualizzazioneDaSdk (view), or the fixed chain FascicolazioneAutomaticaPossibile →
' EseguiFascicolazioneAutomatica → VisualizzaFascicoloAutomatico (automatic folder). Barcode
' handlers build a caption, pass it through an overridable hook that can rewrite or veto it, ask
' objSdk for the barcode string, and call StampaBarcode. Any step returning False ends the action
' silently, and exceptions go to GestException, so Boolean members then return their default
' False.
Imports System.Data.SqlClient
Imports IntegrazioneSdk

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN


    ''' <summary>
    ''' Opens the SDK viewer on the "PARTITARIO" object for the selected ledger row. The row
    ''' supplies company code, registration date and registration number, and series and number
    ''' filters are the wildcard "*".
    ''' </summary>
    Public Overridable Sub Partitari_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)

        ' Left Nothing here. PrimaNota_CreaArrayValoriChiavi is the only call that receives it
        ' before the viewer, so the viewer sees whatever keys that call leaves in it.
        Dim objInfoBusSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            '***** Controllo se modulo integrazione abilitato
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub


            '***** Integro gli eventi utilizzaddo il reference alla classe che contiene le personalizzazioni

            If Partitari_TestEventiBusinessFilePossibili() = False Then Exit Sub

            '***** Carico la lista dei valori delle chiavi per i log del salvataggio
            If PrimaNota_CreaArrayValoriChiavi(True, NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("pn_datreg")), NTSCStr(drCorrente("pn_numreg")), objInfoBusSalvataggio) = False Then Exit Sub

            '***** Preparo oggetto per Sdk di datafile e definizione della lista dei tipidocumento
            VisualizzazioneDaSdk("PARTITARIO", "", "*", "*", objInfoBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Prints a barcode for a ledger registration. The caption comes from ocldHhBusF using company,
    ''' number and date, with zeros and empty strings in the remaining slots. The barcode itself is
    ''' built from the registration date and number only.
    ''' </summary>
    Public Overridable Sub Partitari_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)

        Dim strInfoBarcode As String = ""
        Dim strError As String = ""
        Dim strBarcodeGenerico As String = ""

        Try

            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            ' When the GARDENIA personalisation is active, this whole flow is replaced by the _GARDENIA
            ' routine. Its base version is empty, so nothing is printed unless a derived class
            ' overrides it.
            If objSdk.IsPersonalizzazioneGardenia Then
                ' This runs before Partitari_TestEventiBusinessFilePossibili, so an override
                ' receives the row without the dataset guard having been applied.
                Partitari_StampaBarcodeDaToolbar_GARDENIA(drCorrente)
                Exit Sub
            End If


            If Partitari_TestEventiBusinessFilePossibili() = False Then Exit Sub

            '***** Estraggo informazioni per riferimento su prima nota
            If ocldHhBusF.PrimaNota_GetInfoPerBarcode(True, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("pn_numreg")), NTSCDate(drCorrente("pn_datreg")), 0, "", 0, "", strInfoBarcode) = False Then Exit Sub


            ' The hook gets the caption ByRef, so an override can append to it or replace it.
            ' Returning False cancels the print before any barcode is built.
            If Partitari_IntegraStringaBarcode(drCorrente, strInfoBarcode) = False Then Exit Sub


            '***** Costruisco stringa per barcode
            If objSdk.CosruisciStringaPerBarcode_PrimaNota(Format(NTSCDate(drCorrente("pn_datreg")), "dd/MM/yyyy"), NTSCInt(drCorrente("pn_numreg")), strBarcodeGenerico, strError) = False Then
                ' On failure the SDK's own error text is the only message shown to the user.
                GestMessaggi("", True, strError)
                Exit Sub
            End If

            '***** Stampo barcode
            StampaBarcode(False, strBarcodeGenerico, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Empty by default. When the GARDENIA personalisation is active, this method stands in for the
    ''' whole standard barcode flow.
    ''' </summary>
    Public Overridable Sub Partitari_StampaBarcodeDaToolbar_GARDENIA(ByVal drCorrente As DataRow)
    End Sub
    ''' <summary>
    ''' Default caption hook: leaves strInfoBarcode unchanged and returns True. Only the Catch path
    ''' yields False, through the Boolean default.
    ''' </summary>
    Public Overridable Function Partitari_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        Try


            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function
    ''' <summary>
    ''' Guard shared by the ledger handlers. It requires Test_BusinessFile to pass, the entity's
    ''' dsSharedPers to exist, and its PRINOT table to hold at least one row. It does not inspect
    ''' the DataRow the caller passes.
    ''' </summary>
    Public Overridable Function Partitari_TestEventiBusinessFilePossibili() As Boolean

        Dim objClass As CLECGPART = Nothing

        Try

            If Test_BusinessFile() = False Then Return False

            ' Implicit conversion of Entity to CLECGPART: if the entity is another class, the cast
            ' throws and the Catch returns False.
            objClass = Me.Entity
            If objClass.dsSharedPers Is Nothing Then
                GestMessaggi("", False, "Datatable dati partitario non valorizzato")
                Return False
            End If

            ' Tables("PRINOT") yields Nothing when the table is absent; the resulting
            ' NullReferenceException also ends in the Catch with False.
            If objClass.dsSharedPers.Tables("PRINOT").Rows.Count = 0 Then
                GestMessaggi("", False, "Occorre selezionare una registrazione")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Default caption hook: returns True without touching strInfoBarcode, so callers proceed with
    ''' their own text.
    ''' </summary>
    Public Overridable Function StampaBrogliaccioOrdini_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        Try

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Archives documents under the "ORDINI" object. The order type (ko_tipork) acts as the
    ''' document type, ko_serie as the series, and the number filter is "*". Both the integration
    ''' and archiving flags must be on; Or evaluates both properties.
    ''' </summary>
    Public Overridable Sub StampaSchedeOrdini_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)

        Dim objInfoBusSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            '***** Controllo se modulo integrazione abilitato e se disponibile archiviazione
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato = False Then Exit Sub

            ' The returned object replaces the local one and is used without a success check.
            ' Unlike the ledger and customer handlers, orders run no Test…Possibili guard.
            objInfoBusSalvataggio = CLEHHCRAR.StampaSchedeOrdini_CreazioneChiaviSalvataggio(CType(oApp.DB, CLA__DBAS).Nome, oApp.Ditta, drCorrente, objInfoBusSalvataggio)


            '***** Preparo oggetto per Sdk di datafile e definizione della lista dei tipidocumento
            InserimentoDaSdk("ORDINI", NTSCStr(drCorrente("ko_tipork")), NTSCStr(drCorrente("ko_serie")), "*", objInfoBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Viewer counterpart of the order archive, built from the same keys and filters but requiring
    ''' only the integration flag.
    ''' </summary>
    Public Overridable Sub StampaSchedeOrdini_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)

        Dim objInfoBusSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            '***** Controllo se modulo integrazione abilitato
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            objInfoBusSalvataggio = CLEHHCRAR.StampaSchedeOrdini_CreazioneChiaviSalvataggio(CType(oApp.DB, CLA__DBAS).Nome, oApp.Ditta, drCorrente, objInfoBusSalvataggio)


            '***** Preparo oggetto per Sdk di datafile e definizione della lista dei tipidocumento
            VisualizzazioneDaSdk("ORDINI", NTSCStr(drCorrente("ko_tipork")), NTSCStr(drCorrente("ko_serie")), "*", objInfoBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Prints an order barcode. The caption is the order type's extended description, number,
    ''' optional series and order date; the barcode encodes type, year, series and number.
    ''' </summary>
    Public Overridable Sub StampaSchedeOrdini_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)

        Dim strInfoBarcode As String = ""
        Dim strError As String = ""
        Dim strBarcodeGenerico As String = ""
        Dim strDescrOrdine As String = ""
        Dim objListaInternaOgg As GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing

        Try

            '***** Se modulo licenze non valido
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            ' Looks up the internal object codes registered for this order type; a False result
            ' ends the print with no message.
            If objSdk.TrovaCodInternaOggetto("ORDINI", NTSCStr(drCorrente("ko_tipork")), objListaInternaOgg) = False Then Exit Sub

            ' With no list or an empty list the description stays "", so the caption then starts
            ' with " num.". Only the first entry is used when several match.
            If Not objListaInternaOgg Is Nothing Then
                If objListaInternaOgg.Count > 0 Then
                    strDescrOrdine = objListaInternaOgg(0).DescrizioneEstesa
                End If
            End If

            '***** Estraggo informazioni per riferimento sull'ordine
            strInfoBarcode = strDescrOrdine & " num. " & NTSCInt(drCorrente("ko_numord")) & IIf(NTSCStr(drCorrente("ko_serie")).Trim = "", "", "/" & NTSCStr(drCorrente("ko_serie")).Trim).ToString & " del " & Format(drCorrente("td_datord"), "dd/MM/yyyy")


            ' For number 15 and series "B" the caption reads "<description> num. 15/B del "
            ' followed by td_datord as dd/MM/yyyy. A blank or all-space series drops the "/B"
            ' part.
            If StampaSchedeOrdini_IntegraStringaBarcode(drCorrente, strInfoBarcode) = False Then Exit Sub


            '***** Costruisco stringa per barcode
            If objSdk.CosruisciStringaPerBarcode_Ordini(NTSCStr(drCorrente("ko_tipork")), NTSCInt(drCorrente("ko_anno")), NTSCStr(drCorrente("ko_serie")), NTSCInt(drCorrente("ko_numord")), strBarcodeGenerico, strError) = False Then
                ' The type, year, series and number given to the barcode builder come from
                ' ko_tipork, ko_anno, ko_serie and ko_numord; the same ko_tipork is passed to
                ' StampaBarcode as the document type.
                GestMessaggi("", True, strError)
                Exit Sub
            End If

            '***** Stampo barcode
            StampaBarcode(False, strBarcodeGenerico, NTSCStr(drCorrente("ko_tipork")), strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Default order caption hook: returns True and keeps the caption built by the caller.
    ''' </summary>
    Public Overridable Function StampaSchedeOrdini_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        Try

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds and shows the automatic folder for an order. The keys for the folder are derived from
    ''' type, year, series and number, and a fresh empty DataTable is passed to the key builder.
    ''' </summary>
    Public Overridable Sub StampaSchedeOrdini_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)

        Dim objInfoBusSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            '***** Se modulo licenze non valido
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            ' Created before the key builder because that call writes into this object's
            ' ListaInfoSalvataggio, which must already exist.
            objInfoBusSalvataggio = New Utility.ClsBusSalvataggio

            '***** Carico la lista dei valori delle chiavi per i log del salvataggio
            If CLEHHCRAR.Ordini_CreazioneChiaviFascicolazione(CType(oApp.DB, CLA__DBAS).Nome, oApp.Ditta, NTSCStr(drCorrente("ko_tipork")), NTSCInt(drCorrente("ko_anno")), NTSCStr(drCorrente("ko_serie")), NTSCInt(drCorrente("ko_numord")), New DataTable, objInfoBusSalvataggio.ListaInfoSalvataggio) = False Then Exit Sub

            If FascicolazioneAutomaticaPossibile(objInfoBusSalvataggio, "ORDINI", NTSCStr(drCorrente("ko_tipork")), NTSCStr(drCorrente("ko_serie")), "*", True) = False Then Exit Sub

            ' Runs only after the possibility check succeeds, and the folder is displayed only if
            ' this execution returns True; the three calls must stay in this order.
            If EseguiFascicolazioneAutomatica("ORDINI", drCorrente("ko_tipork"), drCorrente("ko_serie"), "*", True, False, objInfoBusSalvataggio) = False Then Exit Sub

            VisualizzaFascicoloAutomatico("ORDINI", objInfoBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub


    '----Libreria CLIE Soggetti CLIENTI----
    Public Overridable Sub StampaSchedeClienti_VisualizzaFascicoloAutomaticoDaToolbar(ByVal contoCliForn As Integer)

        ' Folder handler for a customer or supplier account. The account number is looked up in
        ' Anagra for the current company, and its type and company code drive lead search, key
        ' creation and folder type.
        Dim objInfoBusSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim strDitta As String = ""
        Dim strTipoConto As String = ""
        ' Filled by GetListaLeads and then passed to the key builder so linked leads become part
        ' of the saved keys.
        Dim strListaLeadDaStamp As List(Of Integer) = Nothing
        Dim strErrore As String = ""
        Dim dtbPerSalvataggio As New DataTable


        Try

            '***** Se modulo licenze disattivato
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            '***** Controllo la corretta definizione dei dati di riferimento e se puo passare avanti
            If StampaSchedeClienti_TestEventiBusinessFilePossibili() = False Then Exit Sub


            ' Created before the account lookup, so an early exit leaves an unused empty object
            ' behind.
            objInfoBusSalvataggio = New Utility.ClsBusSalvataggio

            Dim objClass As CLEMGSCHC = Me.Entity

            '-------------------------------------------
            If ocldBase.ValCodiceDb(contoCliForn, strDittaCorrente, "Anagra", "N", strErrore, dtbPerSalvataggio) = False Then Exit Sub
            ' Assumes a True result brings back at least one row; an empty table makes Rows(0)
            ' throw, and the exception lands in GestException. The type is upper-cased and
            ' trimmed, so "c " becomes "C".
            strTipoConto = dtbPerSalvataggio.Rows(0)("an_tipo").ToString.ToUpper.Trim

            ' The company code read from the account record, not strDittaCorrente, is what the
            ' lead search and key creation receive.
            strDitta = dtbPerSalvataggio.Rows(0)("codditt").ToString.ToUpper.Trim

            '***** Ricerca del lead ************************************************
            If GetListaLeads(strDitta, contoCliForn, 0, True, False, True, strListaLeadDaStamp) = False Then
                ' This handler and the viewer pass True as the fourth GetListaLeads argument,
                ' while the archive handler passes False.
                Exit Sub
            End If

            '***** Carico la lista dei valori delle chiavi per i log del salvataggio
            If CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(CType(oApp.DB, CLA__DBAS).Nome, strDitta, contoCliForn, strListaLeadDaStamp, objInfoBusSalvataggio.ListaInfoSalvataggio) = False Then Exit Sub

            ' The account type (an_tipo) is the document-type filter, with empty series and
            ' number.
            If FascicolazioneAutomaticaPossibile(objInfoBusSalvataggio, "ANAGRAFE_CLIENTI", strTipoConto, "", "", True) = False Then Exit Sub

            ' Uses the four-argument form of EseguiFascicolazioneAutomatica, unlike the order and
            ' prima nota handlers, which pass series, number and extra flags.
            If EseguiFascicolazioneAutomatica("ANAGRAFE_CLIENTI", strTipoConto, False, objInfoBusSalvataggio) = False Then Exit Sub

            VisualizzaFascicoloAutomatico("ANAGRAFE_CLIENTI", objInfoBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    '----Libreria CLIE Soggetti CLIENTI----
    Public Overridable Sub StampaSchedeClienti_ArchiviazioneDaToolbar(ByVal contoCliForn As Integer)

        ' Archives documents under "ANAGRAFE_CLIENTI" for an account, using an_tipo as document
        ' type and "*" for series and number. It requires both module flags and the KEYMAG guard.
        Dim objInfoBusSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim strDitta As String = ""
        Dim strTipoConto As String = ""
        Dim strListaLeadDaStamp As List(Of Integer) = Nothing
        Dim strErrore As String = ""
        Dim dtbPerSalvataggio As New DataTable

        Try

            '***** Controllo se modulo integrazione abilitato e se disponibile archiviazione
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato = False Then Exit Sub

            '***** Controllo la corretta definizione dei dati di riferimento e se puo passare avanti
            If StampaSchedeClienti_TestEventiBusinessFilePossibili() = False Then Exit Sub

            Dim objClass As CLEMGSCHC = Me.Entity

            '-------------------------------------------
            If ocldBase.ValCodiceDb(contoCliForn, strDittaCorrente, "Anagra", "N", strErrore, dtbPerSalvataggio) = False Then Exit Sub
            strTipoConto = dtbPerSalvataggio.Rows(0)("an_tipo").ToString.ToUpper.Trim

            strDitta = dtbPerSalvataggio.Rows(0)("codditt").ToString.ToUpper.Trim

            '***** Ricerca del lead ************************************************
            If GetListaLeads(strDitta, contoCliForn, 0, False, False, True, strListaLeadDaStamp) = False Then
                Exit Sub
            End If

            ' Created only after the lookup and lead search succeed.
            objInfoBusSalvataggio = New Utility.ClsBusSalvataggio

            '***** Carico la lista dei valori delle chiavi per i log del salvataggio
            If CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(CType(oApp.DB, CLA__DBAS).Nome, strDitta, contoCliForn, strListaLeadDaStamp, objInfoBusSalvataggio.ListaInfoSalvataggio) = False Then Exit Sub

            InserimentoDaSdk("ANAGRAFE_CLIENTI", strTipoConto, "*", "*", objInfoBusSalvataggio)


        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    '----Libreria CLIE Soggetti CLIENTI----
    Public Overridable Sub StampaSchedeClienti_VisualizzazioneDaToolbar(ByVal contoCliForn As Integer)

        ' Viewer for an account's documents. Unlike archiving and barcode printing, it runs no
        ' KEYMAG guard before the lookup.
        Dim objInfoBusSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim strDitta As String = ""
        Dim strTipoConto As String = ""
        Dim strListaLeadDaStamp As List(Of Integer) = Nothing
        Dim strErrore As String = ""
        Dim dtbPerSalvataggio As New DataTable

        Try

            '***** Controllo se modulo integrazione abilitato
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            Dim objClass As CLEMGSCHC = Me.Entity

            '-------------------------------------------
            If ocldBase.ValCodiceDb(contoCliForn, strDittaCorrente, "Anagra", "N", strErrore, dtbPerSalvataggio) = False Then Exit Sub
            strTipoConto = dtbPerSalvataggio.Rows(0)("an_tipo").ToString.ToUpper.Trim

            strDitta = dtbPerSalvataggio.Rows(0)("codditt").ToString.ToUpper.Trim

            '***** Ricerca del lead ************************************************
            If GetListaLeads(strDitta, contoCliForn, 0, True, False, True, strListaLeadDaStamp) = False Then
                Exit Sub
            End If


            objInfoBusSalvataggio = New Utility.ClsBusSalvataggio

            '***** Carico la lista dei valori delle chiavi per i log del salvataggio
            If CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(CType(oApp.DB, CLA__DBAS).Nome, strDitta, contoCliForn, strListaLeadDaStamp, objInfoBusSalvataggio.ListaInfoSalvataggio) = False Then Exit Sub

            VisualizzazioneDaSdk("ANAGRAFE_CLIENTI", strTipoConto, "*", "*", objInfoBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Guard for account handlers: Test_BusinessFile must pass, the entity's dsSelect must exist,
    ''' and its KEYMAG table must hold a row. A missing KEYMAG table or a wrong entity class ends in
    ''' the Catch with False.
    ''' </summary>
    Public Overridable Function StampaSchedeClienti_TestEventiBusinessFilePossibili() As Boolean

        Dim objClass As CLEMGSCHC = Nothing

        Try

            If Test_BusinessFile() = False Then Return False

            objClass = Me.Entity
            If objClass.dsSelect Is Nothing Then
                GestMessaggi("", False, "Datatable dati  non valorizzato")
                Return False
            End If

            If objClass.dsSelect.Tables("KEYMAG").Rows.Count = 0 Then
                GestMessaggi("", False, "Occorre selezionare una conto")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    '----Libreria CLIE Soggetti CLIENTI----
    Public Overridable Sub StampaSchedeClienti_StampaBarcodeDaToolbar(ByVal contoCliForn As Integer)

        ' Prints an account barcode whose caption is a role prefix plus an_descr1 and whose code
        ' is built from the account number alone.
        Dim strInfoBarcode As String = ""
        Dim strError As String = ""
        Dim strBarcodeGenerico As String = ""
        Dim objClass As CLEMGSCHC = Nothing
        Dim strErrore As String = ""
        Dim dtbPerSalvataggio As New DataTable

        Try

            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            '***** Test se sono soddisfatte tutte le condizioni d'uso dell'evento della libreria
            If StampaSchedeClienti_TestEventiBusinessFilePossibili() = False Then Exit Sub

            objClass = Me.Entity

            '-------------------------------------------
            If ocldBase.ValCodiceDb(contoCliForn, strDittaCorrente, "Anagra", "N", strErrore, dtbPerSalvataggio) = False Then Exit Sub
            Dim strTipo As String = dtbPerSalvataggio.Rows(0)("an_tipo").ToString.ToUpper.Trim
            Dim strDitta As String = dtbPerSalvataggio.Rows(0)("codditt").ToString.ToUpper.Trim

            ' an_tipo "C" gives "Cliente: " followed by the first description line; any other
            ' value, such as "F", gives "Fornitore: ".
            strInfoBarcode = IIf(strTipo.ToUpper = "C", "Cliente: ", "Fornitore: ").ToString & NTSCStr(dtbPerSalvataggio.Rows(0)("an_descr1"))

            ' This caption hook receives the entity object rather than a DataRow, unlike the
            ' ledger and order hooks.
            If IntegraStringaBarcode(objClass, strInfoBarcode) = False Then Exit Sub

            If objSdk.CosruisciStringaPerBarcode_CliForn(CLN__STD.NTSCInt(contoCliForn), strBarcodeGenerico, strError) = False Then
                GestMessaggi("", True, strError)
                Exit Sub
            End If

            '***** Stampo barcode
            StampaBarcode(False, strBarcodeGenerico, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds and shows the automatic folder for a prima nota registration. It uses the causale as
    ''' the document type and two key holders, one standard and one for personalised folders.
    ''' </summary>
    Public Overridable Sub VisPrimaNota_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drPrimaNota As DataRow)

        Dim objInfoBusSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim objInfoBusFascPers As Utility.ClsBusSalvataggio = Nothing
        Dim intCausale As Integer = 0

        Dim objClass As CLECGSTPN = Nothing


        Try

            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            '***** Ricerco sulla lista della prima nota la causale valida da passare alla classificazione automatica
            If VisPrimaNota_TestEventiBusinessFilePossibili(drPrimaNota) = False Then Exit Sub

            objClass = Me.Entity

            ' If the row has no pn_causale column, the DataRow indexer throws and the xpn_causale
            ' column is tried instead. If that column is also missing, the outer Catch ends the
            ' action.
            Try
                intCausale = NTSCInt(drPrimaNota("pn_causale"))
            Catch ex As Exception
                intCausale = NTSCInt(drPrimaNota("xpn_causale"))
            End Try

            ' Fills both holders from the entity's current company, registration date and number.
            ' The personalised one goes only to the execution step, while the possibility check
            ' and the display use the standard one.
            If PrimaNota_CreaArrayValoriChiaviFascicolazione(objClass.strDittaCorrente, NTSCDate(drPrimaNota("pn_datreg")), NTSCStr(drPrimaNota("pn_numreg")), objInfoBusSalvataggio, objInfoBusFascPers) = False Then Exit Sub

            If FascicolazioneAutomaticaPossibile(objInfoBusSalvataggio, "PRIMA_NOTA", intCausale, "", "", True) = False Then Exit Sub

            If EseguiFascicolazioneAutomatica("PRIMA_NOTA", intCausale, "", "", True, False, True, objInfoBusSalvataggio, objInfoBusFascPers) = False Then Exit Sub

            VisualizzaFascicoloAutomatico("PRIMA_NOTA", objInfoBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Archives a prima nota registration under "PRIMA_NOTA", with the causale as document type and
    ''' the registration's register series and number as the series and number filters.
    ''' </summary>
    Public Overridable Sub VisPrimaNota_ArchiviazioneDaToolbar(ByVal drPrimaNota As DataRow)

        Dim objInfoBusSalvataggio As Utility.ClsBusSalvataggio = Nothing
        ' Fallbacks of "0" and a single space. PrimaNota_CercaInfoRegistro is expected to
        ' overwrite them, and a False result stops before they are used.
        Dim strNumRegistro As String = "0"
        Dim strSerieRegistro As String = " "
        Dim intCausale As Integer = 0

        Dim objClass As CLECGSTPN = Nothing

        Try

            '***** Se modulo licenze non valido o ConsAbil non valido
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato = False Then Exit Sub

            '***** Ricerco sulla lista della prima nota la causale valida da passare alla classificazione automatica
            If VisPrimaNota_TestEventiBusinessFilePossibili(drPrimaNota) = False Then Exit Sub

            objClass = Me.Entity

            '***** Carico la lista dei valori delle chiavi per i log del salvataggio
            If PrimaNota_CreaArrayValoriChiavi(True, objClass.strDittaCorrente, NTSCDate(drPrimaNota("pn_datreg")), NTSCStr(drPrimaNota("pn_numreg")), objInfoBusSalvataggio) = False Then Exit Sub

            Try
                intCausale = NTSCInt(drPrimaNota("pn_causale"))
            Catch ex As Exception
                intCausale = NTSCInt(drPrimaNota("xpn_causale"))
            End Try

            ' pn_numreg goes through NTSCStr and then NTSCInt, so a numeric string such as "42"
            ' reaches the lookup as the integer 42.
            If PrimaNota_CercaInfoRegistro(objClass.strDittaCorrente, NTSCDate(drPrimaNota("pn_datreg")), NTSCInt(NTSCStr(drPrimaNota("pn_numreg"))), strNumRegistro, strSerieRegistro) = False Then Exit Sub

            '***** Preparo oggetto per Sdk di datafile e definizione della lista dei tipidocumento
            InserimentoDaSdk("PRIMA_NOTA", intCausale, strSerieRegistro, strNumRegistro, objInfoBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

End Class
