' Connects accounting entries (prima nota rows) and deferred-invoice documents to the document SDK
' held in objSdk, with data reads done through ocldHhBusF. Each toolbar or save entry point first
' checks the module flags and Test_BusinessFile. It then builds a ClsBusSalvataggio key set and
' passes it to an SDK operation: insert, view, update, delete or barcode print. Every
' deferred-invoice method reads the entity as CLEVEFDIN and treats row 0 of its dsShared "TESTMAG"
' table as the document head. Boolean methods that hit an exception report it through
' GestException and fall through to the default False.
Imports System.Collections.Generic
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_OPEN
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__ENT.CLN__ENT_EVENT_PARAMETER
Imports Microsoft.VisualBasic

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Opens the SDK viewer for the selected accounting entry, keyed by company, registration date
    ''' and registration number, with the entry's causale as the object subtype.
    ''' </summary>
    Public Overridable Sub VisPrimaNota_VisualizzazioneDaToolbar(ByVal drPrimaNota As DataRow)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim nCausale As Integer = 0
        Dim oCleStpn As CLECGSTPN = Nothing
        Try
            If Not IsModuloIntegrazioneAbilitato Then Return
            If Not VisPrimaNota_TestEventiBusinessFilePossibili(drPrimaNota) Then Return

            oCleStpn = CType(Entity, CLECGSTPN)
            ' The first argument True asks for keys meant for viewing; a False result means the
            ' key set could not be built, so nothing is shown.
            If Not PrimaNota_CreaArrayValoriChiavi(True, oCleStpn.strDittaCorrente, NTSCDate(drPrimaNota!pn_datreg), CInt(NTSCStr(drPrimaNota!pn_numreg)), informazioniSalvataggio) Then Return

            ' Reading a DataRow column that does not exist throws, so when the row has no
            ' pn_causale the code falls back to xpn_causale; if that is missing too, the outer
            ' handler reports it.
            Try
                nCausale = NTSCInt(drPrimaNota!pn_causale)
            Catch exCausale As Exception
                nCausale = NTSCInt(drPrimaNota!xpn_causale)
            End Try

            VisualizzazioneDaSdk("PRIMA_NOTA", NTSCStr(nCausale), "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a barcode label for the selected accounting entry: description text from the data
    ''' layer, an optional override hook, then the SDK-encoded barcode string.
    ''' </summary>
    Public Overridable Sub VisPrimaNota_StampaBarcodeDaToolbar(ByVal drPrimaNota As DataRow)
        Dim strBarcode As String = ""
        Dim strInfoBarcode As String = ""
        Dim strErrore As String = ""
        Dim oCleStpn As CLECGSTPN = Nothing
        Try
            If Not IsModuloIntegrazioneAbilitato Then Return

            ' The GARDENIA customization takes over barcode printing completely, before the selection
            ' check. The base override does nothing.
            If objSdk.IsPersonalizzazioneGardenia() Then
                VisPrimaNota_StampaBarcodeDaToolbar_GARDENIA(drPrimaNota)
                Return
            End If

            If Not VisPrimaNota_TestEventiBusinessFilePossibili(drPrimaNota) Then Return

            oCleStpn = CType(Entity, CLECGSTPN)
            ' Only the company, registration number and date identify the entry; the zero and
            ' empty arguments leave the document fields unset, and the method fills strInfoBarcode
            ' with the label text.
            If Not ocldHhBusF.PrimaNota_GetInfoPerBarcode(True, oCleStpn.strDittaCorrente, NTSCInt(drPrimaNota!pn_numreg), NTSCDate(drPrimaNota!pn_datreg), 0, "", 0, "", strInfoBarcode) Then Return

            ' Hook point that can change the label text or cancel printing by returning False.
            If Not VisPrimaNota_IntegraStringaBarcode(drPrimaNota, strInfoBarcode) Then Return

            ' The registration date is formatted as dd/MM/yyyy and converted back, so the time of
            ' day is dropped; on failure the SDK message in strErrore is shown as an error.
            If Not objSdk.CosruisciStringaPerBarcode_PrimaNota(CDate(Format(NTSCDate(drPrimaNota!pn_datreg), "dd/MM/yyyy")), NTSCInt(drPrimaNota!pn_numreg), strBarcode, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return
            End If

            ' An empty document type is passed because an accounting entry has no tm_tipork.
            StampaBarcode(False, strBarcode, "", strInfoBarcode)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Override hook for the GARDENIA customization. Empty by default.
    ''' </summary>
    Public Overridable Sub VisPrimaNota_StampaBarcodeDaToolbar_GARDENIA(ByVal drPrimaNota As DataRow)
    End Sub

    ''' <summary>
    ''' Default extension hook that leaves strInfoBarcode unchanged and allows printing; an override
    ''' can edit the text through the ByRef argument or return False to stop. An exception inside it
    ''' returns False.
    ''' </summary>
    Public Overridable Function VisPrimaNota_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean
        Try
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Common precondition for the accounting-entry actions: the SDK must be usable and a row must
    ''' be selected. With no row the user gets a warning rather than an error, and the caller stops.
    ''' </summary>
    Public Overridable Function VisPrimaNota_TestEventiBusinessFilePossibili(ByVal drPrimaNota As DataRow) As Boolean
        Try
            If Not Test_BusinessFile() Then Return False

            If drPrimaNota Is Nothing Then
                GestMessaggi("", False, "Occorre selezionare una registrazione")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Starts manual archiving of files against the saved deferred invoice. It does nothing when
    ''' the shared dataset is missing or empty, when either module flag is off, or when the document
    ''' is still new.
    ''' </summary>
    Public Overridable Sub FattDiffInterattiva_ArchiviazioneDaToolbar()
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim oCleFdin As CLEVEFDIN = Nothing
        Try
            oCleFdin = CType(Entity, CLEVEFDIN)
            If oCleFdin.dsShared Is Nothing OrElse oCleFdin.dsShared.Tables.Count = 0 OrElse oCleFdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then Return

            ' Or is not short-circuiting, so both flags are read; the method returns if either one
            ' is off.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Return
            If Not FattDiffInterattiva_TestEventiBusinessFilePossibili(False) Then Return

            ' False requests storage keys rather than viewing keys, so the visibility options are
            ' not read.
            If Not FattDiffInterattiva_CreaArrayValoriChiavi(False, oCleFdin.dsShared.Tables("TESTMAG"), oCleFdin.dsShared.Tables("ELENCODDT"), informazioniSalvataggio) Then Return

            ' The document type and series from the head row select the SDK object subtype under
            ' "DOC_MAG".
            InserimentoDaSdk("DOC_MAG", NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_tipork), NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_serie), "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the SDK viewer for the current deferred invoice. It uses the same guards as archiving,
    ''' except that only the integration flag is needed.
    ''' </summary>
    Public Overridable Sub FattDiffInterattiva_VisualizzazioneDaToolbar()
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim oCleFdin As CLEVEFDIN = Nothing
        Try
            oCleFdin = CType(Entity, CLEVEFDIN)
            If oCleFdin.dsShared Is Nothing OrElse oCleFdin.dsShared.Tables.Count = 0 OrElse oCleFdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then Return

            If Not IsModuloIntegrazioneAbilitato Then Return
            If Not FattDiffInterattiva_TestEventiBusinessFilePossibili(False) Then Return

            ' True makes key building read the extra-element visibility options, so the viewer can
            ' also list related articles, jobs, cost centres, leads or the accounting entry.
            If Not FattDiffInterattiva_CreaArrayValoriChiavi(True, oCleFdin.dsShared.Tables("TESTMAG"), oCleFdin.dsShared.Tables("ELENCODDT"), informazioniSalvataggio) Then Return

            VisualizzazioneDaSdk("DOC_MAG", NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_tipork), NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_serie), "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the barcode for the current deferred invoice: a readable label built from the head
    ''' row, optionally changed by IntegraStringaBarcode, plus the SDK-encoded barcode.
    ''' </summary>
    Public Overridable Sub FattDiffInterattiva_StampaBarcodeDaToolbar()
        Dim strBarcode As String = ""
        Dim oCleFdin As CLEVEFDIN = Nothing
        Dim strInfoBarcode As String = ""
        Dim strDescrTipoDoc As String = ""
        Dim colCodificaOggetti As GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim strErrore As String = ""
        Try
            oCleFdin = CType(Entity, CLEVEFDIN)
            If oCleFdin.dsShared Is Nothing OrElse oCleFdin.dsShared.Tables.Count = 0 OrElse oCleFdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then Return

            If Not IsModuloIntegrazioneAbilitato Then Return
            If Not FattDiffInterattiva_TestEventiBusinessFilePossibili(False) Then Return

            ' Looks up the SDK's internal codes for this document type; a False result aborts. An
            ' empty collection leaves the description blank, and the label still prints.
            If Not objSdk.TrovaCodInternaOggetto("DOC_MAG", NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_tipork), colCodificaOggetti) Then Return

            If colCodificaOggetti IsNot Nothing AndAlso colCodificaOggetti.Count > 0 Then
                strDescrTipoDoc = colCodificaOggetti(0).DescrizioneEstesa
            End If

            ' Example: description "Fattura", number 15 and series "A" give "Fattura num. 15/A del
            ' " followed by the date as dd/MM/yyyy. A blank or all-space series drops the "/A"
            ' part.
            strInfoBarcode = strDescrTipoDoc & " num. " & NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_numdoc) & _
                             IIf(NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_serie).Trim = "", "", "/" & NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_serie).Trim) & _
                             " del " & Format(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_datdoc, "dd/MM/yyyy")

            If Not IntegraStringaBarcode(oCleFdin, strInfoBarcode) Then Return

            ' The SDK encodes type, year, series and number into strBarcode; on failure its
            ' message is shown and nothing is printed.
            If Not objSdk.CosruisciStringaPerBarcode_DocMag(NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_tipork), NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_anno), NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_serie), NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_numdoc), strBarcode, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return
            End If

            StampaBarcode(False, strBarcode, NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_tipork), strInfoBarcode)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called when the deferred invoice is deleted. For type "K" or "(" documents that carry a
    ''' passive e-invoice name, it first calls the e-invoice link routine, then removes the
    ''' document's data from the SDK.
    ''' </summary>
    Public Overridable Sub FattDiffInterattiva_Cancellazione(ByVal nomeFattElettrPass As String, ByVal idSdiFattElettrPass As String)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim oCleFdin As CLEVEFDIN = Nothing
        Try
            oCleFdin = CType(Entity, CLEVEFDIN)
            If oCleFdin.dsShared Is Nothing OrElse oCleFdin.dsShared.Tables.Count = 0 OrElse oCleFdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then Return

            Dim strTipork As String = NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_tipork)
            If (strTipork = "K" Or strTipork = "(") AndAlso Not String.IsNullOrEmpty(nomeFattElettrPass) Then
                ' Called with the flag set to False and blank document keys, whereas the save path
                ' passes True and the real keys; a False result stops before the SDK deletion.
                If Not ocldHhBusF.DocMag_LegameConFatturaElettrPassiva(False, "", 0, "", 0, nomeFattElettrPass, idSdiFattElettrPass, "") Then Return
            End If

            ' This check comes after the e-invoice step, so that step runs even when the modules
            ' are off. It uses the non-interactive archiving flag, as saving does.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return

            If Not FattDiffInterattiva_CreaArrayValoriChiavi(False, oCleFdin.dsShared.Tables("TESTMAG"), oCleFdin.dsShared.Tables("ELENCODDT"), informazioniSalvataggio) Then Return

            CancellaDati("DOC_MAG", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the deferred invoice is saved. In order, it updates existing SDK data, runs
    ''' automatic archiving, links a passive e-invoice to the document and its accounting entry,
    ''' runs automatic filing, processes generic barcodes, and can offer manual archiving for a new
    ''' document. It returns True only if it reaches the end.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_Salvataggio(ByVal bArchiviazioneMassiva As Boolean, ByVal strBarcodeGenerico As String, ByVal bBarcordeMantieniFile As Boolean, ByVal nomeFattElettrPass As String, ByVal idSdiFattElettrPass As String, ByRef strErrore As String) As Boolean
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim oCleFdin As CLEVEFDIN = Nothing
        Try
            oCleFdin = CType(Entity, CLEVEFDIN)
            If oCleFdin.dsShared Is Nothing OrElse oCleFdin.dsShared.Tables.Count = 0 OrElse oCleFdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then Return False

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                strErrore = "Modulo integrazone con Business non attivo"
                Return False
            End If

            ' Disables the SDK's fascicle-document checks for the rest of the save; the Finally
            ' block turns them back on for every exit path, including early returns and
            ' exceptions.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            If Not FattDiffInterattiva_CreaArrayValoriChiavi(False, oCleFdin.dsShared.Tables("TESTMAG"), oCleFdin.dsShared.Tables("ELENCODDT"), informazioniSalvataggio) Then Return False

            Dim strTipork As String = NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_tipork)
            Dim nAnno As Short = CShort(NTSCInt(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_anno))
            Dim strSerie As String = NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_serie)
            ' tm_numdoc goes through string and CInt, so a non-numeric value throws and is
            ' reported, and the method returns False.
            Dim nNumdoc As Integer = CInt(NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_numdoc))

            ' A new document gets no update call; only documents that already existed have their
            ' SDK keys refreshed.
            If Not oCleFdin.bNew Then
                AggiornaDati("DOC_MAG", informazioniSalvataggio)
            End If

            ' An automatic-archiving failure aborts only in mass mode. Interactively the save
            ' continues, and strErrore may keep that message even when the method later returns
            ' True.
            If Not FattDiffInterattiva_ArchiviazioneAutomatica(informazioniSalvataggio, bArchiviazioneMassiva, strErrore) Then
                If bArchiviazioneMassiva Then Return False
            End If

            ' The e-invoice link applies only to types "K" and "(" and only when a passive
            ' e-invoice name is supplied; a failure returns False with strErrore set by the data
            ' layer.
            If (strTipork = "K" Or strTipork = "(") AndAlso Not String.IsNullOrEmpty(nomeFattElettrPass) Then
                If Not ocldHhBusF.DocMag_LegameConFatturaElettrPassiva(True, strTipork, nAnno, strSerie, nNumdoc, nomeFattElettrPass, idSdiFattElettrPass, strErrore) Then Return False

                Dim dtTesta As DataTable = Nothing
                Dim strDitta As String = ""
                Dim dtDatregef As Date = #1/1/1900#
                Dim nNumregef As Integer = 0
                Dim strErrPrimaNota As String = ""

                strDitta = NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!codditt)
                ' Re-reads the stored head to find the accounting entry produced from this
                ' document.
                dtTesta = ocldHhBusF.DocMag_GetTesta(strDitta, strTipork, nAnno, strSerie, nNumdoc)
                If dtTesta IsNot Nothing AndAlso dtTesta.Rows.Count > 0 Then
                    dtDatregef = NTSCDate(dtTesta.Rows(0)!tm_datregef)
                    nNumregef = NTSCInt(dtTesta.Rows(0)!tm_numregef)
                    ' The accounting entry is linked only when the head has a registration number
                    ' above zero and a registration date later than the 1/1/1900 baseline.
                    If nNumregef > 0 And dtDatregef > NTSCDate("#1/1/1900#") Then
                        Dim dtPrimaNota As DataTable = Nothing
                        dtPrimaNota = ocldHhBusF.PrimaNota_InfoPrimaNota(strDitta, dtDatregef, nNumregef)
                        ' A missing accounting-entry row is skipped silently; only a failed link
                        ' on an existing entry aborts, and its message replaces strErrore.
                        If dtPrimaNota IsNot Nothing AndAlso dtPrimaNota.Rows.Count > 0 AndAlso Not ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(True, NTSCStr(oCleFdin.strDittaCorrente), dtDatregef, nNumregef, nomeFattElettrPass, idSdiFattElettrPass, strErrPrimaNota) Then
                            strErrore = strErrPrimaNota
                            Return False
                        End If
                    End If
                End If
            End If

            ' Automatic filing runs on every path that reaches this point, and its result does not
            ' affect the return value.
            FattDiffInterattiva_FascicolazioneAutomatica(strTipork, strSerie, False, informazioniFascicolazione, False)

            ' A Nothing barcode string throws on Trim; the handler reports it and the method
            ' returns False.
            If strBarcodeGenerico.Trim <> "" Then
                ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico, "DOC_MAG", strTipork, strSerie, "*", informazioniSalvataggio)
            End If

            If oCleFdin.bNew AndAlso VisualizzaMsgArchManualeDopoNuovo("BSVEFDIN", strTipork) Then
                Dim oEventArgs As New NTSEventArgs("MSG_YESNO", "Si desidera archiviare files da associare al documento appena creato?")
                ' The insert runs only when the user answers YES, because AndAlso short-circuits.
                ' A NO answer, or a successful insert, continues to return True.
                If GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" AndAlso Not InserimentoDaSdk("DOC_MAG", strTipork, strSerie, "*", informazioniSalvataggio) Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            If objSdk IsNot Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shared guard for the deferred-invoice actions: the SDK must be usable and, unless
    ''' bPermettiAncheInNuovoDoc is True, the document must already be saved. Every call in this
    ''' class passes False.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_TestEventiBusinessFilePossibili(ByVal bPermettiAncheInNuovoDoc As Boolean) As Boolean
        Dim oCleFdin As CLEVEFDIN = Nothing
        Try
            If Not Test_BusinessFile() Then Return False

            oCleFdin = CType(Entity, CLEVEFDIN)
            If Not bPermettiAncheInNuovoDoc AndAlso oCleFdin.bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il documento corrente")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Creates a fresh ClsBusSalvataggio and fills its ListaInfoSalvataggio through
    ''' CLEHHCRAR.FattDiff_CreazioneChiaviSalvataggio. It uses head fields, data derived from the
    ''' DDT list and the stored registration reference. The caller must pass a head table with at
    ''' least one row; otherwise Rows(0) throws and the result is False.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, ByVal dtTestaOrig As DataTable, ByVal dtElencoDdtOrig As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim dtArticoli As DataTable = Nothing
        Dim dtCommesse As DataTable = Nothing
        Dim dtCentri As DataTable = Nothing
        Dim bVisArticoli As Boolean = False
        Dim bVisCommesse As Boolean = False
        Dim bVisCentri As Boolean = False
        Dim bVisPrimaNota As Boolean = False
        Dim dtDatregef As Date = #1/1/1900#
        Dim nNumregef As Integer = 0
        Dim strTipork As String = ""
        Dim nAnno As Integer = 0
        Dim strSerie As String = ""
        Dim nNumdoc As Integer = 0
        Dim strDitta As String = ""
        Dim dtTesta As DataTable = Nothing
        Dim nConto As Integer = 0
        Dim nCoddest As Integer = 0
        Dim bVisLeads As Boolean = False
        Dim bVisLeadsCliente As Boolean = False
        Dim bVisLeadsDestinazione As Boolean = False
        Dim listaLeads As List(Of Integer) = Nothing
        Try
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Utility.ClsBusSalvataggio()

            ' Articles, jobs and cost centres come from the included DDT list rather than from the
            ' invoice head.
            dtArticoli = ocldHhBusF.FattDiff_GetArticoli(dtElencoDdtOrig)
            dtCommesse = ocldHhBusF.FattDiff_GetCommesse(dtElencoDdtOrig)
            dtCentri = ocldHhBusF.FattDiff_GetCentri(dtElencoDdtOrig)

            strDitta = NTSCStr(dtTestaOrig.Rows(0)!codditt)
            strTipork = NTSCStr(dtTestaOrig.Rows(0)!tm_tipork)
            nAnno = NTSCInt(dtTestaOrig.Rows(0)!tm_anno)
            strSerie = NTSCStr(dtTestaOrig.Rows(0)!tm_serie)
            nNumdoc = NTSCInt(dtTestaOrig.Rows(0)!tm_numdoc)
            nConto = NTSCInt(dtTestaOrig.Rows(0)!tm_conto)
            nCoddest = NTSCInt(dtTestaOrig.Rows(0)!tm_coddest)

            ' Visibility flags are read only for viewing; for storage they all stay False, so
            ' bVisLeads stays False as well.
            If bPerVisualizzazione Then
                If Not VisualizzazioneForzataDocAltriElementi("BSVEFDIN", bVisArticoli, bVisCommesse, bVisCentri, bVisLeadsCliente, bVisLeadsDestinazione, bVisPrimaNota) Then Return False
                ' Leads are shown if either the customer or the destination option is set.
                bVisLeads = bVisLeadsCliente Or bVisLeadsDestinazione
            End If

            ' Collects the lead ids for the customer account and destination; the visibility flags
            ' decide which of them are included when viewing.
            If Not GetListaLeads(strDitta, nConto, nCoddest, bPerVisualizzazione, bVisLeadsCliente, bVisLeadsDestinazione, listaLeads) Then Return False

            ' The registration date and number come from the stored head, not the in-memory table.
            ' If no row is found they stay at 1/1/1900 and 0.
            dtTesta = ocldHhBusF.DocMag_GetTesta(strDitta, strTipork, nAnno, strSerie, nNumdoc)
            If dtTesta IsNot Nothing AndAlso dtTesta.Rows.Count > 0 Then
                dtDatregef = NTSCDate(dtTesta.Rows(0)!tm_datregef)
                nNumregef = NTSCInt(dtTesta.Rows(0)!tm_numregef)
            End If

            If Not CLEHHCRAR.FattDiff_CreazioneChiaviSalvataggio(oApp.Db.Nome, strDitta, strTipork, nAnno, strSerie, nNumdoc, nConto, listaLeads, dtArticoli, dtCommesse, dtCentri, nNumregef, dtDatregef, bVisArticoli, bVisCommesse, bVisCentri, bVisPrimaNota, bVisLeads, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks that automatic archiving is configured for this document type and series, generates
    ''' the PDF files, and passes them to the SDK with the prepared keys and the archiving mode. It
    ''' reads TESTMAG row 0 without checking it, so callers must check first.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_ArchiviazioneAutomatica(ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String) As Boolean
        Dim nTipoArchiviazione As Integer = 0
        Dim arFiles() As String = Nothing
        Dim oCleFdin As CLEVEFDIN = Nothing
        Try
            If Not Test_BusinessFile() Then Return False

            oCleFdin = CType(Entity, CLEVEFDIN)

            ' nTipoArchiviazione comes back from this check and is passed unchanged to
            ' EseguiArchiviazioneAutomatica.
            If Not ArchiviazioneAutomaticaPossibile("DOC_MAG", NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_tipork), NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_serie), "*", nTipoArchiviazione, bArchiviazioneMassiva) Then
                strErrore = "Archiviazione automatica non impostata per il tipo documento in esame"
                Return False
            End If

            ' arFiles is filled here; a PDF failure returns False without setting strErrore.
            If Not FattDiffInterattiva_GeneraPDF(arFiles) Then Return False

            If Not EseguiArchiviazioneAutomatica("DOC_MAG", NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_tipork), NTSCStr(oCleFdin.dsShared.Tables("TESTMAG").Rows(0)!tm_serie), "*", informazioniSalvataggio, nTipoArchiviazione, arFiles, bArchiviazioneMassiva, strErrore) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
End Class
