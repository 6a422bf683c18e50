' Implements a console form that lists the documents in table TESTA of dsCofe, filtered through
' oCleCofe, and lets the user check, import, delete, select and edit them in grid grCofa. On load
' it prepares the business file, checks the component version and resets the filters. When it is
' opened with call parameters carrying documents, it runs a simplified invoicing flow instead: it
' loads the console, deletes the documents that can be deleted, imports through FRMIMPORT and
' loads the console again. The flag oCleCofe.bFatturazioneSemplificata, the list l_idDatiGenerali
' and strGrvCofaBackColorType are state shared between these steps. Edited grid rows are saved
' through oCleCofe.SalvaRiga before the grid accepts them, and closing is blocked whenever
' ValidazioniPreAzioni fails.
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STD

Partial Public Class FRMQQCOFE
    Inherits FRM__CHIL

    ''' <summary>
    ''' The "hhntsp_apri_file_sbc" event shows the file named in e.Message, and every other event
    ''' type goes on to the base handler; exceptions are reported through GestErr rather than raised
    ''' to the caller.
    ''' </summary>
    Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' The order of steps matters: if either the business file setup or the component check fails,
    ''' the form closes before any control is initialised, so the later steps never run on a
    ''' half-prepared form.
    ''' </summary>
    Overridable Sub FRMQQCOFE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            If Not oCleCofe.Init_BusinessFile() Then
                Me.Close()
                Exit Sub
            End If

            If Not VerificaComponentiBf() Then
                Me.Close()
                Exit Sub
            End If

            InitControls()

            NTSCorreggiTabIndex(Me)

            GctlSetRoules()

            ' The filters are reset after the controls are initialised; SetStato then sets toolbar
            ' and column visibility while dsCofe is still unloaded.
            PulisciFiltri()

            SetStato()

            ' The returned value is not used; the call only toggles lblTabellaBolli.
            CheckTabellaBolli()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' bContinue starts False and ends False only when VerificaVersioneDll succeeds and reports an
    ''' updated DLL: (True, no update) gives True, (True, update) gives False, and a failed check
    ''' (False) gives True, so the load continues.
    ''' </summary>
    Overridable Function VerificaComponentiBf() As Boolean
        Dim bContinue As Boolean

        Dim idTipoTabella As Integer = 0
        Dim idVersione As Integer = 0
        Dim strAssemblyName As String = GetType(FRMQQCOFE).Assembly.GetName.Name
        Dim strAssemblyVersion As String = GetType(FRMQQCOFE).Assembly.GetName.Version.ToString
        Dim strAssemblyName_FromBf As String = ""
        ' The database update runs before the version check with both ids at zero, and its result
        ' is not inspected.
        oCleCofe.AggiornaDatabaseBusiness(idTipoTabella, idVersione)

        Dim bEsisteDllAggiornata As Boolean

        If oCleCofe.VerificaVersioneDll(strAssemblyName, strAssemblyVersion, strAssemblyName_FromBf, bEsisteDllAggiornata) Then
            If Not bEsisteDllAggiornata Then
                bContinue = True
            End If
        Else
            bContinue = True
        End If

        Return bContinue

    End Function

    ''' <summary>
    ''' The label is hidden first, so it is shown only when the check succeeds and reports the table
    ''' as missing; a failed check leaves it hidden.
    ''' </summary>
    Overridable Function CheckTabellaBolli() As Boolean
        Try
            Dim bEsisteTabella As Boolean = True

            lblTabellaBolli.Visible = False

            If oCleCofe.CheckTabellaBolli(bEsisteTabella) Then
                If Not bEsisteTabella Then
                    ' in questo caso segnalo manca nella BF la tabella bolli
                    lblTabellaBolli.Visible = True
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Without call parameters, or without ctlPar1, nothing happens here. With ctlPar1, that value
    ''' becomes docContabDaProceduraAut and starts the simplified flow, ctlPar2 optionally sets the
    ''' year filter first, and bPar1 asks for the form to close once the flow ends.
    ''' </summary>
    Overridable Sub FRMQQCOFE_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
        Try
            Me.Cursor = Cursors.WaitCursor

            If Not oCallParams Is Nothing Then
                If Not oCallParams.ctlPar1 Is Nothing Then
                    oCleCofe.docContabDaProceduraAut = oCallParams.ctlPar1

                    If Not oCallParams.ctlPar2 Is Nothing Then
                        edAnno.Text = NTSCStr(oCallParams.ctlPar2)
                    End If

                    GestioneFatturazioneSemplificata()

                    If oCallParams.bPar1 Then
                        Me.Close()
                    End If

                End If

            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The close is cancelled when ValidazioniPreAzioni returns False or throws, and this also
    ''' covers the Me.Close calls issued from Load and ActivatedFirst.
    ''' </summary>
    Overridable Sub FRMQQCOFE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If Not ValidazioniPreAzioni() Then
                e.Cancel = True
                Exit Sub
            End If

        Catch ex As Exception
            e.Cancel = True
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Setting bFatturazioneSemplificata changes how ApriConsole filters and selects rows and which
    ''' controls SetStato hides. Each step that returns False stops the sequence. When no documents
    ''' were passed it returns True without doing anything, and an exception gives the default
    ''' False.
    ''' </summary>
    Overridable Function GestioneFatturazioneSemplificata() As Boolean

        Dim frmImport As FRMIMPORT = Nothing

        Dim oParamForm As New CLE__CLDP ' parame passato alla form di importazione

        Try

            If Not oCleCofe.docContabDaProceduraAut Is Nothing AndAlso oCleCofe.docContabDaProceduraAut.Count > 0 Then

                oCleCofe.bFatturazioneSemplificata = True

                ' The first load fills dsCofe with the rows matched by the extra
                ' simplified-invoicing filter and selects them all, so the deletion step below
                ' works on exactly those rows.
                If Not ApriConsole() Then Return False

                ' gestione cancellazione fatture già eliminata
                If Not CancellazioneDaFatturazioneSemplificata() Then Return False

                ' faccio invoke di import
                frmImport = NTSNewFormModal("FRMIMPORT")
                frmImport.InitEntity(oCleCofe)
                frmImport.Init(oMenu, oParamForm, DittaCorrente)
                ' The import form is never shown: ImportDaFatturazioneSemplificata does the work
                ' directly, and the form is disposed in Finally.
                frmImport.ImportDaFatturazioneSemplificata()

                ' gestione aggiornamento documento appena importato (dal cofe nella console)
                If Not ApriConsole() Then Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            DisposeFormSecondaria(frmImport)
        End Try
    End Function

    ''' <summary>
    ''' The same filter expression splits TESTA into two complementary sets: rows that match it are
    ''' reported as not deletable, and rows that match NOT (...) are passed to
    ''' CancellazioneDocumentiFattSemplificata. A missing or empty table counts as success.
    ''' </summary>
    Overridable Function CancellazioneDaFatturazioneSemplificata() As Boolean
        Dim strSQLWhere As String = ""

        Dim MyRows As DataRow() = Nothing

        Dim strDocumenti As String = ""
        Dim strErr As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            ' The result of the validation is ignored here, unlike in FormClosing.
            ValidazioniPreAzioni()

            If dsCofe Is Nothing OrElse dsCofe.Tables(TESTA) Is Nothing OrElse dsCofe.Tables(TESTA).Rows.Count = 0 Then Return True

            ' si possono cancellare solo i documenti che non sono in stato IMP, ARC o FIR
            ' oppure che sono in stato definitivo (archiviato o firmato) su docease
            strSQLWhere = "(xx_stato <> " & CStrSQL("IMP") & " AND xx_stato <> " & CStrSQL("ARC") & " AND xx_stato <> " & CStrSQL("FIR") & ") " &
                          " OR (xx_stato_doceasy <> '' "
            ' StatiDocEasyCancellabili goes into the IN list as it is, so it must already be a
            ' valid comma-separated list for DataTable.Select. A row in state IMP, ARC or FIR with
            ' an empty DocEasy state matches neither clause and is deleted; a row in any other
            ' state is reported.
            If oCleCofe.StatiDocEasyCancellabili.Trim <> "" Then
                strSQLWhere &= " AND xx_stato_doceasy NOT IN (" & oCleCofe.StatiDocEasyCancellabili.Trim & ")"
            End If
            strSQLWhere &= ")"

            ' recupero i documenti non validi per la cancellazione
            MyRows = dsCofe.Tables(TESTA).Select(strSQLWhere)

            ' Each reported row adds a line with type, number, series and year, then a DocEasy
            ' message if its DocEasy state is not blank, or else the state message.
            For Each r In MyRows
                strErr &= vbNewLine & NTSCStr(r("xx_tipork")) & " numero:  " & NTSCInt(r("hh_numdoc")) & " - serie: '" & NTSCStr(r("hh_serie")) & "' - anno: " & NTSCInt(r("hh_anno"))

                If NTSCStr(r("xx_stato_doceasy")).Trim <> "" Then
                    strErr &= vbNewLine & "È archiviato in DocEasy, è necessario rimuoverlo da DocEasy, rileggere lo stato e quindi cancellare e ri-generare la fattura"
                Else
                    strErr &= vbNewLine & "È in uno stato per il quale non è possibile eseguire la cancellazione, provare a ri-elaborare la fattura"
                End If

                strErr &= vbNewLine & vbNewLine
            Next

            ' recupero i documenti da cancellare
            MyRows = dsCofe.Tables(TESTA).Select("NOT (" & strSQLWhere & ")")

            ' cancello i documenti previsti
            If Not oCleCofe.CancellazioneDocumentiFattSemplificata(MyRows, strDocumenti) Then Return False

            ' Failures returned in strDocumenti are appended under their own heading. The whole
            ' text is only written to the log through ScriviLog, and the method still returns
            ' True, so the import goes ahead.
            If strDocumenti.Trim <> "" Then
                strErr &= vbNewLine & vbNewLine & "ERRORI CANCELLAZIONE ALTRE FATTURE:" & vbNewLine & strDocumenti
            End If

            ' scrivo eventuali errori di cancellazione documenti
            If strErr.Trim <> "" Then oCleCofe.ScriviLog("BNQQCOFE_CancFattSempl", "FATTURAZIONE SEMPLIFICATA - CANCELLAZIONE", strErr)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The list of checked documents is cleared and the colour type goes back to "OK", the reverse
    ''' of what CheckDocumenti does in "INV" mode; the result of ApriConsole is ignored.
    ''' </summary>
    Overridable Sub cmdRicerca_Click(sender As Object, e As EventArgs) Handles cmdRicerca.Click
        oCleCofe.l_idDatiGenerali = New List(Of Integer)            ' riazzero la liste dei documenti che erano sottoposti al controllo se è stato anulato il ckek
        strGrvCofaBackColorType = "OK"
        ApriConsole()
    End Sub

    ''' <summary>
    ''' The filter fields are converted with NTSCInt and NTSCDate and passed together with the combo
    ''' values to oCleCofe.ApriConsole, which fills dsCofe. strSQL stays empty unless simplified
    ''' mode adds its extra condition. It returns False on a validation or load failure, and an
    ''' exception gives the default False.
    ''' </summary>
    Overridable Function ApriConsole() As Boolean
        Dim strSQL As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            If Not ValidazioniPreAzioniFiltra() Then Return False

            If oCleCofe.bFatturazioneSemplificata Then
                If Not oCleCofe.FiltriAggiuntiviRicercaFatturazioneSemplificata(False, strSQL) Then Return False
            End If

            If Not oCleCofe.ApriConsole(NTSCInt(edAnno.Text), cmbTipoDoc.SelectedValue, edDaSerie.Text, edASerie.Text, NTSCInt(edDaNumero.Text), NTSCInt(edANumero.Text), NTSCInt(edDaConto.Text), NTSCInt(edAConto.Text), NTSCDate(edDaData.Text), NTSCDate(edAData.Text), cmbStato.SelectedValue, cmbStatoInvioDocEasy.SelectedValue, cmbStatoInvioPEC.SelectedValue, strSQL, cbTipoCliente.SelectedValue, dsCofe) Then Return False

            CaricaGriglia()

            ' gestione della fatturazione semplificata
            If oCleCofe.bFatturazioneSemplificata Then
                ' In simplified mode every loaded row is marked as selected right after binding.
                SelezionaRighe(True)
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The binding is cleared before the table is rebound. AcceptChanges marks every loaded row
    ''' Unchanged, so later row states reflect only user edits.
    ''' </summary>
    Overridable Sub CaricaGriglia()
        Try
            dcCofe.DataSource = Nothing

            dsCofe.Tables(TESTA).AcceptChanges()

            dcCofe.DataSource = dsCofe.Tables(TESTA)
            grCofa.DataSource = dcCofe

            '-- Se ci sono documenti, muovo il cursore sul primo.
            If dsCofe.Tables(TESTA).Rows.Count > 0 Then
                grvCofa.NTSMoveFirstRowColunn()
                grCofa.Focus()
            End If
            ' The counter and the toolbar and row states are refreshed only after the new table is
            ' bound.
            SetNumRigheTrovate()
            SetStato()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' For example, 12 rows in TESTA give "Documenti trovati: 12"; if the table is absent the label
    ''' is cleared.
    ''' </summary>
    Overridable Sub SetNumRigheTrovate()
        Try
            If dsCofe.Tables.Contains(TESTA) Then
                lblStatoAzione.Text = String.Format("Documenti trovati: {0}", dsCofe.Tables(TESTA).Rows.Count)
            Else
                lblStatoAzione.Text = ""
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Plain "CHK" mode: the proceed flag returned is not used.
    ''' </summary>
    Private Sub cmdCheck_Click(sender As Object, e As EventArgs) Handles cmdCheck.Click
        Try

            Dim bProseguiDopoCheck As Boolean = False

            CheckDocumenti("CHK", bProseguiDopoCheck)

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' In "INV" mode only rows with xx_selezionato 'S' are sent to the check form, and the method
    ''' returns without opening it if there are none. In "CHK" mode an empty DataTable is sent. In
    ''' both modes the filters are passed as displayed text through FiltroCorrente.
    ''' </summary>
    Overridable Sub CheckDocumenti(ByVal strChekType As String, ByRef bProseguiDopoCheck As Boolean)

        Dim frmCheck As FRMCHECKFE = Nothing
        Dim oParamForm As New CLE__CLDP

        Dim dsTempForm As New DataTable

        Try
            If strChekType = "INV" Then
                bProseguiDopoCheck = False

                If dsCofe Is Nothing OrElse dsCofe.Tables(TESTA) Is Nothing Then
                    Exit Sub
                ElseIf dsCofe.Tables(TESTA).Rows.Count = 0 Then
                    Exit Sub
                Else
                    dsTempForm = dsCofe.Tables(TESTA).Clone

                    ' ImportRow adds copies of the selected rows to the cloned table, so changes
                    ' made in the dialog do not reach the rows bound to the grid.
                    Dim foundRows() As DataRow = dsCofe.Tables(TESTA).Copy.Select("xx_selezionato='S'")

                    For Each r In foundRows
                        dsTempForm.ImportRow(r)
                    Next
                    If dsTempForm.Rows.Count = 0 Then
                        Exit Sub
                    End If
                End If
            End If

            frmCheck = NTSNewFormModal("FRMCHECKFE")
            frmCheck.InitEntity(oCleCofe)

            oParamForm.ctlPar1 = dsTempForm
            oParamForm.strPar1 = strChekType

            frmCheck.Init(oMenu, oParamForm, DittaCorrente)

            'PASSA SERIE ANNO E COSI VIA


            With frmCheck.FiltroCorrente
                .TipoDoc = cmbTipoDoc.Text
                .DaSerie = edDaSerie.Text
                .ASerie = edASerie.Text
                .SerieMaxLen = oCleCofe.SerieMaxLen
                .DaConto = edDaConto.Text
                .AConto = edAConto.Text
                .Stato = cmbStato.Text
                .StatoDocEasy = cmbStatoInvioDocEasy.Text
                .Anno = edAnno.Text
                .DaNumero = edDaNumero.Text
                .ANumero = edANumero.Text
                .DaData = edDaData.Text
                .AData = edAData.Text
                .TipoCliente = cbTipoCliente.Text
            End With

            ' Both modes start the check manually; only "INV" also clears the list of checked
            ' documents and sets the colour type to "KO".
            If strChekType = "CHK" Then
                'riferimento il check viene fatto su un foglio e il report è specifico non utilizza il dataset principale
                'e ovvio che lo start del check on load sia false
                frmCheck.bStartCheckOnLoad = False
            Else
                oCleCofe.l_idDatiGenerali = New List(Of Integer)            ' riazzero la liste dei documenti che erano sottoposti al controllo se è stato anulato il ckek
                strGrvCofaBackColorType = "KO"
                frmCheck.bStartCheckOnLoad = False
            End If

            frmCheck.ShowDialog()

            ' copio i parametri di ritorno da check
            oParamForm.ctlPar1 = Nothing
            ' oParamForm is shared with the dialog, so bPar1 and ctlPar2, read below, carry its
            ' results.
            oParamForm.strPar1 = ""

            ' Only an "INV" check that returned bPar1 True sets the proceed flag and replaces
            ' l_idDatiGenerali with the list from ctlPar2; in every other case the list stays as
            ' it was set above.
            If strChekType = "INV" And oParamForm.bPar1 Then
                bProseguiDopoCheck = oParamForm.bPar1
                oCleCofe.l_idDatiGenerali = oParamForm.ctlPar2
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            DisposeFormSecondaria(frmCheck)
        End Try
    End Sub

    ''' <summary>
    ''' The defaults cover everything: the current year, numbers and accounts 0 to 999999999, dates
    ''' 01/01/1900 to 31/12/2099, and series bounds and maximum length taken from oCleCofe.
    ''' </summary>
    Overridable Sub PulisciFiltri()
        Try
            cmbTipoDoc.SelectedIndex = 0
            edAnno.Text = Now.Year.ToString
            edDaSerie.nMaxLen = oCleCofe.SerieMaxLen()
            edASerie.nMaxLen = oCleCofe.SerieMaxLen()

            edDaSerie.Text = oCleCofe.SerieValDaSerie()
            edASerie.Text = oCleCofe.SerieValASerie()
            edDaNumero.Text = "0"
            edANumero.Text = "999999999"
            edDaConto.Text = "0"
            edAConto.Text = "999999999"
            edDaData.Text = "01/01/1900"
            edAData.Text = "31/12/2099"
            cmbStato.SelectedValue = "$$$"
            cmbStatoInvioDocEasy.SelectedValue = ""  ' selezione della lista dei no archiviati
            cbTipoCliente.SelectedValue = "%%%%"
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a grid row calls ApriDatiOrdine.
    ''' </summary>
    Overridable Sub grCofa_DoubleClick(sender As Object, e As EventArgs) Handles grCofa.DoubleClick
        Try
            ApriDatiOrdine()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' The console is reloaded only when the import dialog set bPar1 True; cancelling leaves dsCofe
    ''' as it was.
    ''' </summary>
    Overridable Sub ImportaDocumenti()
        Dim frmImport As FRMIMPORT = Nothing
        Dim oParamForm As New CLE__CLDP
        Try

            frmImport = NTSNewFormModal("FRMIMPORT")
            frmImport.InitEntity(oCleCofe)

            frmImport.Init(oMenu, oParamForm, DittaCorrente)

            frmImport.ShowDialog()

            ' in oParm.bPar1 ho f o t se ho rispettivamente chiuso su f office, t TS o null se ho senza salvare via x di Windows
            If Not oParamForm.bPar1 Then Exit Sub

            ApriConsole()

            SetStato()

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            DisposeFormSecondaria(frmImport)
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing argument is skipped, so callers can use this from Finally even when the form was
    ''' never created.
    ''' </summary>
    Overridable Sub DisposeFormSecondaria(ByVal form As FRM__CHIL)
        Try

            If Not form Is Nothing Then
                form.Dispose()
                form = Nothing
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Rows are reached through the grid view, so the flag is written only for rows the view
    ''' currently shows. AcceptChanges stops the selection flag from counting as a pending edit.
    ''' </summary>
    Overridable Sub SelezionaRighe(ByVal bSeleziona As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor

            For i As Integer = 0 To grvCofa.RowCount - 1
                grvCofa.SetRowCellValue(i, "xx_selezionato", IIf(bSeleziona, "S", "N").ToString)
            Next

            dsCofe.Tables(TESTA).AcceptChanges()

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' With GestioneDocEasy True and the joint flag False, the SDI, PA and PEC columns are hidden
    ''' and the DocEasy column is shown; when the joint flag is True both groups go through
    ''' GctlSetVisEnab. TESTA is accessed without a null check, so an error there goes to GestErr.
    ''' </summary>
    Overridable Sub SetStato()
        Try
            If Not dsCofe Is Nothing AndAlso dsCofe.Tables(TESTA).Rows.Count > 0 Then
                GctlSetVisEnab(tlbSelezTutto, False)
                GctlSetVisEnab(tlbDeselezTutto, False)
            Else
                tlbSelezTutto.Enabled = False
                tlbDeselezTutto.Enabled = False
            End If

            SetStatoRiga()


            If oCleCofe.bFatturazioneSemplificata Then
                pnTop.Visible = False
                tlbImporta.Visible = False
                tlbScaricoNotifiche.Visible = False
            End If


            If Not oCleCofe.GestioneDocEasy Or oCleCofe.bGestioneSdiDocEasyCongiunta Then
                ' In simplified mode the download button stays hidden, because the block above hid
                ' it and this line skips it.
                If Not oCleCofe.bFatturazioneSemplificata Then GctlSetVisEnab(tlbScaricoNotifiche, True)
                GctlSetVisEnab(tlbViewNotifiche, True)
                GctlSetVisEnab(xx_stato_sdi, True)
                GctlSetVisEnab(xx_stato_pa, True)
                GctlSetVisEnab(xx_id_sdi, True)
                GctlSetVisEnab(xx_data_invio_sdi, True)
                GctlSetVisEnab(xx_data_presa_carico_pa, True)
                GctlSetVisEnab(xx_u_msg_id_pec, True)
            Else
                tlbScaricoNotifiche.Visible = False
                tlbViewNotifiche.Visible = False
                xx_stato_sdi.Visible = False
                xx_stato_pa.Visible = False
                xx_id_sdi.Visible = False
                xx_data_invio_sdi.Visible = False
                xx_data_presa_carico_pa.Visible = False
                xx_u_msg_id_pec.Visible = False
            End If

            If oCleCofe.GestioneDocEasy Or oCleCofe.bGestioneSdiDocEasyCongiunta Then
                GctlSetVisEnab(xx_stato_doceasy, True)
            Else
                xx_stato_doceasy.Visible = False
            End If


        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' With no focused row it returns early and leaves the previous control states. The CIG fields
    ''' go through GctlSetVisEnab only for rows in state "IMP", and hh_xxbollo only for IMP or ARC
    ''' rows whose hh_bolloindoc is "D"; every other case disables them.
    ''' </summary>
    Overridable Sub SetStatoRiga()
        Dim bImportato As Boolean = False

        Try

            Dim dr As DataRow = grvCofa.NTSGetCurrentDataRow
            If dr Is Nothing Then Exit Sub
            If NTSCStr(dr("xx_stato")).Trim.ToUpper = "IMP" Then bImportato = True

            If bImportato Then
                'Consento di editare la riga
                GctlSetVisEnab(hh_obbl_Cig, False)
                GctlSetVisEnab(hh_beneficiario, False)
                GctlSetVisEnab(hh_causale, False)

                GctlSetVisEnab(tlbDatiCig, False)
            Else
                hh_obbl_Cig.Enabled = False
                hh_beneficiario.Enabled = False
                hh_causale.Enabled = False
                tlbDatiCig.Enabled = False
            End If

            ' This comparison is exact, unlike the trimmed, uppercase one above: a state of " imp
            ' " counts as imported for the CIG fields but not here.
            If NTSCStr(dr("xx_stato")) = NTSCStr("IMP") OrElse NTSCStr(dr("xx_stato")) = NTSCStr("ARC") Then
                If NTSCStr(dr("hh_bolloindoc")) = "S" Then
                    hh_xxbollo.Enabled = False
                ElseIf NTSCStr(dr("hh_bolloindoc")) = "D" Then
                    GctlSetVisEnab(hh_xxbollo, False)
                Else
                    hh_xxbollo.Enabled = False
                End If
            Else
                hh_xxbollo.Enabled = False
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' A failed save sets e.Allow False, so the grid refuses the row change; with no focused row
    ''' the update is allowed without saving.
    ''' </summary>
    Overridable Sub grvCofa_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCofa.NTSBeforeRowUpdate
        Try
            Me.Cursor = Cursors.WaitCursor

            If grvCofa.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            If Not Salva() Then e.Allow = False

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Row-level editability follows the focused row.
    ''' </summary>
    Overridable Sub grvCofa_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvCofa.NTSFocusedRowChanged
        Try

            SetStatoRiga()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try


    End Sub

    ''' <summary>
    ''' SalvaRiga receives no row argument. No focused row counts as success, and an exception gives
    ''' the default False, which makes the grid refuse the update.
    ''' </summary>
    Overridable Function Salva() As Boolean

        Try
            Me.Cursor = Cursors.WaitCursor

            ValidaLastControl()

            If grvCofa.NTSGetCurrentDataRow Is Nothing Then Return True

            If Not oCleCofe.SalvaRiga Then Return False

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try

            ' Closing goes through FormClosing, so it can be cancelled by the validation.
            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is opened by sending an F1 keystroke to the active control.
        SendKeys.Send("{F1}")
    End Sub

End Class
