' Handles saving, reloading and code lookup for a form whose tab pages each hold a grid bound to
' one table of the shared dataset dsMapt. loadGrid fills dsMapt through oCleMapt.LoadDati and
' binds every grid through its binding component. Each tab page's Tag must equal a table name,
' because Salva reads it to pick the grid whose current row is saved and the table passed to
' SalvaTabella or Ripristina. Two grids call Salva before a row update and veto the update when it
' fails. The zoom toolbar button opens a lookup for two specific columns and writes the chosen
' code into the focused cell.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports DevExpress
Partial Public Class FRMQQMAPT
    Inherits SytaVan.FRM__CHIL

#Region "Variabili"
#End Region

#Region "Funzionalita"

    ''' <summary>
    ''' Vetoes the row update when Salva returns False, so the user stays on the row whose save was
    ''' declined or failed.
    ''' </summary>
    Public Overridable Sub grvCarSpec_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCarSpec.NTSBeforeRowUpdate
        Try
            If Not Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same veto as the special-character grid, but errors go to GestError with the application's
    ''' error info and log file.
    ''' </summary>
    Public Overridable Sub grvModPag_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvModPag.NTSBeforeRowUpdate
        Try
            If Not Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves or reverts the current row of the grid on the selected tab and reports whether the
    ''' caller may proceed. It returns False on Cancel, on a failed check or save, and when an
    ''' exception is caught, since the result then keeps its default.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim ris As DialogResult
        Dim nomeTabella As String = ""
        Try
            ' Pushes any pending value of the control being edited into the row before its change
            ' state is checked.
            ValidaLastControl()
            ' The Tag must be one of the table names below; with any other Tag ris stays
            ' DialogResult.None, no Select case matches and the method returns True without
            ' saving.
            nomeTabella = tbMap.SelectedTabPage.Tag.ToString()
            If nomeTabella = "ModalitaPagamento" Then
                ris = grvTipPag.NTSSalvaRigaCorrente(dcMapt_TipPag, oCleMapt.RecordIsChanged, False)
            ElseIf nomeTabella = "ModalitaPagamentoFP" Then
                ris = grvModPag.NTSSalvaRigaCorrente(dcMapt_ModPag, oCleMapt.RecordIsChanged, False)
            ElseIf nomeTabella = "Natura" Then
                ris = grvCodIva.NTSSalvaRigaCorrente(dcMapt_CodIva, oCleMapt.RecordIsChanged, False)
            ElseIf nomeTabella = "CausalePagamento" Then
                ris = grvCausPag.NTSSalvaRigaCorrente(dcMapt_CausPag, oCleMapt.RecordIsChanged, False)
            ElseIf nomeTabella = "CondizionePagamento" Then
                ris = grvCondPag.NTSSalvaRigaCorrente(dcMapt_CondPag, oCleMapt.RecordIsChanged, False)
            ElseIf nomeTabella = "TipoCassa" Then
                ris = grvTipCass.NTSSalvaRigaCorrente(dcMapt_TipCass, oCleMapt.RecordIsChanged, False)
            ElseIf nomeTabella = "TipoRitenuta" Then
                ris = grvTipRit.NTSSalvaRigaCorrente(dcMapt_TipRit, oCleMapt.RecordIsChanged, False)
            ElseIf nomeTabella = "TipoDocumento" Then
                ris = grvTipDoc.NTSSalvaRigaCorrente(dcMapt_TipDoc, oCleMapt.RecordIsChanged, False)
            ElseIf nomeTabella = "Carattere" Then
                ris = grvCarSpec.NTSSalvaRigaCorrente(dcMapt_CarSpec, oCleMapt.RecordIsChanged, False)
            End If
            ' Yes persists only the selected tab's table and then reloads every grid; No restores
            ' the row at the binding component's current position and filter.
            Select Case ris
                Case DialogResult.Yes
                    If Not GctlControllaOutNotEqual() Then Return False
                    If Not oCleMapt.SalvaTabella(False, nomeTabella) Then Return False
                    ' Reloads so the grids show the data as stored after the save.
                    loadGrid()
                Case DialogResult.No
                    If nomeTabella = "ModalitaPagamento" Then
                        oCleMapt.Ripristina(dcMapt_TipPag.Position, dcMapt_TipPag.Filter)
                    ElseIf nomeTabella = "ModalitaPagamentoFP" Then
                        oCleMapt.Ripristina(dcMapt_ModPag.Position, dcMapt_ModPag.Filter)
                    ElseIf nomeTabella = "Natura" Then
                        oCleMapt.Ripristina(dcMapt_CodIva.Position, dcMapt_CodIva.Filter)
                    ElseIf nomeTabella = "CausalePagamento" Then
                        oCleMapt.Ripristina(dcMapt_CausPag.Position, dcMapt_CausPag.Filter)
                    ElseIf nomeTabella = "CondizionePagamento" Then
                        oCleMapt.Ripristina(dcMapt_CondPag.Position, dcMapt_CondPag.Filter)
                    ElseIf nomeTabella = "TipoCassa" Then
                        oCleMapt.Ripristina(dcMapt_TipCass.Position, dcMapt_TipCass.Filter)
                    ElseIf nomeTabella = "TipoRitenuta" Then
                        oCleMapt.Ripristina(dcMapt_TipRit.Position, dcMapt_TipRit.Filter)
                    ElseIf nomeTabella = "TipoDocumento" Then
                        oCleMapt.Ripristina(dcMapt_TipDoc.Position, dcMapt_TipDoc.Filter)
                    ElseIf nomeTabella = "Carattere" Then
                        oCleMapt.Ripristina(dcMapt_CarSpec.Position, dcMapt_CarSpec.Filter)
                    End If
                Case DialogResult.Cancel
                    Return False
            End Select
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Fills the shared dataset through oCleMapt and binds each grid to its binding component. Each
    ''' component points at the table whose name matches the tab Tag used by Salva.
    ''' </summary>
    Public Overridable Sub loadGrid()
        Try
            ' The dataset is created once and reused on later calls, such as the reload after a
            ' save.
            If dsMapt Is Nothing Then
                dsMapt = New DataSet()
            End If

            If Not oCleMapt.LoadDati(dsMapt) Then Me.Close()

            dcMapt_TipPag.DataSource = dsMapt.Tables("ModalitaPagamento")
            dcMapt_CodIva.DataSource = dsMapt.Tables("Natura")
            dcMapt_CausPag.DataSource = dsMapt.Tables("CausalePagamento")
            dcMapt_CondPag.DataSource = dsMapt.Tables("CondizionePagamento")
            dcMapt_TipCass.DataSource = dsMapt.Tables("TipoCassa")
            dcMapt_TipRit.DataSource = dsMapt.Tables("TipoRitenuta")
            dcMapt_TipDoc.DataSource = dsMapt.Tables("TipoDocumento")
            dcMapt_CarSpec.DataSource = dsMapt.Tables("Carattere")
            dcMapt_ModPag.DataSource = dsMapt.Tables("ModalitaPagamentoFP")

            grTipPag.DataSource = dcMapt_TipPag
            grdCodIva.DataSource = dcMapt_CodIva
            grdCausPag.DataSource = dcMapt_CausPag
            grdCondPag.DataSource = dcMapt_CondPag
            grdTipCass.DataSource = dcMapt_TipCass
            grdTipRit.DataSource = dcMapt_TipRit
            grdTipDoc.DataSource = dcMapt_TipDoc
            grdCarSpec.DataSource = dcMapt_CarSpec
            grModPag.DataSource = dcMapt_ModPag

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a lookup only for the payment code column on the first tab and the VAT code column on
    ''' the second; any other column falls back to the standard zoom.
    ''' </summary>
    Private Sub tlbZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oZCouTab As New CLE__CLDP
        Dim T As String
        Dim Num As Int16 = 0
        Dim W As String = ""
        Dim frmz As New FRMHHZOOM

        Dim cc As String() = Nothing
        Try
            If tbMap.SelectedTabPageIndex = 0 AndAlso grvTipPag.FocusedColumn.Name = "id_codicepagamento" Then
                T = "select tb_codpaga as codiceNts, tb_despaga as descrizioneNts from tabpaga"
                ' The payment type of the focused row narrows the lookup: for example, a type of 3
                ' gives " where tb_tippaga = 3", while 0 lists every payment code.
                Num = NTSCShort(grvTipPag.GetRowCellValue(grvTipPag.FocusedRowHandle, id_tipopagamento))
                If Num = 0 Then
                    W = ""
                Else
                    W = " where tb_tippaga = " & Num
                End If
                frmz.Init(oMenu, "ZOOMTABPAGA", oZCouTab, T, W, _
                          "Codice pagamento", "Descrizione", "tb_despaga", _
                          "Zoom pagamenti", DittaCorrente, Nothing, False)
                frmz.ShowDialog()
                ' The lookup returns its selection in strOut as pipe-separated fields. An empty
                ' result or one with a single field leaves the cell unchanged; otherwise the first
                ' field becomes the cell value.
                If oZCouTab.strOut = "" Then Exit Sub
                cc = Split(oZCouTab.strOut, "|")
                If cc.Length <= 1 Then Exit Sub
                grvTipPag.SetFocusedValue(cc(0))

            ElseIf tbMap.SelectedTabPageIndex = 1 AndAlso grvCodIva.FocusedColumn.Name = "id_codiceiva" Then
                T = "select tb_codciva as codiceNts, tb_desciva as descrizioneNts from tabciva"
                ' Only VAT codes with a zero rate are offered.
                W = " where tb_aliq = 0"
                frmz.Init(oMenu, "ZOOMTABCIVA", oZCouTab, T, W, _
                          "Codice Iva", "Descrizione", "tb_desciva", _
                          "Zoom codici iva (aliquota zero)", DittaCorrente, Nothing, False)
                frmz.ShowDialog()
                If oZCouTab.strOut = "" Then Exit Sub
                cc = Split(oZCouTab.strOut, "|")
                If cc.Length <= 1 Then Exit Sub
                grvCodIva.SetFocusedValue(cc(0))
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Runs on every path, including the early Exit Sub returns, so the lookup form is
            ' disposed each time.
            frmz.Dispose()
        End Try
    End Sub

    Private Sub grdTipCass_Click(sender As Object, e As EventArgs) Handles grdTipCass.Click

    End Sub

#End Region


End Class
