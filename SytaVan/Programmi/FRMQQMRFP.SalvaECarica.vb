' Loads, shows, filters and saves a header table of models plus three detail tables (Iva,
' Contropartite, Fornitori), all held in dsMrfp and read and written through oCleMrfp.
' CaricaModelli fills the header table, binds dcModelli to the list grid and to the edit controls,
' then CaricaGriglie loads the detail tables for the current header row. Salva writes the header
' and then the three detail tables, and accepts changes only after all four succeed; SalvaRiga
' saves just the detail grid that has focus. oCleMrfp.nStato, set by SetStato, is shared with
' SalvaRiga, which does nothing while it is 0. CheckModificheModelli reports pending row changes
' across the same four tables.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLE__APP
Imports System.Data
Imports DevExpress.XtraEditors
Imports SytaVan.CLE__CLI

Partial Public Class FRMQQMRFP
    Inherits FRM__CHIL



    ''' <summary>
    ''' Returns True both when nothing changed and when the save succeeds. pDuplica True skips the
    ''' confirmation prompt by forcing Yes. On an exception the error is reported, the code box is
    ''' disabled and the default False is returned.
    ''' </summary>
    Public Function Salva(ByVal pDuplica As Boolean) As Boolean
        Try
            ValidaLastControl()
            ' The code typed in the header reaches oCleMrfp before any check, so it is set even
            ' when nothing ends up being saved.
            oCleMrfp.intApriNuovoModello = NTSCInt(edtb_codmodello.Text)

            If oCleMrfp.RecordIsChanged Then
                ' A False here stops the save before the user is asked anything.
                If Not GctlControllaOutNotEqual() Then Return False
                Dim valrit As DialogResult
                If Not pDuplica Then
                    valrit = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128491173732343160, "Confermi il salvataggio?"))
                Else
                    valrit = DialogResult.Yes
                End If

                If valrit = DialogResult.No Then
                    Return False
                End If

                If Not TestPreSalva() Then Return False

                ' Operator and timestamp are written into the current header row before
                ' SalvaModello runs, so they are saved along with the rest of the row.
                CType(dcModelli.Current, DataRowView).Row.Item("tb_operat") = oApp.User.Nome
                CType(dcModelli.Current, DataRowView).Row.Item("tb_ultagg") = Now.ToString

                If valrit = DialogResult.Yes Then
                    Select Case CType(dcModelli.Current, DataRowView).Row.RowState
                        Case DataRowState.Modified, DataRowState.Added
                    End Select
                    ' Order is header, Iva, Contropartite, Fornitori, stopping at the first
                    ' failure. Because AcceptChanges is reached only after all four succeed, a
                    ' failure leaves every table's rows in their pending state, and
                    ' CheckModificheModelli still reports them.
                    If Not oCleMrfp.SalvaModello(False) Then
                        Return False
                    Else
                        If Not SalvaIva() Then Return False
                        If Not SalvaContropartite() Then Return False
                        If Not SalvaFornitori() Then Return False
                        bDuplica = False
                        bNew = False

                        ' Resetting row states on all four tables is what makes a later
                        ' CheckModificheModelli return False after a successful save.
                        dsMrfp.Tables(oCleMrfp.strTabModelli).AcceptChanges()
                        dsMrfp.Tables(oCleMrfp.strTabIva).AcceptChanges()
                        dsMrfp.Tables(oCleMrfp.strTabContropartite).AcceptChanges()
                        dsMrfp.Tables(oCleMrfp.strTabFornitori).AcceptChanges()

                        SetStato(2)
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            edtb_codmodello.Enabled = False
        End Try
    End Function


    ''' <summary>
    ''' Saves only the detail row being edited, without saving the whole model. bDaToolbar True asks
    ''' for confirmation first; otherwise Yes is assumed.
    ''' </summary>
    Public Function SalvaRiga(ByVal bDaToolbar As Boolean) As Boolean
        Dim bSalva As Boolean = True
        Try
            'In questo punto è possibile salvare le modifiche in maniera incrementale senza doverlo fare per forza quando si esce

            If oCleMrfp.nStato = 0 Then Return True

            ValidaLastControl()

            If oCleMrfp.RecordIsChanged Then
                If Not GctlControllaOutNotEqual() Then Return False

                Dim valrit As DialogResult = DialogResult.Yes

                If bDaToolbar Then
                    valrit = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129633173135512914, "Confermi il salvataggio della riga?"))
                    If valrit = DialogResult.Cancel Then Return False
                    ' On No, the row edits are undone through the restore handler; bSalva stays
                    ' True, so the call still counts as successful and the Finally block clears
                    ' bHasChanges.
                    If valrit = DialogResult.No Then
                        tlbRecRipristina_ItemClick(Nothing, Nothing)
                    End If
                End If

                If valrit = DialogResult.Yes Then
                    ' Only the grid that has focus is saved. If none of the three has focus,
                    ' nothing is written and bSalva stays True.
                    If grIva.IsFocused Then
                        bSalva = SalvaIva()
                    ElseIf grContro.IsFocused Then
                        bSalva = SalvaContropartite()
                    ElseIf grFornitori.IsFocused Then
                        bSalva = SalvaFornitori()
                    End If
                End If
            End If

            Return bSalva

        Catch ex As Exception
            bSalva = False
            GestErr(ex, Me, "")
        Finally
            ' bHasChanges is cleared whenever the outcome is True, including the case where no
            ' record had changed.
            If bSalva Then
                oCleMrfp.bHasChanges = False
            End If
        End Try
    End Function


    ''' <summary>
    ''' Order matters: the table must be loaded and bound to dcModelli before Bindcontrols attaches
    ''' the edit controls and before CaricaGriglie reads dcModelli.Current.
    ''' </summary>
    Public Function CaricaModelli() As Boolean
        Try
            oCleMrfp.ApriModelli(False, dsMrfp)
            dcModelli.DataSource = dsMrfp.Tables(oCleMrfp.strTabModelli)
            grLista.DataSource = dcModelli

            Bindcontrols()
            CaricaGriglie()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    Public Function CaricaGriglie() As Boolean
        Try
            ' With an empty list there is no current model, so the detail tables are not reloaded
            ' and the detail grids keep their previous sources.
            If grvLista.NTSGetCurrentDataRow Is Nothing Then Return True

            ' The three detail tables are loaded for the current model's tb_codmodello and
            ' tb_causale, both converted to integers.
            oCleMrfp.ApriGriglie(dsMrfp, NTSCInt(CType(dcModelli.Current, DataRowView).Row.Item("tb_codmodello")), _
                                 NTSCInt(CType(dcModelli.Current, DataRowView).Row.Item("tb_causale").ToString))

            dcIva.DataSource = dsMrfp.Tables(oCleMrfp.strTabIva)
            dcFornitori.DataSource = dsMrfp.Tables(oCleMrfp.strTabFornitori)
            dcControp.DataSource = dsMrfp.Tables(oCleMrfp.strTabContropartite)

            grContro.DataSource = dcControp
            grIva.DataSource = dcIva
            grFornitori.DataSource = dcFornitori

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Existing bindings are cleared first, so calling this again after a reload leaves each
    ''' control bound only once. Each control is mapped to a header column by NTSDbField, then all
    ''' are bound to dcModelli together.
    ''' </summary>
    Public Sub Bindcontrols()
        Try
            Me.NTSFormClearDataBinding(Me)

            edtb_codmodello.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_codmodello"
            edtb_descrmodello.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_descrmodello"
            edtb_nota.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_nota"
            edtb_causale.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_causale"
            lbtb_causale.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.xx_causale"
            edtb_tipodocbus.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_tipodocumento"
            edtb_dtinival.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_dtinival"
            edtb_dtfinval.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_dtfinval"
            edtb_ultagg.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_ultagg"
            edtb_operat.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_operat"
            edtb_regauto.NTSText.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_regauto"
            edtb_tipocontrop.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_tipocontrop"
            edtb_periodocomp.NTSDbField = "HHNTSPJ_FEPA_ModelliRegistrazione.tb_periodocomp"

            Me.NTSFormAddDataBinding(dcModelli, Me)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    ''' <summary>
    ''' Takes the next number from the "MF" series for the current company with LegNuma, shows it,
    ''' then commits it with AggNuma. The number AggNuma returns is the final code. For example, if
    ''' the box shows 0 and LegNuma gives 15, the box becomes 15; whatever AggNuma returns is then
    ''' copied to the box and to the current row.
    ''' </summary>
    Public Function NuovoNumeroModello() As Boolean
        Try
            Dim intnewnumdoc As Integer = 0

            intnewnumdoc = oCleMrfp.ocldBase.LegNuma(DittaCorrente.ToString, "MF", " ", 0, True)
            If intnewnumdoc <> CInt(edtb_codmodello.Text) Then
                edtb_codmodello.Text = intnewnumdoc.ToString
            End If

            intnewnumdoc = oCleMrfp.ocldBase.AggNuma(DittaCorrente, "MF", " ", 0, intnewnumdoc, True, True, "", Nothing)
            edtb_codmodello.Text = intnewnumdoc.ToString
            CType(dcModelli.Current, DataRowView).Row.Item("tb_codmodello") = edtb_codmodello.Text
            ' Only the date is stored here; Salva later overwrites this column with the full date
            ' and time.
            CType(dcModelli.Current, DataRowView).Row.Item("tb_ultagg") = Now.ToShortDateString
            ' Marks the form as changed, so the new code counts as an edit that needs saving.
            oCleMrfp.bHasChanges = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Drops the dataset reference and gives every binding source a new, empty instance before
    ''' clearing control bindings, so no control still points at the old tables.
    ''' </summary>
    Public Sub ChiudiDataTables()
        Try

            dsMrfp = Nothing
            dcModelli = New BindingSource
            dcAnalitica = New BindingSource
            dcControp = New BindingSource
            dcFornitori = New BindingSource
            dcIva = New BindingSource

            Me.NTSFormClearDataBinding(Me)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    ''' <summary>
    ''' State 0 disables the toolbar buttons, state 1 passes them to GctlSetVisEnab with False, and
    ''' state 2 only sets nStato to 1. In every case the two lines after the Select leave
    ''' pnModelliReg and tsGriglie visible.
    ''' </summary>
    Public Sub SetStato(ByVal nStato As Integer)
        Try

            Select Case nStato
                Case 0
                    oCleMrfp.nStato = 0
                    tlbSalva.Enabled = False
                    tlbRipristina.Enabled = False
                    tlbCancella.Enabled = False
                    tlbZoom.Enabled = False
                    tlbRecAggiorna.Enabled = False
                    tlbRecRipristina.Enabled = False
                    tlbPrimo.Enabled = False
                    tlbPrecedente.Enabled = False
                    tlbSuccessivo.Enabled = False
                    tlbUltimo.Enabled = False
                    tlbDuplica.Enabled = False
                    tlbCancellaRiga.Enabled = False

                    pnModelliReg.Visible = False

                Case 1
                    oCleMrfp.nStato = 1
                    GctlSetVisEnab(tlbSalva, False)
                    GctlSetVisEnab(tlbRipristina, False)
                    GctlSetVisEnab(tlbCancella, False)
                    GctlSetVisEnab(tlbZoom, False)
                    GctlSetVisEnab(tlbRecAggiorna, False)
                    GctlSetVisEnab(tlbRecRipristina, False)
                    GctlSetVisEnab(tlbPrimo, False)
                    GctlSetVisEnab(tlbPrecedente, False)
                    GctlSetVisEnab(tlbSuccessivo, False)
                    GctlSetVisEnab(tlbUltimo, False)
                    GctlSetVisEnab(tlbDuplica, False)
                    GctlSetVisEnab(tlbCancellaRiga, False)
                    GctlSetVisEnab(tsGriglie, False)

                    pnModelliReg.Visible = False

                Case 2
                    oCleMrfp.nStato = 1
            End Select

            pnModelliReg.Visible = True
            tsGriglie.Visible = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    ''' <summary>
    ''' Typing in the search box and toggling the validity checkbox both rerun the same filter, so
    ''' the two conditions are always applied together.
    ''' </summary>
    Private Sub edLista_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edLista.ValidatedAndChanged
        Try
            FiltraModelli()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    ''' <summary>
    ''' Runs the search condition on the full header table, then turns the matching rows into an IN
    ''' list of codes that becomes the binding-source filter. For example, a text of ab matching
    ''' codes 3 and 7 in a numeric column gives tb_codmodello IN (3,7). Codes in a column of type S
    ''' are quoted with CStrSQL instead.
    ''' </summary>
    Public Sub FiltraModelli()
        Dim strFilter As String = ""
        Dim dra() As DataRow = Nothing
        Dim i As Integer = 0
        Dim nomecol As String = "tb_codmodello"
        Dim nomedescr As String = "tb_descrmodello"
        Dim strFiltroVariabile As String = ""
        Try
            If edLista.Text <> "" Then
                ' The * on both sides makes the text match anywhere in the description.
                strFiltroVariabile = nomedescr & " like " & CStrSQL("*" & edLista.Text & "*")
            End If
            If edSoloValidi.Checked Then
                If strFiltroVariabile <> "" Then strFiltroVariabile = strFiltroVariabile & " AND "
                ' A model is valid today when tb_dtinival is on or before today and tb_dtfinval is
                ' on or after today.
                strFiltroVariabile = strFiltroVariabile & " tb_dtinival<=" & CDataSQL(Now.ToShortDateString) & _
                                        "  and tb_dtfinval >=" & CDataSQL(Now.ToShortDateString)
            End If
            ' With no conditions, clearing the filter shows every model again.
            If strFiltroVariabile = "" Then
                'Elimino lfiltro
                dcModelli.Filter = ""
            Else
                dra = dsMrfp.Tables(oCleMrfp.strTabModelli).Select(strFiltroVariabile)

                ' When nothing matches, a message is shown and the filter is cleared, so the full
                ' list is shown instead of an empty grid.
                If dra.Length = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 131218720457904857, "La ricerca non ha restituito nessun risultato"))
                    dcModelli.Filter = ""
                    Exit Sub
                End If

                strFilter = nomecol & " IN ("
                For i = 0 To dra.Length - 1
                    If CType(grvLista.Columns(nomecol), NTSGridColumn).NTSTipoColonna = "S" Then
                        strFilter = strFilter & CStrSQL(dra(i).Item(nomecol)) & ","
                    Else
                        strFilter = strFilter & NTSCStr(dra(i).Item(nomecol)) & ","
                    End If
                Next
                ' Drops the trailing comma; at least one code is always present, because the empty
                ' case returned earlier.
                strFilter = strFilter.Substring(0, strFilter.Length - 1) & ")"

                dcModelli.Filter = strFilter

                'Riposiziono l'indice sulla griglia
                grvLista.NTSMoveFirstRowColunn()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub edSoloValidi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSoloValidi.CheckedChanged
        Try
            FiltraModelli()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub edtb_codmodello_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtb_codmodello.ValidatedAndChanged

    End Sub

    ''' <summary>
    ''' The label is cleared first, so it stays empty unless oCleMrfp.dttCauc exists and has at
    ''' least one row; only the first row's description is shown.
    ''' </summary>
    Private Sub edtb_causale_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtb_causale.ValidatedAndChanged
        Try

            lbtb_causale.Text = ""
            If oCleMrfp.dttCauc Is Nothing Then Exit Sub
            If oCleMrfp.dttCauc.Rows.Count = 0 Then Exit Sub

            lbtb_causale.Text = NTSCStr(oCleMrfp.dttCauc.Rows(0).Item("tb_descauc"))

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    'la funzione comunica se si è cambiato qualcosa nei modelli
    Public Function CheckModificheModelli() As Boolean
        ' Checks the four tables in order and returns True at the first one with pending changes.
        ' If none has any, the end of the function is reached and the default False is returned.
        Try
            If CheckModifiche(dsMrfp.Tables(oCleMrfp.strTabModelli), oCleMrfp.strTabModelli) Then Return True
            If CheckModifiche(dsMrfp.Tables(oCleMrfp.strTabIva), oCleMrfp.strTabIva) Then Return True
            If CheckModifiche(dsMrfp.Tables(oCleMrfp.strTabContropartite), oCleMrfp.strTabContropartite) Then Return True
            If CheckModifiche(dsMrfp.Tables(oCleMrfp.strTabFornitori), oCleMrfp.strTabFornitori) Then Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Reports pending changes by row state: any added, modified or deleted row gives True. Deleted
    ''' rows count even though they are no longer shown in the grids. After AcceptChanges all three
    ''' selections are empty.
    ''' </summary>
    Private Function CheckModifiche(ByVal dttTemp As DataTable, ByVal pNomeTab As String) As Boolean
        Dim dttChanges As New DataTable
        Try

            If dttTemp.Select("", "", DataViewRowState.Added).Length > 0 Then
                Return True
            End If

            If dttTemp.Select("", "", DataViewRowState.ModifiedCurrent).Length > 0 Then
                Return True
            End If

            If dttTemp.Select("", "", DataViewRowState.Deleted).Length > 0 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dttChanges.Clear()
            dttChanges.Dispose()
        End Try
    End Function

End Class
