' The form's member data, designer control fields, toolbar click handlers and grid event handlers
' live here. Most handlers follow one pattern: take the grid's current row, check it, hand the
' work to oCleCofe, send any exception to GestErr or GestError, and restore the default cursor in
' a Finally block. Row colouring depends on two things together: the ids in
' oCleCofe.l_idDatiGenerali and the value in strGrvCofaBackColorType. Editing the bollo cell goes
' to oCleCofe.SetBollo, but only for documents in the ARC or IMP state.
#Region " Imports "

Imports System
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.BTN__DEF
Imports SytaVan.CLN__STD.enum_tipo_LOG
Imports SytaVan.CLE__LOGIN
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__LIVE
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
#End Region

Partial Public Class FRMQQCOFE
  Inherits SytaVan.FRM__CHIL

#Region " Dati Membro "
  Public dcCofe As New BindingSource
  ''' <summary>
  ''' Read by grvCofa_RowCellStyle. "KO" paints the listed rows salmon and "OK" paints them green.
  ''' Any other value, including the empty default, leaves their appearance unchanged.
  ''' </summary>
  Public strGrvCofaBackColorType As String = "" 'Priorita KO --> OK --> Nothing
#End Region

  'Richiesto da Progettazione Windows Form

  Public WithEvents tlbManager As SytaVan.NTSBarManager
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
  Public WithEvents pnTop As SytaVan.NTSPanel
  Public WithEvents lbConto As SytaVan.NTSLabel
  Public WithEvents lbData As SytaVan.NTSLabel
  Public WithEvents lbStato As SytaVan.NTSLabel
  Public WithEvents lbAnno As SytaVan.NTSLabel
  Public WithEvents lbNumero As SytaVan.NTSLabel
  Public WithEvents lbTipoDoc As SytaVan.NTSLabel
  Public WithEvents lbSerie As SytaVan.NTSLabel
  Public WithEvents cmdRicerca As SytaVan.NTSButton
  Public WithEvents cmdCheck As SytaVan.NTSButton
  Public WithEvents pnGriglia As SytaVan.NTSPanel
  Public WithEvents grCofa As SytaVan.NTSGrid

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
  End Sub

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' When disposing is False the call comes from the finalizer, so managed components are left
    ' alone. components can also be Nothing if nothing was ever added to it.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' The base form is disposed in every case, whatever the branch above did.
    MyBase.Dispose(disposing)
  End Sub

#Region " Drag & Drop & Copia "

#End Region

