' Validates and saves a model header together with its three child grids (IVA rows, contropartite
' and fornitori), and handles creating, duplicating and reverting models. Grid row-update events
' call a per-grid check and cancel the commit when it fails. The Salva* methods push the last
' edited value into the row, run the same check, and only then delegate the write to oCleMrfp.
' CheckContropartite is shared by the header check and the contropartite row check, so both apply
' the same totals rules. Every function catches exceptions into GestErr, and a Boolean function
' that leaves through the Catch returns False, VB's default.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports System.Xml.XPath
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid

Imports SytaVan.CLN__STD
Imports SytaVan.CLC__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLU_STRINGS

Imports DevExpress.LookAndFeel

Imports calendar_hhz
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base


Partial Public Class FRMQQMRFP
    Inherits FRM__CHIL

    ''' <summary>
    ''' Moving to another model row reloads the child grids for it. This is skipped while bDelete is
    ''' set, so a deletion in progress does not trigger a reload.
    ''' </summary>
    Private Sub grvLista_NTSRowColChange(ByVal sender As Object, ByRef e As NTSRowColChangeEventArgs) Handles grvLista.NTSRowColChange
        Try
            If bDelete = False Then CaricaGriglie()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Setting e.Allow to False cancels the commit, so the user stays on the contropartita row
    ''' until TestPreControPartite passes.
    ''' </summary>
    Private Sub grvContro_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvContro.NTSBeforeRowUpdate
        Try
            If TestPreControPartite() = False Then e.Allow = False
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Unchanged header rows pass through at once. For a changed row, the result of
    ''' CheckModificheModelli is kept in bEdit, and a True result blocks the row update.
    ''' </summary>
    Private Sub grvLista_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvLista.NTSBeforeRowUpdate
        Try
            If oCleMrfp.RecordIsChanged = False Then
                Exit Sub
            End If
            bEdit = CheckModificheModelli()

            If bEdit = True Then
                e.Allow = False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and the first failure shows its message and returns False.
    ''' Example: causale 0 with an empty IVA table reports only the causale error. The later checks
    ''' (IVA rows, automatic-registration rules, contropartite, dates) run only once the earlier
    ''' ones pass.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        Try
            If NTSCInt(edtb_causale.Text) = 0 Then
                oApp.MsgBoxInfo("Attenzione! Causale non valorizzata " & vbCrLf & "Impossibile Salvare")
                Return False
            End If
            If NTSCStr(edtb_tipodocbus.SelectedValue).Trim = "" Then
                oApp.MsgBoxInfo("Attenzione! Tipo doc non valorizzato" & vbCrLf & "Impossibile Salvare")
                Return False
            End If
            If NTSCInt(edtb_tipocontrop.SelectedValue) = 0 Then
                oApp.MsgBoxInfo("Tipo Contropartita non valorizzato" & vbCrLf & "Impossibile Salvare")
                Return False
            End If
            ' Select with an empty filter returns the table's current rows, which leaves out
            ' deleted rows. A model whose IVA rows were all deleted therefore fails here.
            If dsMrfp.Tables(oCleMrfp.strTabIva).Select("").Length = 0 Then
                oApp.MsgBoxInfo("Attenzione! E' obbligatorio almeno un codice iva" & vbCrLf & "Impossibile Salvare")
                Return False
            End If
            If edtb_regauto.Checked = True Then
                ' A natura operazione counts as missing when mi_flcee is empty or a single space.
                If dsMrfp.Tables(oCleMrfp.strTabIva).Select("mi_flcee=' ' OR mi_flcee='' ", "").Length > 0 Then
                    oApp.MsgBoxInfo("Attenzione! Nel caso di registrazione automatica è obbligatoria la natura operazione" & vbCrLf & "Impossibile Salvare")
                    Return False
                End If
                ' TestPreSalvaCausale reads row 0 of oCleMrfp.dttCauc, so that table must already
                ' hold the selected causale. If it is empty, the exception goes to GestErr and the
                ' save is refused.
                If TestPreSalvaCausale() = False Then Return False
                If dsMrfp.Tables(oCleMrfp.strTabIva).Select("mi_natura='N6'").Length > 0 Then
                    oApp.MsgBoxInfo("Attenzione! Con la registrazione automatica non è possibile avere righe con natura N6" & vbCrLf & "Impossibile Salvare")
                    Return False
                End If
            End If

            If CheckContropartite() = False Then
                Return False
            End If

            ' Only a start date later than the end date fails, so a model valid for a single day,
            ' with equal dates, is accepted.
            If NTSCDate(edtb_dtinival.Text) > NTSCDate(edtb_dtfinval.Text) Then
                oApp.MsgBoxInfo("Attenzione! Date Validità non corrette" & vbCrLf & "Impossibile Salvare")
                Return False
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Contropartita types 2 and 3 need at least one row. With automatic registration on, these
    ''' types also need percentages summing to exactly 100, at most one row above 0% for type 2, and
    ''' no row above 0% whose account oCleMrfp rejects. Example: rows at 60 and 40 pass for type 3
    ''' but fail for type 2, because nCount is 2.
    ''' </summary>
    Public Overridable Function CheckContropartite() As Boolean
        Dim drr() As DataRow
        Dim nCount As Integer = 0
        Dim g As New CLEGROUPBY
        Try
            Select Case NTSCInt(edtb_tipocontrop.SelectedValue)
                Case 2, 3 'Singola Contropartita o valida per Singola Fattura o Differenziata
                    drr = dsMrfp.Tables(oCleMrfp.strTabContropartite).Select("")
                    If drr.Length = 0 Then
                        oApp.MsgBoxInfo("Attenzione! E' obbligatorio inserire almeno una contropartita di default" & vbCrLf & "Impossibile Salvare")
                        Return False
                    End If
            End Select
            If edtb_regauto.Checked = True Then
                Select Case NTSCInt(edtb_tipocontrop.SelectedValue)
                    Case 2, 3
                        ' Only rows with a positive percentage are counted and account-checked.
                        ' Rows at 0% are ignored by the type 2 limit and by the account check.
                        drr = dsMrfp.Tables(oCleMrfp.strTabContropartite).Select("mc_percentuale>0")
                        nCount = drr.Length
                        ' The sum runs over all current rows, so 0% rows do not change it. With
                        ' regauto on, 99.5 or 100.5 fails, since the test is an exact comparison
                        ' with 100.
                        If NTSCDec(dsMrfp.Tables(oCleMrfp.strTabContropartite).Compute("Sum(mc_percentuale) ", "")) <> 100 Then
                            oApp.MsgBoxErr("Attenzione! La somma delle percentuali delle contropartite deve essere 100%" & vbCrLf & "Impossibile Salvare")
                            Return False
                        End If
                        If NTSCInt(edtb_tipocontrop.SelectedValue) = 2 And nCount > 1 Then
                            oApp.MsgBoxErr("Attenzione! E' possibile avere solo una contropartita impostando la tipologia corrente di contropartita" & vbCrLf & "Impossibile Salvare")
                            Return False
                        End If
                        For Each drF As DataRow In drr
                            If oCleMrfp.CheckContropartitaNonValida(NTSCInt(drF("mc_codcontocontr"))) = True Then
                                oApp.MsgBoxErr("Attenzione! Con la registrazione automatica attiva non è consentito avere il conto: " & NTSCInt(drF("mc_codcontocontr")).ToString & vbCrLf & "Impossibile Salvare")
                                Return False
                            End If

                        Next
                End Select
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function


    ''' <summary>
    ''' Only the grid's current row is validated. An empty grid, or one with no current row, passes
    ''' so that an untouched grid does not block saving.
    ''' </summary>
    Public Overridable Function TestPreSalvaIva() As Boolean
        Try

            If grvIva.RowCount = 0 Then
                Return True
            End If
            If grvIva.NTSGetCurrentDataRow() Is Nothing Then Return True

            If NTSCInt(grvIva.NTSGetCurrentDataRow().Item("mi_codiva")) = 0 Then
                oApp.MsgBoxInfo("Iva non valorizzata")
                Return False
            End If
            If NTSCInt(grvIva.NTSGetCurrentDataRow().Item("mi_codiva")) <> 0 Then
                ' The duplicate key is modello + aliquota + natura + riferimento normativo, not
                ' the IVA code. The current row matches its own filter, so a count above 1 means
                ' another row shares the key. CDblSQL and CStrSQL format the values as filter
                ' literals.
                If dsMrfp.Tables(oCleMrfp.strTabIva).Select("mi_codmodello=" & NTSCInt(grvIva.NTSGetCurrentDataRow().Item("mi_codmodello")) & " AND mi_aliqiva=" & CDblSQL(NTSCDec(grvIva.NTSGetCurrentDataRow().Item("mi_aliqiva"))) & " AND mi_natura=" & CStrSQL(grvIva.NTSGetCurrentDataRow().Item("mi_natura")) & " AND mi_rifnormativo=" & CStrSQL(grvIva.NTSGetCurrentDataRow().Item("mi_rifnormativo"))).Length > 1 Then
                    oApp.MsgBoxErr("Attenzione Esiste già un record con lo stesso Codice iva/Natura/Riferimento Normativo" & vbCrLf & "Impossibile Salvare")
                    Return False
                End If
            End If
            If edtb_regauto.Checked = True Then
                ' With automatic registration on, each IVA row needs a natura operazione
                ' (mi_flcee). This repeats per row the table-wide rule in TestPreSalva.
                If NTSCStr(grvIva.NTSGetCurrentDataRow().Item("mi_flcee")) = "" Then
                    oApp.MsgBoxInfo("Attenzione è obbligatorio impostare una natura operazione " & vbCrLf & "Impossibile Salvare")
                    Return False
                End If
            End If
            ' A rate of 0 is allowed only with a natura. Example: aliquota 0 with natura blank
            ' fails, while aliquota 0 with natura N2 passes this check.
            If NTSCDec(grvIva.NTSGetCurrentDataRow().Item("mi_aliqiva")) = 0 And NTSCStr(grvIva.NTSGetCurrentDataRow().Item("mi_natura")).Trim = "" Then
                oApp.MsgBoxInfo("Con aliquota a 0 è necessario indicare una natura")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' A contropartita account of 0 is accepted only for contropartita type 1. Duplicates are
    ''' detected on modello + account, counting the current row itself.
    ''' </summary>
    Public Overridable Function TestPreControPartite() As Boolean
        Try

            If grvContro.RowCount = 0 Then
                Return True
            End If
            If grvContro.NTSGetCurrentDataRow() Is Nothing Then Return True
            If NTSCInt(grvContro.NTSGetCurrentDataRow().Item("mc_codcontocontr")) = 0 And NTSCInt(edtb_tipocontrop.SelectedValue) <> 1 Then
                oApp.MsgBoxInfo("Contropartita non valida")
                Return False
            End If
            If dsMrfp.Tables(oCleMrfp.strTabContropartite).Select("mc_codmodello=" & NTSCInt(grvContro.NTSGetCurrentDataRow().Item("mc_codmodello")) & " AND mc_codcontocontr=" & NTSCInt(grvContro.NTSGetCurrentDataRow().Item("mc_codcontocontr"))).Length > 1 Then
                oApp.MsgBoxErr("Attenzione Esiste già un record con stesso  codice conto" & vbCrLf & "Impossibile Salvare")
                Return False
            End If

            ' The table-wide totals rules run on every row commit. With automatic registration on,
            ' the percentages must already add up to 100 when any single row is committed.
            If CheckContropartite() = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' The current fornitore row must have an account, and both of its dates must fall inside the
    ''' model's validity range, inclusive. Its start must not be after its end, and the row must not
    ''' repeat modello + account. Example: with a model valid 01/01–31/12, a row running 15/03 to
    ''' 31/01 of the following year fails on its end date.
    ''' </summary>
    Public Overridable Function TestPreSalvaFornitori() As Boolean
        Dim nmodello As Integer = 0
        Try

            If grvFornitori.RowCount = 0 Then
                Return True
            End If
            If grvFornitori.NTSGetCurrentDataRow() Is Nothing Then Return True

            If NTSCInt(grvFornitori.NTSGetCurrentDataRow().Item("mf_codconto")) = 0 Then
                oApp.MsgBoxInfo("Fornitore non valido")
                Return False
            End If

            If NTSCDate(grvFornitori.NTSGetCurrentDataRow().Item("mf_dtinival")) > NTSCDate(edtb_dtfinval.Text) Or NTSCDate(grvFornitori.NTSGetCurrentDataRow().Item("mf_dtinival")) < NTSCDate(edtb_dtinival.Text) Then
                oApp.MsgBoxInfo("Le date di validità devono essere comprese nell'intervallo di validità del modello")
                Return False
            End If

            If NTSCDate(grvFornitori.NTSGetCurrentDataRow().Item("mf_dtfinval")) > NTSCDate(edtb_dtfinval.Text) Or NTSCDate(grvFornitori.NTSGetCurrentDataRow().Item("mf_dtfinval")) < NTSCDate(edtb_dtinival.Text) Then
                oApp.MsgBoxInfo("Le date di validità devono essere comprese nell'intervallo di validità del modello")
                Return False
            End If
            If NTSCDate(grvFornitori.NTSGetCurrentDataRow().Item("mf_dtinival")) > NTSCDate(grvFornitori.NTSGetCurrentDataRow().Item("mf_dtfinval")) Then
                oApp.MsgBoxInfo("La data di inizio deve essere precedente alla data di fine")
                Return False
            End If
            If dsMrfp.Tables(oCleMrfp.strTabFornitori).Select("mf_codmodello=" & NTSCInt(grvFornitori.NTSGetCurrentDataRow().Item("mf_codmodello")) & " AND mf_codconto=" & NTSCInt(grvFornitori.NTSGetCurrentDataRow().Item("mf_codconto"))).Length > 1 Then
                oApp.MsgBoxErr("Attenzione Esiste già un record con stesso  codice fornitore" & vbCrLf & "Impossibile Salvare")
                Return False
            End If
            ' Only rows flagged "S" as default are checked against other defaults. The check
            ' receives the fornitore, the model, the row's date range and the document type, and
            ' nmodello is kept so the message can show it.
            If NTSCStr(grvFornitori.NTSGetCurrentDataRow().Item("mf_default")).ToUpper = "S" Then
                nmodello = NTSCInt(grvFornitori.NTSGetCurrentDataRow().Item("mf_codmodello"))
                If oCleMrfp.CheckFornitoreDefaultPresente(NTSCInt(grvFornitori.NTSGetCurrentDataRow().Item("mf_codconto")), nmodello, NTSCDate(grvFornitori.NTSGetCurrentDataRow().Item("mf_dtinival")), NTSCDate(grvFornitori.NTSGetCurrentDataRow().Item("mf_dtfinval")), NTSCStr(edtb_tipodocbus.SelectedValue)) = True Then
                    oApp.MsgBoxErr("Impossibile impostare questo fornitore col check di default perchè ha già un default sul modello : " & nmodello & vbCrLf & "Impossibile Salvare")
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
    ''' <summary>
    ''' Both tests read the first row of dttCauc. A causale with the ritenute flag "S" or movement
    ''' type "E" is refused when automatic registration is on.
    ''' </summary>
    Public Overridable Function TestPreSalvaCausale() As Boolean
        Try
            If NTSCStr(oCleMrfp.dttCauc.Rows(0).Item("tb_flriten")).ToUpper = "S" Then
                oApp.MsgBoxInfo("Attenzione! Attivando la registrazione automatica non è possibile utilizzare le causali con attivo flag 'Entra nelle ritenute'")
                Return False
            End If
            If NTSCStr(oCleMrfp.dttCauc.Rows(0).Item("tb_tipmov")).ToUpper = "E" Then
                oApp.MsgBoxInfo("Attenzione! Attivando la registrazione automatica non è possibile utilizzare le causali di questo tipo (Reverse/Rottami)")
                Return False
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' ValidaLastControl runs first so that a value still in an open editor reaches the row before
    ''' TestPreSalvaFornitori reads it. SalvaIva and SalvaContropartite follow the same order.
    ''' </summary>
    Public Overridable Function SalvaFornitori() As Boolean
        Try
            ValidaLastControl()
            If TestPreSalvaFornitori() = False Then Return False
            Return oCleMrfp.SalvaFornitori
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function SalvaIva() As Boolean
        Try
            ValidaLastControl()
            If TestPreSalvaIva() = False Then Return False
            Return oCleMrfp.SalvaIva
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
    Public Overridable Function SalvaContropartite() As Boolean
        Try
            ValidaLastControl()
            If TestPreControPartite() = False Then Return False
            Return oCleMrfp.SalvaContropartite
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' The new model number comes from LegNuma for the "MF" series and is then committed through
    ''' AggNuma, whose return value is used as the code. After the copy the model list is reloaded,
    ''' and nProgr is reused for the result of Find, so the cursor moves only when the new code is
    ''' found (index of 0 or more).
    ''' </summary>
    Public Overridable Function DuplicaModello() As Boolean
        Try
            Dim nProgr As Integer = 0
            nProgr = oCleMrfp.ocldBase.LegNuma(DittaCorrente.ToString, "MF", " ", 0, True)
            nProgr = oCleMrfp.ocldBase.AggNuma(DittaCorrente, "MF", " ", 0, nProgr, True, True, "", Nothing)
            If oCleMrfp.DuplicaModello(NTSCInt(edtb_codmodello.Text), nProgr) = True Then
                CaricaModelli()
                nProgr = dcModelli.Find("tb_codmodello", nProgr)
                If nProgr >= 0 Then
                    dcModelli.Position = nProgr
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Adds a header row, moves the binding to it, assigns a number and sets the form to state 1.
    ''' When bDuplica is set with a source code above 0, the source header's fields are copied, the
    ''' header is saved, and only then are the child grids copied under the new code. A missing
    ''' source row returns False before any save.
    ''' </summary>
    Public Overridable Function NuovoModello(ByVal pCodModelloOrigine As Integer) As Boolean
        Dim strCol As String = ""
        Dim dr() As DataRow
        Dim iLeg As Integer = 0
        Try

            bNew = True

            oCleMrfp.NuovoModello()
            dcModelli.MoveLast()

            NuovoNumeroModello()

            SetStato(1)  'Aggiunta
            pnModelliReg.Visible = True
            GctlApplicaDefaultValue(False)

            If bDuplica = True And pCodModelloOrigine > 0 Then 'E' una duplica
                If dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count > 0 Then
                    dr = dsMrfp.Tables(oCleMrfp.strTabModelli).Select("tb_codmodello = " & pCodModelloOrigine)
                    If dr.Length = 0 Then Return False
                Else
                    Return False
                End If
                ' The new row is reached through dcModelli.Position used as a table row index, so
                ' this relies on that position matching the row just added by MoveLast.
                dsMrfp.Tables(oCleMrfp.strTabModelli).Rows(dcModelli.Position).Item("tb_codmodello") = NTSCInt(edtb_codmodello.Text)
                dsMrfp.Tables(oCleMrfp.strTabModelli).Rows(dcModelli.Position).Item("tb_operat") = oApp.User.Nome
                dsMrfp.Tables(oCleMrfp.strTabModelli).Rows(dcModelli.Position).Item("tb_ultagg") = Now.ToString
                For iLeg = 0 To dsMrfp.Tables(oCleMrfp.strTabModelli).Columns.Count - 1
                    strCol = dsMrfp.Tables(oCleMrfp.strTabModelli).Columns(iLeg).ColumnName.ToUpper
                    ' The code, regauto, operator and last-update columns are not copied. The copy
                    ' therefore keeps its own number, the default regauto value and the current
                    ' user and time set just above.
                    If strCol = "tb_codmodello".ToUpper Or strCol = "tb_regauto".ToUpper Or strCol = "tb_operat".ToUpper Or strCol = "tb_ultagg".ToUpper Then
                        'Non fare niente
                    Else
                        dsMrfp.Tables(oCleMrfp.strTabModelli).Rows(dcModelli.Position).Item(strCol) = dr(0).Item(strCol)
                    End If
                Next

                If Salva(True) = False Then
                    oApp.MsgBoxErr("Errore nella duplicazione testata")
                    Return False
                End If
                If oCleMrfp.DuplicaModello(pCodModelloOrigine, NTSCInt(edtb_codmodello.Text)) = False Then
                    oApp.MsgBoxErr("Errore nella duplicazione griglie")
                    Return False
                End If
            End If

            Bindcontrols()
            CaricaGriglie()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' When nothing has changed, True is returned without asking. bDaSalva skips the confirmation
    ''' and counts as Yes. Because Finally clears bDaSalva, a caller must set it again before each
    ''' call that should not prompt.
    ''' </summary>
    Public Overridable Function Ripristina() As Boolean
        Dim drr As DialogResult
        Dim bRitorno As Boolean = False
        Try
            ValidaLastControl()
            If oCleMrfp.bHasChanges = False And CheckModificheModelli() = False Then Return True
            If bDaSalva = False Then
                drr = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128491173732187300, "Ripristinare le modifiche apportate?"))
            Else
                drr = Windows.Forms.DialogResult.Yes
            End If
            Select Case drr
                Case Windows.Forms.DialogResult.Yes
                    ' When the only model row is a newly added one, the bindings are detached
                    ' before the revert. Afterwards a new record is started and the bindings are
                    ' restored, so the form is not left bound to an empty table.
                    If dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count = 1 And dsMrfp.Tables(oCleMrfp.strTabModelli).Rows(0).RowState = DataRowState.Added Then
                        bRitorno = True
                        NTSFormClearDataBinding(Me)
                    End If
                    oCleMrfp.Ripristina(dcModelli.Position, dcModelli.Filter)
                    If bRitorno = True Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcModelli, Me)
                        bRitorno = False
                    End If
                    CaricaGriglie()
                    Return True
                Case Windows.Forms.DialogResult.No
                    Return False
            End Select
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            bDaSalva = False
        End Try
    End Function

    ''' <summary>
    ''' Reverts only the current row of whichever grid has focus. The Before call may ask the user,
    ''' controlled by pDomanda, and can cancel. The row is found by applying the view's filter and
    ''' indexing it with the binding position, so that order must match the grid's. Finally clears
    ''' the change flag and bDaSalva even when no grid has focus.
    ''' </summary>
    Public Overridable Function RipristinaGriglie(ByVal pDomanda As Boolean) As Boolean
        Try
            If grIva.IsFocused = True Then
                If grvIva.NTSRipristinaRigaCorrenteBefore(dcIva, pDomanda) = False Then Return False
                If pDomanda = True Then oCleMrfp.dsShared.Tables("HHNTSPJ_FEPA_MODELLI_IVA").Select(dcIva.Filter)(dcIva.Position).RejectChanges()
                If grvIva.NTSGetCurrentDataRow() Is Nothing = False Then grvIva.NTSRipristinaRigaCorrenteAfter()
            ElseIf grContro.IsFocused = True Then
                If grvContro.NTSRipristinaRigaCorrenteBefore(dcControp, pDomanda) = False Then Return False
                If pDomanda = True Then oCleMrfp.dsShared.Tables("HHNTSPJ_FEPA_MODELLI_CONTROP").Select(dcControp.Filter)(dcControp.Position).RejectChanges()
                If grvContro.NTSGetCurrentDataRow() Is Nothing = False Then grvContro.NTSRipristinaRigaCorrenteAfter()
            ElseIf grFornitori.IsFocused = True Then
                If grvFornitori.NTSRipristinaRigaCorrenteBefore(dcFornitori, pDomanda) = False Then Return False
                If pDomanda = True Then oCleMrfp.dsShared.Tables("HHNTSPJ_FEPA_ModelliFornitori").Select(dcFornitori.Filter)(dcFornitori.Position).RejectChanges()
                If grvFornitori.NTSGetCurrentDataRow() Is Nothing = False Then grvFornitori.NTSRipristinaRigaCorrenteAfter()
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            oCleMrfp.bHasChanges = False
            bDaSalva = False
        End Try
    End Function

End Class
