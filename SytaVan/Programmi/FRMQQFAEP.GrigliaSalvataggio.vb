' Drives the grid of incoming electronic invoices on this form. Toolbar and grid events read the
' focused row of grvFatt and pass it to oCleFaep, or to its ocleBusf, to save, restore, delete,
' archive or render that invoice. Edits are saved row by row: leaving a changed row calls Save,
' and a failed save keeps the focus on that row. Each change of focus recomputes which columns and
' toolbar buttons are enabled from the row's flags. When the form is opened with certain call
' parameters, Conferma hands the chosen row back through oCallParams and closes the form.
Imports SytaVan.CLN__STD
Imports System.Math
Imports DevExpress.XtraBars
Imports CLEHHBUSF
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

    ''' <summary>
    ''' Grid view over the invoice rows; nearly every handler below works on its focused data row
    ''' and does nothing when there is none.
    ''' </summary>
    Public WithEvents grvFatt As SytaVan.NTSGridView
    ''' <summary>
    ''' Columns bound to the ie_ fields of the row; the handlers compare FocusedColumn against them
    ''' and toggle their Enabled state by row.
    ''' </summary>
    Public WithEvents ie_nome_fattura As SytaVan.NTSGridColumn
    Public WithEvents ie_stato As SytaVan.NTSGridColumn
    Public WithEvents ie_id_sdi As SytaVan.NTSGridColumn
    Public WithEvents ie_id_provider As SytaVan.NTSGridColumn
    Public WithEvents ie_contoBus As SytaVan.NTSGridColumn
    Public WithEvents ie_tipoDocBus As SytaVan.NTSGridColumn
    Public WithEvents ie_accettatoDaSdi As SytaVan.NTSGridColumn
    Public WithEvents ie_motivo_rif As SytaVan.NTSGridColumn
    Public WithEvents ie_notificaInviata As SytaVan.NTSGridColumn
    Public WithEvents ie_legataMano As SytaVan.NTSGridColumn
    Public WithEvents ie_numreg As SytaVan.NTSGridColumn

    ''' <summary>
    ''' Any exception from the provider import is routed to GestErr so it never leaves the toolbar
    ''' event.
    ''' </summary>
    Public Overridable Sub tlbImportaProvider_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaProvider.ItemClick
        Try
            Call ImportaProvider()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The default-model editor is handled first and returns early, so the grid logic below only
    ''' runs when that editor does not have focus.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        '************************************************************************
        ' tlbZoom_ItemClick
        'Viene chiamata al click sullo zoom del combo e ha la precedenza
        ' sullo zoom standard
        '************************************************************************
        Dim ctlFound As Control = Nothing
        Dim arrRis() As String
        Dim xZoom As New CLE__CLDP
        Dim oZoom As New FRMHHZOOM
        Dim sel As New CLE__CLDP
        Dim ds As New DataTable
        Dim sSQL As String = ""
        Try

            If ed_ModelloContabileDef.Focused Then
                ' The query is built with contoBus -2 and an empty document type, unlike the grid
                ' branch, which passes the row's own supplier and type.
                sSQL = oCleFaep.GetModelliSQL(DittaCorrente, -2, "")
                ' Renames tb_codmodello to codicents so it matches the key column given to Init,
                ' and turns the tb_regauto flag into readable text: 'S' shows as Sì, anything else
                ' as No.
                sSQL = sSQL.Replace("tb_codmodello,", "tb_codmodello AS codicents,").Replace(" tb_regauto,", " CASE WHEN tb_regauto='S' THEN 'Sì' ELSE 'No' END AS tb_regauto, ")
                oZoom.b_MultiSelezione = False
                oZoom.NomeDLL = "BNQQMRFP"
                oZoom.arrDescrizioniColonnePersonalizzate = New String() {"codicents|Cod.Modello",
                                                                           "tb_descrmodello|Descrizione",
                                                                           "tb_causale|Causale",
                                                                           "tb_tipodocumento|Tipo Doc.",
                                                                           "tb_regauto|Reg.Automatica",
                                                                           "mf_codconto|Conto",
                                                                           "mf_default|Default"}
                oZoom.Init(oMenu, " ", xZoom, sSQL, "", "codicents", "", "", "ZOOM", "", Nothing, False)
                oZoom.ShowDialog()
                ' An empty strOut means the zoom was closed without a selection, and the editor is
                ' left unchanged.
                If xZoom.strOut <> "" Then
                    ' bIsSetByZoom is True only while Text and Tag are assigned, then set back to
                    ' False on both paths.
                    bIsSetByZoom = True
                    arrRis = Split(xZoom.strOut, "|")
                    ' RIEMPIMENTO DEL CONTROLLO
                    ed_ModelloContabileDef.Text = arrRis(0)
                    ' The fifth returned field is taken as Reg.Automatica, and its first letter
                    ' restores the flag: "Sì" gives "S", "No" gives "N".
                    ed_ModelloContabileDef.Tag = arrRis(4).Substring(0, 1) 'Reg.Automatica = FLAG SU S/N
                    bIsSetByZoom = False
                Else
                    bIsSetByZoom = False
                End If
                Exit Sub
            End If

            ' Outside the default-model editor, the control that requested the zoom decides
            ' between the grid logic and the standard zoom.
            ctlFound = NTSFindControlForZoom()
            If ctlFound Is Nothing Then
                Exit Sub
            End If

            If ctlFound.GetType().ToString().IndexOf("NTSGrid") > -1 Then
                ' Seeds the zoom with the value currently being edited in the grid cell.
                SetFastZoom(NTSCStr(grvFatt.EditingValue), xZoom)
                If grvFatt.FocusedColumn.Equals(ie_contoBus) Then
                    ' Supplier column: the anagraphic zoom is opened with type "F" proposed, and
                    ' the cell is written only if the returned code differs from the one being
                    ' edited.
                    NTSZOOM.strIn = NTSCStr(grvFatt.EditingValue)
                    xZoom.bVisGriglia = True
                    xZoom.bTipoProposto = True
                    xZoom.strTipo = "F"
                    NTSZOOM.ZoomStrIn("ZOOMANAGRAF", DittaCorrente, xZoom)
                    If NTSZOOM.strIn <> NTSCStr(grvFatt.EditingValue) Then
                        grvFatt.SetFocusedValue(NTSZOOM.strIn)
                    End If
                ElseIf grvFatt.FocusedColumn.Equals(ie_codmodellocontabile) Then
                    ' A model can only be chosen once the row has a nonzero supplier and a
                    ' non-blank TipoDoc Business, because both filter the model query. Both tests
                    ' are evaluated, since Or does not short-circuit.
                    If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_contobus")) = 0 _
                        Or NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_tipodocbus")).Trim() = "" Then

                        oApp.MsgBoxInfo(oApp.Tr(Me, 131937409662861805, "Per poter selezionare il modello contabile è necessario aver prima selezionato un fornitore e TipoDoc Business"))
                        Exit Sub
                    End If
                    sSQL = oCleFaep.GetModelliSQL(DittaCorrente, NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_contobus")), NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_tipodocbus")))
                    sSQL = sSQL.Replace("tb_codmodello,", "tb_codmodello AS codicents,").Replace(" tb_regauto,", " CASE WHEN tb_regauto='S' THEN 'Sì' ELSE 'No' END AS tb_regauto, ")
                    oZoom.b_MultiSelezione = False
                    oZoom.NomeDLL = "BNQQMRFP"
                    oZoom.arrDescrizioniColonnePersonalizzate = New String() {"codicents|Cod.Modello",
                                                                               "tb_descrmodello|Descrizione",
                                                                               "tb_causale|Causale",
                                                                               "tb_tipodocumento|Tipo Doc.",
                                                                               "tb_regauto|Reg.Automatica"}
                    ' Same zoom setup as the default-model case, but with five columns and a query
                    ' limited to the row's supplier and document type.
                    oZoom.Init(oMenu, " ", xZoom, sSQL, "", "codicents", "", "", "ZOOM", "", Nothing, False)
                    oZoom.ShowDialog()
                    If xZoom.strOut <> "" Then
                        arrRis = Split(xZoom.strOut, "|")
                        ' Choosing the model already in the cell changes nothing. A different one
                        ' replaces the cell value, copies its Reg.Automatica letter into
                        ' xx_regauto and marks ie_modelloautomatico as "N".
                        If arrRis(0) <> NTSCStr(grvFatt.EditingValue) Then
                            grvFatt.SetFocusedValue(arrRis(0))
                            grvFatt.NTSGetCurrentDataRow()("xx_regauto") = arrRis(4).Substring(0, 1)
                            grvFatt.NTSGetCurrentDataRow()("ie_modelloautomatico") = "N"
                            'Setto il modello contabile selezionato a manuale dato che e stata fatta un zoom sul modello contabile e viene usato solo quello scelto in background indipendentemente da quello automatico ma se rimane la x allora viene fatta l'assegnazione automatica 
                        End If
                    Else
                        ' Cancelling the zoom just leaves; the Finally block still disposes oZoom.
                        Exit Sub
                    End If

                End If
            Else
                ' Any control other than the grid falls back to the framework's standard zoom.
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            ' Runs on every path, including the early Exit Sub calls, so the zoom form is always
            ' disposed.
            oZoom.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Setting e.Allow to False makes the grid refuse to commit or leave the row when saving fails.
    ''' </summary>
    Public Overridable Sub grvFatt_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvFatt.NTSBeforeRowUpdate
        Try
            If Not Save() Then
                e.Allow = False
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is no current row, so an empty grid never blocks navigation.
    ''' Otherwise it returns the outcome of oCleFaep.Save. After an exception it falls off the end,
    ''' so VB returns the default False.
    ''' </summary>
    Public Overridable Function Save() As Boolean
        Try
            If grvFatt.NTSGetCurrentDataRow() Is Nothing Then
                Return True
            End If
            If oCleFaep.Save = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Saves explicitly from the toolbar; the Boolean result is not used here.
    ''' </summary>
    Public Overridable Sub tlbSalvaRiga_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaRiga.ItemClick
        Try
            Save()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is passed as sender when the call is made from code, and that case reaches
    ''' NTSRipristinaRigaCorrenteBefore as False.
    ''' </summary>
    Public Overridable Sub tlbRipristinaRiga_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristinaRiga.ItemClick
        Try
            If grvFatt.NTSRipristinaRigaCorrenteBefore(dcFaep, CBool(IIf(sender Is Nothing, False, True))) Then
                ' Restores the row by position inside the binding source's current filter, so
                ' Position and Filter must still describe the same row at this point.
                oCleFaep.Ripristina(dcFaep.Position, dcFaep.Filter)
                grvFatt.NTSRipristinaRigaCorrenteAfter()
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbElimina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElimina.ItemClick
        EliminaDocManuale(sender, e)
    End Sub

    ''' <summary>
    ''' Every step is guarded by eseguiOperazione, so the first failed check skips all later steps
    ''' while the Finally block still resets the status bar and cursor.
    ''' </summary>
    Public Overridable Sub EliminaDocManuale(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        Dim msgErr As String = ""
        Dim nomeFile, nomeLotto, numdoc, IdSdi, IdProvider As String
        Dim annullato As Boolean = False
        Dim msgerrAnnuEL As String = ""
        Dim msgOperazione As String = ""
        Dim msgFinale As String = ""
        Dim eseguiOperazione As Boolean = True

        Try
            Me.Cursor = Cursors.WaitCursor
            AggiornaBarraStato("Eliminazione del documento selezionato in corso ...")

            If eseguiOperazione Then
                If grvFatt.NTSGetCurrentDataRow Is Nothing Then
                    eseguiOperazione = False
                End If
            End If

            If eseguiOperazione Then
                ' The row's fields are captured before deletion to build the header of the final
                ' message, with file name, number and lot (the lot only when non-blank).
                nomeFile = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura"))
                nomeLotto = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_lotto_rif"))
                numdoc = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_numdoc"))
                IdSdi = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi"))
                IdProvider = NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_provider"))
                msgFinale = "Documento: " & nomeFile & " - N°: " & numdoc
                If nomeLotto.Trim <> "" Then
                    msgFinale = msgFinale & vbCrLf & "Lotto: " & nomeLotto
                End If
                msgFinale = msgFinale & vbCrLf

                'Controllo che sia un documento importato manualmente
                If IdProvider <> "MAN" Then
                    msgFinale = msgFinale & "Il documento è stato importato nella consolle tramite : " & IdProvider & vbCrLf
                    msgFinale = msgFinale & "Possono essere eliminati solo i documenti importati manualmente nella consolle"
                    oApp.MsgBoxInfo(msgFinale)
                    eseguiOperazione = False
                End If
            End If

            If eseguiOperazione Then
                ' The delete call reports its outcome through ByRef arguments: whether it was
                ' aborted, an operation label, errors from the annulment step, and a blocking
                ' error message.
                If Not oCleFaep.CancellazioneFatturaManualeNonCollegata(grvFatt.NTSGetCurrentDataRow(), annullato, msgOperazione, msgerrAnnuEL, msgErr) Then
                    ' If the call fails without an error text, no message is shown, but the grid
                    ' is still reloaded.
                    If msgErr.Trim() <> "" Then
                        msgFinale = msgFinale & msgErr & vbCrLf & "Eliminazione non eseguita"
                        oApp.MsgBoxErr(msgFinale)
                    End If
                Else
                    ' On success the message is rebuilt from scratch without the document header.
                    ' An abort takes precedence over annulment errors, which take precedence over
                    ' a plain success.
                    If annullato Then
                        msgFinale = "Eliminazione " & msgOperazione & " abortita"
                    Else
                        If msgerrAnnuEL <> "" Then
                            msgFinale = "Eliminazione " & msgOperazione & " eseguita con errori: " & vbCrLf & msgerrAnnuEL
                        Else
                            msgFinale = "Eliminazione " & msgOperazione & " eseguita"
                        End If
                    End If
                    oApp.MsgBoxInfo(msgFinale)
                End If
                ' Reloads the grid after every attempt that got past the checks, successful or
                ' not.
                Apri()
            End If

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            Call AggiornaBarraStato("")
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking a row runs the same selection path as the Confirm button.
    ''' </summary>
    Public Overridable Sub grvFatt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvFatt.DoubleClick
        Try
            Call Conferma()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvFatt_NTSRowColChange(ByVal sender As Object, ByRef e As NTSRowColChangeEventArgs) Handles grvFatt.NTSRowColChange
        Try
            If grvFatt.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            ' A row accepted by SDI ("S") or whose notification was sent ("S", case-insensitive)
            ' has its state and refusal-reason columns locked, and the remaining rules are
            ' skipped.
            If NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_accettatoDaSdi")).ToUpper() = "S" Or NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_notificaInviata")).ToUpper() = "S" Then
                ie_stato.Enabled = False
                ie_motivo_rif.Enabled = False
                Exit Sub
            End If

            ' The state column is disabled when getStatoModificabile says no; otherwise enabling
            ' is left to GctlSetVisEnab.
            If getStatoModificabile(NTSCInt(grvFatt.GetFocusedRowCellValue(ie_contoBus)), NTSCStr(grvFatt.GetFocusedRowCellValue(ie_stato))) = False Then
                ie_stato.Enabled = False
            Else
                Call GctlSetVisEnab(ie_stato, False)
            End If

            'MOTIVO DEL RIFIUTO
            'NON C'È IN FILTER
            ' NON SI PUO MODIFICARE SENZA MODIFICARE STATO
            Call GctlSetVisEnab(ie_motivo_rif, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Repeats the state-column rule on every row change and also refreshes the toolbar and the
    ''' preview for the new row.
    ''' </summary>
    Public Overridable Sub grvFatt_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvFatt.NTSFocusedRowChanged
        Try
            If grvFatt.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            If getStatoModificabile(NTSCInt(grvFatt.GetFocusedRowCellValue(ie_contoBus)), NTSCStr(grvFatt.GetFocusedRowCellValue(ie_stato))) = False Then
                ie_stato.Enabled = False
            Else
                Call GctlSetVisEnab(ie_stato, False)
            End If

            ' The delete buttons are enabled only for rows with provider "MAN", the same condition
            ' EliminaDocManuale enforces.
            If NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_provider")) = "MAN" Then
                tlbElimina.Enabled = True
                tlbEliminaFatturePassiveFs.Enabled = True
            Else
                tlbElimina.Enabled = False
                tlbEliminaFatturePassiveFs.Enabled = False
            End If

            ' A manual link can only be edited while the row has no registration number (ie_numreg
            ' = 0).
            ie_legataMano.Enabled = (NTSCInt(grvFatt.GetFocusedRowCellValue(ie_numreg)) = 0)

            ' The preview is redrawn only while the browser panel is visible, so hidden previews
            ' cost nothing on navigation.
            If wbDoc.Visible Then
                ShowFT()
            End If

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the focused row directly. It returns False only when the company is not PA, the row
    ''' has a nonzero contoBus and its state is "A"; otherwise it returns True.
    ''' </summary>
    Public Overridable Function getStatoModificabile(conto As Integer, stato As String) As Boolean
        Try
            If oCleFaep.bDittaCorrentePA = False Then
                If NTSCInt(grvFatt.GetFocusedRowCellValue(ie_contoBus)) <> 0 AndAlso NTSCStr(grvFatt.GetFocusedRowCellValue(ie_stato).ToString()) = "A" Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Overridable Sub cmdRicerca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try

            ' A new empty id list replaces the previous one before the forced reload, so earlier
            ' id restrictions do not carry into the search.
            oCleFaep.l_idDatiGenerali = New List(Of Integer)
            Call Apri(True)

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the filters to the full account range 0 to 999999999. Without the PassAFiltrati
    ''' parameter the state and registration combos are cleared.
    ''' </summary>
    Public Overridable Sub AnnullaFiltri()
        Try
            edDaConto.Text = "0"
            edAConto.Text = "999999999"
            If oCallParams Is Nothing OrElse oCallParams.strParam <> CLEHHBUSF.enumFattElettrPassZoomFrom.PassAFiltrati.ToString() Then
                cmbStato.SelectedValue = ""
                cmbRegPN.SelectedValue = ""
                ckEscludiLegateAMano.Checked = True
            Else
                If (oCallParams IsNot Nothing AndAlso oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.Condominio.ToString()) _
                    Or oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.TrovaModello.ToString() Then
                Else
                    ' When opened with PassAFiltrati, the state filter is preset to "A" and the
                    ' registration filter to "N", and rows linked by hand stay excluded.
                    cmbStato.SelectedValue = "A"
                    cmbRegPN.SelectedValue = "N"
                    ckEscludiLegateAMano.Checked = True
                End If
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            Call Conferma()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the focused row and hands it to the caller. Without call parameters, or with
    ''' another caller mode, the row is only validated and the form stays open.
    ''' </summary>
    Public Overridable Sub Conferma()

        Try

            If grvFatt.NTSGetCurrentDataRow() Is Nothing Then
                oApp.MsgBoxInfo("Non è stata selezionata nessuna fattura")
                Exit Sub
            End If

            If oCleFaep.ValidazioneRiga(grvFatt.NTSGetCurrentDataRow(), "selezionare") = False Then
                Exit Sub
            End If

            ' A causale code of 0 skips the coherence check against the row's TipoDoc Business.
            If codCausaleContab <> 0 Then
                If oCleFaep.IsCausaleContabCoerente(codCausaleContab, NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_tipoDocBus")).Trim()) = False Then
                    Exit Sub
                End If
            End If

            If Not oCallParams Is Nothing Then

                If oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.PassAFiltrati.ToString() Or oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.Condominio.ToString() Or oCallParams.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.TrovaModello.ToString() Then
                    ' The caller learns of a selection through bPar1 = True and receives the
                    ' DataRow itself in ctlPar1 before the form closes.
                    oCallParams.bPar1 = True
                    oCallParams.ctlPar1 = grvFatt.NTSGetCurrentDataRow()
                    Me.Close()
                End If

            End If

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub tlbArchivia_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbArchivia.ItemClick
        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Return

            Me.Cursor = Cursors.WaitCursor

            ' Archiving is identified by company, invoice file name and SDI id taken from the
            ' focused row.
            oCleFaep.ocleBusf.FattElettrPassive_ArchiviazioneDaToolbar(oCleFaep.strDittaCorrente,
                                                                       NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")),
                                                                       NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")))

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbVisualizza_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisualizza.ItemClick

        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Return

            Me.Cursor = Cursors.WaitCursor

            ' Same identifying triple as archiving, sent to the display routine.
            oCleFaep.ocleBusf.FattElettrPassive_VisualizzazioneDaToolbar(oCleFaep.strDittaCorrente,
                                                                        NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")),
                                                                        NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")))

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Public Overridable Sub tlbViewVeloce_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewVeloce.ItemClick
        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Return

            Me.Cursor = Cursors.WaitCursor

            ' The quick view identifies the invoice by file name and SDI id only, and passes False
            ' as the extra rendering argument.
            oCleFaep.ocleBusf.FattElettrPassive_Renderizzazione(
                NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")),
                NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")), False)

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbViewVeloce2_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewVeloce2.ItemClick
        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Return

            Me.Cursor = Cursors.WaitCursor

            ' Second quick view, rendered through the XSLT 2 routine with the same two
            ' identifiers.
            oCleFaep.ocleBusf.FattElettrPassive_RenderizzazioneXslt2(
                NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")),
                NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")))

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbViewXML_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewXML.ItemClick
        Try
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Shows the raw XML of the focused invoice; the cursor is restored in Finally even if
            ' rendering throws.
            oCleFaep.ocleBusf.FattElettrPassive_RenderizzazioneXML(NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")),
                                                              NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")))

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