#Region " Codice generato dai campi della toolbar "


  Public Overridable Sub tlbViewConXslt_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewConXslt.ItemClick
    Dim dr As DataRow = Nothing
    ' dr starts as Nothing and goes to the validation call. If the validation returns False, no
    ' invoice is shown.
    Try
      'Controlli standard di validazione dell'operazione
      If Not ValidazioniOperazioniSingoloDocumento(dr) Then Exit Sub
      'Eseguo l'apertura
      oCleCofe.VisualizzaFatturaConXslt(dr)
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub


  Public Overridable Sub tlbViewConXsltDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewConXsltDoc.ItemClick
    Dim dr As DataRow = Nothing
    Try
      'Controlli standard di validazione dell'operazione
      If Not ValidazioniOperazioniSingoloDocumento(dr) Then Exit Sub
      'Eseguo l'apertura
      oCleCofe.VisualizzaFatturaConXslt(dr, True)
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub tlbViewConVisualizzatore_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewConVisualizzatore.ItemClick
    Dim dr As DataRow = Nothing
    Try
      ' The wait cursor is set inside the Try, so the Finally restores it even when validation
      ' exits early.
      Me.Cursor = Cursors.WaitCursor
      'Controlli standard di validazione dell'operazione
      If Not ValidazioniOperazioniSingoloDocumento(dr) Then Exit Sub
      'Eseguo l'apertura
      oCleCofe.VisualizzaFatturaConVisualizzatore(dr)
    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub tlbScaricoNotifiche_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScaricoNotifiche.ItemClick
    Try
      Me.Cursor = Cursors.WaitCursor
      LeggiNotificheSdi()
    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub tlbViewNotifiche_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewNotifiche.ItemClick
    Try
      ' The current row may be Nothing, for example when the grid is empty.
      ' VisualizzaNotificheFatture handles that case by returning at once.
      VisualizzaNotificheFatture(grvCofa.NTSGetCurrentDataRow())
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Shows the notifications of one invoice in a modal list, keyed by its BusinessFile id.
  ''' </summary>
  Public Overridable Sub VisualizzaNotificheFatture(ByVal drRow As DataRow)
    Dim frmQq As FRMLSTNOTIFICHE = Nothing
    Dim oCleCldp As New CLE__CLDP
    Dim nIdBsFile As Integer = 0
    Try
      If drRow Is Nothing Then Exit Sub
      ' A value that converts to zero is taken to mean the invoice is not archived. For example,
      ' hh_Id_BusinessFile = 0 shows the info message and no form opens.
      nIdBsFile = NTSCInt(drRow("hh_Id_BusinessFile"))
      If nIdBsFile = 0 Then
        oApp.MsgBoxInfo("La fattura non è stata ancora archiviata in BusinessFile, pertanto non può avere notifiche associate")
        Exit Sub
      End If
      frmQq = CType(NTSNewFormModal("FRMLSTNOTIFICHE"), FRMLSTNOTIFICHE)
      ' Init must run before InitEsteso, and both must run before ShowDialog, so the list gets the
      ' menu, company, business object and file id it needs.
      frmQq.Init(oMenu, oCleCldp, Me.DittaCorrente, Nothing)
      frmQq.InitEsteso(oCleCofe, nIdBsFile)
      frmQq.ShowDialog()
    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      ' This runs on every path, including the early Exit Subs, where frmQq is still Nothing.
      DisposeFormSecondaria(frmQq)
    End Try
  End Sub

  Public Overridable Sub tlbViewXml_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewXml.ItemClick
    Try
      ' The current row goes through without a Nothing check, unlike the attachment handlers
      ' below.
      oCleCofe.VisualizzaXml(grvCofa.NTSGetCurrentDataRow())
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub tlbRileggiChiaviRegistro_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRileggiChiaviRegistro.ItemClick
    Try
      oCleCofe.LeggiDatiIniziali()
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub tlbAddManualeDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAddManualeDoc.ItemClick
    Try
      AggiuntaManualeDocumento()
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub tlbAddManualeDocPath_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAddManualeDocPath.ItemClick
    Try
      AggiuntaManualeDocumentoPath()
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub tlbAddManualeNotifica_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAddManualeNotifica.ItemClick
    Try
      AggiuntaManualeNotifica()
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  Public Overridable Sub tlbAggiornaStatoDocEasy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAggiornaStatoDocEasy.ItemClick
    Try
      AggiornamentoMassivoStatiDocEasy()
      ' The grid reloads only after the mass update succeeds. If the update throws, CaricaGriglia
      ' is skipped and the error goes to the error log through GestError.
      CaricaGriglia()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Runs for each painted cell. Negative row handles are skipped, and an empty id list skips the
  ''' lookup entirely. For example, if id 42 is in l_idDatiGenerali and the type is "KO", every cell
  ''' of that row turns salmon with black text.
  ''' </summary>
  Public Overridable Sub grvCofa_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles grvCofa.RowCellStyle
    Dim intIdDatiGenerali As Integer

    If e.RowHandle >= 0 AndAlso oCleCofe.l_idDatiGenerali.Count > 0 Then
      intIdDatiGenerali = Convert.ToInt32(grvCofa.GetRowCellValue(e.RowHandle, hh_id_datigenerali))
      If oCleCofe.l_idDatiGenerali.Contains(intIdDatiGenerali) Then
        Select Case strGrvCofaBackColorType
          Case "KO"
            e.Appearance.BackColor = Color.LightSalmon
            e.Appearance.BackColor2 = Color.LightSalmon
            e.Appearance.ForeColor = Color.Black
          Case "OK"
            ' The OK branch changes only the background. The text colour stays as it was.
            e.Appearance.BackColor = Color.FromArgb(147, 226, 157)
            e.Appearance.BackColor2 = Color.FromArgb(147, 226, 157)
        End Select
      End If
    End If
  End Sub

  ''' <summary>
  ''' Reacts only to edits of the bollo column. It runs while the value is changing, so e.Value
  ''' holds the new value and the row still holds the old one.
  ''' </summary>
  Public Overridable Sub grvCofa_CellValueChanging(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvCofa.CellValueChanging
    Dim drDocumento As DataRow = Nothing
    Dim strMsg As String
    Dim blnRiapplica As Boolean = False

    Try
      If e.Column.Name = hh_xxbollo.Name Then
        If grvCofa.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        drDocumento = grvCofa.NTSGetCurrentDataRow
        ' Nothing happens unless the state is ARC or IMP and the new amount differs from the
        ' stored one. For example, changing 0 to 2 on an ARC document regenerates that document,
        ' and re-entering the same value does nothing.
        If (NTSCStr(drDocumento("xx_stato")) = NTSCStr("ARC") Or NTSCStr(drDocumento("xx_stato")) = NTSCStr("IMP")) AndAlso NTSCDec(e.Value) <> NTSCDec(drDocumento("hh_xxbollo")) Then
          If NTSCStr(drDocumento("xx_stato")) = NTSCStr("IMP") Then
            strMsg = String.Format("Applico la scelta a tutti i documenti con lo stato '{0}' e il tipo bollo 'Scegli bollo'?", "Importato")
            ' Only IMP documents can extend the choice to all matching documents. For ARC,
            ' blnRiapplica stays False.
            If oApp.MsgBoxInfoYesNo_DefNo(strMsg) = Windows.Forms.DialogResult.Yes Then blnRiapplica = True
            lblStatoAzione.Text = "Aggiornamento bollo..."
          Else
            lblStatoAzione.Text = "Aggiornamento bollo e rigenerazione documenti..."
          End If
          ' Passes the row's id, its state and the new bollo value. The business object decides
          ' from the state whether to regenerate the documents.
          oCleCofe.SetBollo(blnRiapplica, NTSCInt(drDocumento("hh_id_datigenerali")), NTSCStr(drDocumento("xx_stato")), NTSCDec(e.Value))
        End If
      End If
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
      ' The status label is cleared on every path, success or failure, so no stale progress text
      ' stays on screen.
      lblStatoAzione.Text = ""
    End Try
  End Sub

  Public Overridable Sub tlbViewAllegati_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewAllegati.ItemClick
    Try
      ' With no selected row there is nothing to show, so the handler exits before changing the
      ' cursor.
      If grvCofa.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
      Me.Cursor = Cursors.WaitCursor
      oCleCofe.VisualizzaAllegati(grvCofa.NTSGetCurrentDataRow())
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub tlbDownloadAllegati_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDownloadAllegati.ItemClick
    Try
      ' Same guard as the attachment viewer. The download starts only for an existing row, with
      ' the wait cursor on until it returns.
      If grvCofa.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
      Me.Cursor = Cursors.WaitCursor
      oCleCofe.ScaricaAllegati(grvCofa.NTSGetCurrentDataRow())
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

End Class
