' Supports bulk work on a grid of received invoices bound to the NOME_TAB table of dsFaep, where
' the xx_sel column holds "S" or "N" to mark a row as selected. SelDesRighe sets that flag across
' the rows the grid currently shows. Printing, attachment extraction, value assignment and bulk
' registration all read the selected rows through GetFilteredRows("S", extraFilter). Each action
' works on that set and then acts through oMenu, oCleFaep or a child program. The check boxes
' switch on the editors that ApplicaValoriARigheSel reads, and cmdReset unchecks them all.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DATA
Imports SytaVan.CLN_STRINGHE
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports Newtonsoft.Json
Imports SytaVan.CLEHHBUSF
Imports SytaVan.CLE__FORMDEP
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__BASN

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

    ''' <summary>
    ''' Writes pOperazione ("S" or "N") into xx_sel for every row the current grid filter leaves
    ''' visible, using one of two strategies.
    ''' </summary>
    Public Overridable Sub SelDesRighe(ByVal pOperazione As String)
        Dim strFiltroOrig As String = grvFatt.RowFilter
        Try
            Cursor = Cursors.WaitCursor
            ' A filter that mentions any of these columns makes the code walk the grid row by row.
            ' Otherwise GetFilteredRows is asked only for rows holding the opposite flag. For
            ' example, pOperazione "S" fetches the rows with xx_sel "N" that match strFiltroOrig,
            ' so rows that are already selected are not touched.
            If InStr(strFiltroOrig, "ie_tipodocbus") > 0 OrElse
                        InStr(strFiltroOrig, "ie_stato") > 0 OrElse
                        InStr(strFiltroOrig, "ie_statocontabile") > 0 OrElse
                        InStr(strFiltroOrig, "ie_tiporkdocmag") > 0 Then
                'opto per la modalità legacy selezionandole riga per riga in quanto
                'non è possibile tramite store selezionare con condizioni legate al contenuto del db 
                'e non tabella temporanea 
                If grvFatt.SortedColumns.Contains(xx_sel) Then
                    grvFatt.DisableColumnSortFilter()
                End If
                ' Remembers the binding position so focus can be put back on the same row after
                ' the walk.
                Dim nPos As Integer = dcFaep.Position
                grvFatt.MoveFirst()

                ' Runs RowCount times, each time writing the focused row and then advancing the
                ' focus.
                For nRow As Integer = 1 To grvFatt.RowCount
                    Dim r As DataRow = grvFatt.NTSGetCurrentDataRow()
                    r("xx_sel") = pOperazione
                    grvFatt.MoveNext()
                Next
                dcFaep.Position = nPos
                grvFatt.EnableColumnSortFilter()
            Else
                Dim aRows() As DataRow
                ' IIf returns Object, so ToString turns the opposite flag back into the string
                ' GetFilteredRows expects.
                aRows = Me.GetFilteredRows(IIf(pOperazione = "S", "N", "S").ToString(), strFiltroOrig)
                For Each oRow As DataRow In aRows
                    oRow("xx_sel") = pOperazione
                Next
            End If

            ' There is no Finally block, so the default cursor is restored here and again in the
            ' Catch.
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The print button calls Stampa with destination 1, while the video button below uses 0. Both
    ''' values go unchanged to ReportPEInit.
    ''' </summary>
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            Stampa(1)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Stampa(0)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Gathers the ie_id_datigenerali values of the selected rows into a report selection formula,
    ''' then sets that formula on each report handle returned by ReportPEInit and runs it.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim obj As Object
        Dim strFiltro As String = ""
        Dim nCont As Integer
        Dim strIdDatiGeneraliList As String = ""
        Dim dlgResp As DialogResult = Windows.Forms.DialogResult.Ignore

        Try
            Dim aRows As DataRow() = GetFilteredRows("S", "")
            For Each row As DataRow In aRows
                If NTSCStr(row("ie_docstampato")) = "S" Then
                    ' dlgResp starts as Ignore, so the reprint question is asked at most once, at
                    ' the first already-printed row. Its answer then applies to all later printed
                    ' rows. With No or Cancel, only rows not yet printed are included.
                    If dlgResp = Windows.Forms.DialogResult.Ignore Then
                        dlgResp = oApp.MsgBoxInfoYesNoCancel_DefNo(oApp.Tr(Me, 131922844775393335, "Alcuni documenti risultano già stampati, si desidera ristamparli?"))
                    End If
                    If dlgResp = Windows.Forms.DialogResult.Yes Then
                        strIdDatiGeneraliList &= NTSCStr(row("ie_id_datigenerali")) & ","
                    End If
                Else
                    ' A row not yet printed is flagged "S" while the list is being built, which is
                    ' before the report is opened.
                    row("ie_docstampato") = "S"
                    strIdDatiGeneraliList &= NTSCStr(row("ie_id_datigenerali")) & ","
                End If
            Next

            If strIdDatiGeneraliList <> "" Then
                ' Drops the trailing comma. For example, "12,15," becomes "12,15", and the filter
                ' becomes "{HHNTSPJ_FE_DatiGenerali.ID_DatiGenerali} IN [12,15]".
                strIdDatiGeneraliList = strIdDatiGeneraliList.Substring(0, Len(strIdDatiGeneraliList) - 1)
                strFiltro = "{HHNTSPJ_FE_DatiGenerali.ID_DatiGenerali} IN [" & strIdDatiGeneraliList & "]"
                obj = oMenu.ReportPEInit(oApp.Ditta, Me, "BSQQFAEP", "Reports1", " ", 0, nDestin, "BSQQFAEP.RPT", False, "Fattura Ricevuta", False)
                If obj Is Nothing Then Exit Sub
                ' obj is a two-dimensional array whose second index runs from 1 to its upper
                ' bound. For each index, element 0 gives the report handle and element 2 gives a
                ' formula. CrpeResolveFormula resolves that formula with strFiltro before it is
                ' set and the report is run.
                For nCont = 1 To UBound(obj, 2)
                    oMenu.PESetSelectionFormula(NTSCInt(CType(obj, Array).GetValue(0, nCont)), CrpeResolveFormula(Me, CStr(CType(obj, Array).GetValue(2, nCont)), strFiltro))
                    oMenu.ReportPEVai(NTSCInt(CType(obj, Array).GetValue(0, nCont)))
                Next
            Else
                oApp.MsgBoxInfo("Selezionare almeno un documento da stampare")
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub ShowFT()
        Try
            ' Nothing is rendered when no row is focused or the preview type is blank.
            If grvFatt.NTSGetCurrentDataRow Is Nothing Or cmbTipoAnteprima.SelectedValue.Trim = "" Then Exit Sub
            Cursor = Cursors.WaitCursor
            ' The focused row's ie_nome_fattura and ie_id_sdi, plus the preview type as an
            ' integer, are passed on so the document is drawn into wbDoc.
            oCleFaep.ocleBusf.FattElettrPassive_RenderizzaDocumento(NTSCStr(grvFatt.NTSGetCurrentDataRow("ie_nome_fattura")), NTSCStr(grvFatt.NTSGetCurrentDataRow("ie_id_sdi")), NTSCInt(cmbTipoAnteprima.SelectedValue), wbDoc)
            Cursor = Cursors.Default
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub cmbTipoAnteprima_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTipoAnteprima.SelectedIndexChanged
        'nel caso 0 (non esiste tipo documento da visualizzare) allora nascondo il wbbrowser
        If cmbTipoAnteprima.SelectedValue.Trim = "" Then
            If wbDoc.Visible = True Then
                ' The splitter ratio is saved only while the browser is still visible. Repeated
                ' blank choices therefore cannot overwrite it with the full-width ratio of 1. For
                ' example, a splitter at 600 on a width of 1000 stores 0.6.
                sngperSplitWb = (pnSplitDoc.SplitterDistance / pnSplitDoc.Width)
            End If
            wbDoc.Visible = False
            ' Moving the splitter to the full width gives the whole panel to the first pane while
            ' the browser is hidden.
            pnSplitDoc.SplitterDistance = pnSplitDoc.Width
        Else
            'visualizzo il wbbrowser e renderizzo il documento selezionato 
            If wbDoc.Visible = False Then
                wbDoc.Visible = True
                ' The saved ratio is scaled by the current width, so the split survives a resize.
                ' With 0.6 and a new width of 1200, the splitter goes to 720.
                pnSplitDoc.SplitterDistance = CInt(pnSplitDoc.Width * sngperSplitWb)
            End If
            ShowFT()
        End If


    End Sub

    Public Overridable Sub tlbEstraiAllegatiSelezione_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbEstraiAllegatiSelezione.ItemClick
        Dim strPercorsoEstrazione As String = ""
        Dim strLoadingMsg As String = oApp.Tr(Me, 131922791924189204, "Estrazione Allegati")
        Dim nCount As Integer = 0

        Try
            Cursor = Cursors.WaitCursor

            lblStato.Text = strLoadingMsg

            ' Only selected rows with at least one attachment are processed.
            Dim aRows As DataRow() = GetFilteredRows("S", "ie_numallegati>0")

            For Each r As DataRow In aRows
                ' The folder dialog opens only when the first qualifying row is reached, so no
                ' dialog appears if no row qualifies. An empty or cancelled choice ends the whole
                ' operation.
                If strPercorsoEstrazione = "" Then
                    Dim OD As New FolderBrowserDialog() With {.ShowNewFolderButton = True,
                    .Description = "Scegli cartella dove copiare gli allegati della fattura"}
                    OD.ShowDialog()
                    strPercorsoEstrazione = OD.SelectedPath.Trim
                    If strPercorsoEstrazione = "" Then
                        Cursor = Cursors.Default
                        lblStato.Text = ""
                        Exit Sub
                    End If
                End If
                nCount += 1
                ' The status shows progress such as " (2/5) " followed by the invoice name.
                lblStato.Text = strLoadingMsg & String.Format(" ({0}/{1}) {2}", nCount, aRows.Length, NTSCStr(r("ie_nome_fattura")))
                oCleFaep.ocleBusf.FattElettrPassive_ScaricaAllegati(NTSCStr(r("ie_nome_fattura")), NTSCStr(r("ie_id_sdi")), strPercorsoEstrazione, False)
            Next

            ' The path is still empty here only when no row qualified, which shows the selection
            ' message. Otherwise the target folder is opened in the shell.
            If strPercorsoEstrazione <> "" Then
                lblStato.Text = String.Format(oApp.Tr(Me, 131922795235427904, "Estrazione allegati completata. Nella cartella {0} sono stati estratti gli allegati delle fatture selezionate"), strPercorsoEstrazione)
                Process.Start(strPercorsoEstrazione)
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 131922795471864396, "Selezionare almeno un documento da cui estrarre gli allegati"))
            End If
            Cursor = Cursors.Default
            lblStato.Text = ""
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdApplica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplica.Click
        Try
            ApplicaValoriARigheSel()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the enabled default values onto each selected row in the DataTable. Nothing is saved
    ''' to the database here.
    ''' </summary>
    Public Overridable Sub ApplicaValoriARigheSel()
        Dim rDS As DataSet = Nothing
        Dim strReturnedErr As String = ""
        Dim bToUpdate As Boolean = False

        Try
            ' The list of models is loaded only when a positive model code is given. If loading
            ' fails, a message is shown and the loop still runs.
            If NTSCInt(ed_ModelloContabileDef.Text) > 0 Then
                If Not oCleFaep.GetModelliDati(DittaCorrente, rDS, strReturnedErr, -1, "") Then
                    oApp.MsgBoxErr(String.Format(oApp.Tr(Me, 131922167606507254, "Si è generato un errore nel caricamento dei modelli legati a fornitore:\n {0} \nUsare la modalità di assegnazione manuale sulla singola riga"), strReturnedErr).Replace("\n", vbCrLf))
                End If
            End If
            Dim aRows() As DataRow
            aRows = Me.GetFilteredRows("S", "")
            For Each row As DataRow In aRows
                If ckStatoContabile.Checked = True Then
                    row("ie_statoContabile") = cmbStatoContabile.SelectedValue
                    bToUpdate = True
                End If
                If ckOperatoreAssegnato.Checked = True Then
                    row("ie_operatoreassegnato") = cmbOperatore.SelectedValue
                    bToUpdate = True
                End If
                ' A model is applied only to rows with xx_registrata "N" and a positive
                ' ie_contobus.
                If ckModelloContabile.Checked = True AndAlso (NTSCStr(row("xx_registrata")) = "N" And NTSCInt(row("ie_contobus")) > 0) Then
                    ' When the models are loaded, the code is set only where IsValidModel accepts
                    ' it for the row's ie_contobus and ie_tipodocbus. Rejected rows stay unchanged
                    ' and do not count as updated. When the code is 0 or blank, or rDS is Nothing,
                    ' the row's model is cleared instead.
                    If NTSCInt(ed_ModelloContabileDef.Text) > 0 And (rDS IsNot Nothing) Then
                        If oCleFaep.IsValidModel(rDS, NTSCInt(ed_ModelloContabileDef.Text), NTSCInt(row("ie_contobus")), NTSCStr(row("ie_tipodocbus"))) Then
                            row("ie_codmodellocontabile") = ed_ModelloContabileDef.Text
                            ' xx_regauto takes whatever Tag the model editor holds.
                            row("xx_regauto") = ed_ModelloContabileDef.Tag
                            row("ie_modelloautomatico") = "N"
                            bToUpdate = True

                        End If
                    Else
                        row("ie_codmodellocontabile") = DBNull.Value
                        row("xx_regauto") = "N"
                        row("ie_modelloautomatico") = "N"
                        bToUpdate = True
                    End If
                End If
                ' Registration dates are set only on rows not yet registered. With
                ' ckUsaDataRicezione checked, each row gets its own ie_datascarico rather than the
                ' shared date.
                If ckDataReg.Checked = True AndAlso NTSCStr(row("xx_registrata")) = "N" Then
                    If ckUsaDataRicezione.Checked Then
                        row("ie_datreg") = NTSCDate(row("ie_datascarico"))
                    Else
                        row("ie_datreg") = NTSCDate(ed_DataRegistrazioneDef.Text)
                    End If
                    bToUpdate = True
                End If

            Next

            ' bToUpdate is True as soon as any field was assigned on any row.
            If bToUpdate Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 131922166730748916, "Operazioni di assegnazione terminate"))
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 131922186610324689, "Nesuna riga è stata aggiornata. " & vbCrLf & "Non è stata selezionata alcuna riga valida per i campi da aggiornare"))

            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Gathers the selected rows that are eligible for automatic registration into a copy of the
    ''' table, checks their dates, and hands them to the child program FRMQQREMF.
    ''' </summary>
    Public Overridable Sub tlbRegistraFattureSelezionate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRegistraFattureSelezionate.ItemClick
        Dim objParent As CLE__CLDP = Nothing
        Dim rDTRegistrazioneMassiva As DataTable
        Dim dtRiferimento As Date = Date.MinValue

        Try
            'controllo se dataset dettagli è nothing e se contiene la tabella
            If Me.dsFaep Is Nothing Then Exit Sub
            If Not Me.dsFaep.Tables.Contains(NOME_TAB) Then Exit Sub
            If Me.dsFaep.Tables(NOME_TAB).Rows.Count = 0 Then Exit Sub

            ' Clone copies only the schema, so the table starts empty and rows are added with
            ' ImportRow.
            rDTRegistrazioneMassiva = dsFaep.Tables(NOME_TAB).Clone()

            Dim rRows() As DataRow = Me.GetFilteredRows("S", "ie_stato='A' AND xx_regauto='S' AND xx_registrata = 'N' AND xx_registrabile='S'")
            For Each rrow As DataRow In rRows
                ' The reference date comes from the first eligible row's ie_dataScarico. A value
                ' of 1900-01-01 is replaced with today.
                If rDTRegistrazioneMassiva.Rows.Count = 0 Then
                    dtRiferimento = NTSCDate(rrow("ie_dataScarico"))
                    If dtRiferimento.Date = DateSerial(1900, 1, 1) Then
                        dtRiferimento = Today
                    End If
                End If

                ' One row without a valid registration date aborts the whole operation, and no row
                ' is handed over.
                If Not oCleFaep.IsValidDataReg(NTSCDate(rrow("ie_datreg"))) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 131965156153756501, "Per la registrazione massiva è necessario valorizzare la data di registrazione a tutti i documenti selezionati."))
                    Exit Sub
                End If

                ' In VB, And binds tighter than Or. A row passes if it shares the reference year
                ' and month and falls in the current year, or if its date is 1900-01-01 and the
                ' reference is the current month. With a reference in March of this year, a March
                ' row passes, while an April row shows the message and aborts.
                If NTSCDate(rrow("ie_dataScarico")).Year = dtRiferimento.Year And
                    NTSCDate(rrow("ie_dataScarico")).Month = dtRiferimento.Month And
                    NTSCDate(rrow("ie_dataScarico")).Year = Today.Year Or
                    NTSCDate(rrow("ie_dataScarico")) = DateSerial(1900, 1, 1) And dtRiferimento.Year = Today.Year And dtRiferimento.Month = Today.Month Then

                    rDTRegistrazioneMassiva.ImportRow(rrow)
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 131940261307492918, String.Format("Per la registrazione massiva si possono includere solo documenti ricevuti nell'anno attuale.{0}{1}Inoltre possono essere inclusi in un'unica selezione i documenti con data ricezione nello stesso mese", vbCrLf, vbCrLf)))
                    Exit Sub
                End If

            Next
            If rDTRegistrazioneMassiva.Rows.Count = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 131928893064066513, "Nessuna riga selezionata registrabile in modalità massiva"))
            Else
                ' The confirmation shows the eligible count over the total selected count, for
                ' example 3/5.
                If oApp.MsgBoxInfoYesNo_DefNo(String.Format(oApp.Tr(Me, 131928901039125544, "Saranno create le prime note di tutti i documenti registrabili tra quelli selezionati {0}/{1}. {2}{2}Confermi registrazione massiva?"), rDTRegistrazioneMassiva.Rows.Count, GetFilteredRows("S", "").Length, vbCrLf)) = Windows.Forms.DialogResult.Yes Then

                    ' The copied table goes to the child in ctlPar1, together with the company and
                    ' program name.
                    objParent = New CLE__CLDP
                    objParent.Ditta = oApp.Ditta
                    objParent.strNomProg = "BNQQFAEP"
                    'passo i prametri per la registrazione massiva
                    objParent.ctlPar1 = rDTRegistrazioneMassiva

                    ' Pending window messages are processed before the child form opens.
                    System.Windows.Forms.Application.DoEvents()

                    ' The grid is reloaded through Apri only when RunChild returns True.
                    If oMenu.RunChild("SytaVan", "FRMQQREMF", "", objParent.Ditta, "", "BNQQREMF", objParent, "", True, True) Then
                        'appena termino la regstrazione massiva devo eseguire una apri in modo che mi ricarichi i dati in griglia.
                        Apri("", "", False)

                    End If

                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub ed_ModelloContabileDef_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_ModelloContabileDef.Validating
        Dim rDS As New DataSet
        Dim rDR() As DataRow
        Dim strmsgErr As String = ""
        Try
            ' An empty code just clears the description.
            If ed_ModelloContabileDef.Text = "" Then
                lbDescrModello.Text = ""
                Exit Sub
            End If
            ' The lookup is skipped when the value was set by the zoom.
            If bIsSetByZoom Then Exit Sub

            oCleFaep.GetModelliDati(DittaCorrente, rDS, strmsgErr, -2, "")

            ' The code is quoted with CStrSQL and looked up in MODFORN. An unknown code clears
            ' both the field and its description.
            rDR = rDS.Tables("MODFORN").Select("tb_codmodello=" & CStrSQL(ed_ModelloContabileDef.Text))
            If rDR.Length > 0 Then
                lbDescrModello.Text = NTSCStr(rDR(0)("tb_descrmodello"))
            Else
                lbDescrModello.Text = ""
                ed_ModelloContabileDef.Text = ""

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub grvFatt_CustomRowCellEdit(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles grvFatt.CustomRowCellEdit
        Dim bIsRegistrata As Boolean = False
        Try
            bIsRegistrata = (grvFatt.GetFocusedRowCellValue(xx_registrata).ToString = "S")
            ' The commas around the column name prevent partial matches, so ie_dat does not match
            ' ie_datreg. This only works if the list itself starts and ends with a comma. Matching
            ' columns become read-only when the focused row has xx_registrata "S".
            If InStr(Me.oCleFaep.ElencoColonneNonModificabiliSeRegistrata.ToLower, "," & e.Column.Name.ToLower & ",") > 0 Then
                e.RepositoryItem.ReadOnly = bIsRegistrata
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub ckUsaDataRicezione_CheckedChanged(sender As Object, e As EventArgs) Handles ckUsaDataRicezione.CheckedChanged
        Try
            ' Checking this box clears the explicit date. The date handler below unchecks it
            ' again, so the two choices exclude each other.
            If ckUsaDataRicezione.Checked Then
                ed_DataRegistrazioneDef.Text = String.Empty
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub ed_DataRegistrazioneDef_ValidatedAndChanged(sender As Object, e As EventArgs) Handles ed_DataRegistrazioneDef.ValidatedAndChanged
        Try
            ' Any date later than 1900-01-01 counts as an explicit entry.
            If NTSCDate(ed_DataRegistrazioneDef.Text) > DateSerial(1900, 1, 1) Then
                ckUsaDataRicezione.Checked = False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub edDaConto_Modified(sender As Object, e As EventArgs) Handles edDaConto.EditValueChanged
        ' A blank start account becomes "0". A numeric one is copied to edAConto, so the range
        ' covers that single account until the end account is edited.
        If edDaConto.Text.Trim = "" Then
            edDaConto.Text = "0"
            Exit Sub
        End If
        If IsNumeric(edDaConto.Text) Then edAConto.Text = edDaConto.Text
    End Sub

    Private Sub tlbViewPec_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbViewPec.ItemClick
        Try
            ' Shows the PEC message for the focused row, using the company in oCleFaep together
            ' with ie_nome_fattura and ie_id_sdi.
            If grvFatt.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            Cursor = Cursors.WaitCursor
            oCleFaep.ocleBusf.FattElettrPassivePec_VisualizzazioneDaToolbar(oCleFaep.strDittaCorrente, NTSCStr(grvFatt.NTSGetCurrentDataRow("ie_nome_fattura")), NTSCStr(grvFatt.NTSGetCurrentDataRow("ie_id_sdi")))
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try


    End Sub

    Private Sub ckStatoContabile_CheckedChanged(sender As Object, e As EventArgs) Handles ckStatoContabile.CheckedChanged
        If ckStatoContabile.Checked Then
            cmbStatoContabile.Enabled = True
        Else
            cmbStatoContabile.Enabled = False
            ' Unchecking resets the combo to its first item, so a disabled combo keeps no stale
            ' value. The operator combo below behaves the same way.
            cmbStatoContabile.SelectedIndex = 0
        End If
    End Sub

    Private Sub ckOperatoreAssegnato_CheckedChanged(sender As Object, e As EventArgs) Handles ckOperatoreAssegnato.CheckedChanged
        If ckOperatoreAssegnato.Checked Then
            cmbOperatore.Enabled = True
        Else
            cmbOperatore.Enabled = False
            cmbOperatore.SelectedIndex = 0
        End If
    End Sub

    Private Sub ckModelloContabile_CheckedChanged(sender As Object, e As EventArgs) Handles ckModelloContabile.CheckedChanged
        If ckModelloContabile.Checked Then
            ed_ModelloContabileDef.Enabled = True
        Else
            ' Unlike the combos, the model editor keeps its text when it is disabled.
            ed_ModelloContabileDef.Enabled = False
        End If
    End Sub

    Private Sub ckDataReg_CheckedChanged(sender As Object, e As EventArgs) Handles ckDataReg.CheckedChanged
        If ckDataReg.Checked Then
            ed_DataRegistrazioneDef.Enabled = True
            ckUsaDataRicezione.Enabled = True
        Else
            ed_DataRegistrazioneDef.Enabled = False
            ckUsaDataRicezione.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unchecking all four boxes fires their handlers, which disable the matching editors.
    ''' </summary>
    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        ckStatoContabile.Checked = False
        ckOperatoreAssegnato.Checked = False
        ckModelloContabile.Checked = False
        ckDataReg.Checked = False
    End Sub
End Class
