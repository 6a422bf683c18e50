' Runs a processing job over a chosen document family (orders and commitments, warehouse documents
' or CRM offers), filtered by document type and by date, series and number ranges, through a
' CLEHHAMAS entity. Init creates and initializes the entity and routes its RemoteEvent to
' GestisciEventiEntity, so it must run before the form loads. Load then fills the controls and
' runs Init_BusinessFile and VerificaComponentiBf, and the form closes if either refuses. Picking
' a family rebuilds the type list, and the Elabora button validates the ranges and passes a
' CLDHHAMAS.structFiltri to the entity, which reports back through its progress-bar events. When
' the application runs in batch mode with start parameters, the first activation runs StartBatch
' out of sight and closes the form.
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class FRMHHAMAS
    Inherits FRM__CHIL

    ''' <summary>
    ''' Keeps the parameter object the caller passed to Init.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on the progress-bar handlers bind to it, while
    ''' RemoteEvent is attached by hand in Init.
    ''' </summary>
    Public WithEvents oClehhAmas As CLEHHAMAS

#Region "Initializes"

    ''' <summary>
    ''' Returns False if the entity cannot be created or its Init fails, and the error message is
    ''' shown only for the creation failure; the caller should not show the form in that case.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company, which later becomes
        ' codditt in every filter built by this form.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        ' Set after InitializeComponent, so the designer size becomes the smallest size the user
        ' can shrink the form to.
        Me.MinimumSize = Me.Size

        Dim bRet As Boolean
        Dim sErrore As String = ""
        Dim oTmp As Object = Nothing

        ' The entity is created dynamically by library and class name; on failure the returned
        ' error text is shown between pipe characters.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNHHAMAS", "BEHHAMAS", oTmp, sErrore, False, "", "") Then
            oApp.MsgBoxErr("ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErrore & "|")
            bRet = False
        Else

            oClehhAmas = CType(oTmp, CLEHHAMAS)

            ' The handler is attached before the entity's Init, so any RemoteEvent raised during
            ' initialization already reaches this form.
            AddHandler oClehhAmas.RemoteEvent, AddressOf GestisciEventiEntity

            If Not oClehhAmas.Init(oApp, oScript, oMenu.oCleComm, "*", False, "", "") Then
                bRet = False
            Else

                oClehhAmas.FormChiamante = Me

                bRet = True
            End If

        End If

        Init = bRet

    End Function

    Public Overridable Sub InitControls()

        Dim dt As New DataTable

        Try

            ' Icon loading has its own empty Catch, so a missing image leaves the button without a
            ' glyph instead of aborting the rest of the setup.
            Try
                Me.Cursor = Cursors.WaitCursor

                Me.tlbElabora.GlyphPath = oApp.ChildImageDir & "\Elabora.png"
                Me.tlbGuida.GlyphPath = oApp.ChildImageDir & "\Help.png"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\Exit.png"
            Catch ex As Exception

            End Try

            ' The codes O, D and C are the values cmbOggetto_SelectedIndexChanged switches on and
            ' the object type Elabora passes to the entity.
            dt = New DataTable
            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))
            dt.Rows.Add(New Object() {"O", "IMPEGNI/ORDINI"})
            dt.Rows.Add(New Object() {"D", "DOCUMENTI DI MAGAZZINO"})
            dt.Rows.Add(New Object() {"C", "OFFERTE CRM"})
            dt.AcceptChanges()

            Me.cmbOggetto.DataSource = dt
            Me.cmbOggetto.ValueMember = "cod"
            Me.cmbOggetto.DisplayMember = "val"

            Me.edDaData.NTSSetParam(oMenu, "Da data", False)
            Me.edAData.NTSSetParam(oMenu, "A data", False)

            Me.edDaSerie.NTSSetParam(oMenu, "Da serie", 3)
            Me.edASerie.NTSSetParam(oMenu, "A serie", 3)

            ' Number editors are bounded to 0 through 999999999, which stays within Integer range
            ' for the NTSCInt conversions in Elabora and TestPreElabora.
            Me.edDaNumero.NTSSetParam(oMenu, "Da numero", "0", 9, Decimal.Zero, CDec(999999999))
            Me.edANumero.NTSSetParam(oMenu, "A numero", "0", 9, Decimal.Zero, CDec(999999999))
            ' The script hook runs after the standard setup, so a script sees the controls already
            ' configured.
            NTSScriptExec("InitControls", Me, Nothing)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Only the event type "hhntsp_apri_file_sbc" is handled here, opening the file named in
    ''' e.Message; every other type goes to the base form.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As System.Object, ByRef e As SytaVan.NTSEventArgs)

        Try

            Select Case e.TipoEvento

                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)


                Case Else
                    MyBase.GestisciEventiEntity(sender, e)

            End Select

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMHHAMAS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Cursor = Cursors.WaitCursor

            Me.InitControls()
            NTSCorreggiTabIndex(Me)
            GctlSetRoules()

            ' If the business file cannot be initialized the form closes, and Exit Sub stops the
            ' version check from running on a closing form.
            If Not oClehhAmas.Init_BusinessFile() Then
                Me.Close()
                Exit Sub
            End If

            If Not Me.VerificaComponentiBf() Then
                Me.Close()
                Exit Sub
            End If


        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Calls the entity's database update and then checks this assembly's name and version; it
    ''' returns False only when the check succeeds and also sets bFermaProcedura.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean

        Dim iDocDaAssegnare As Integer = 0
        Dim iDocDaCreare As Integer = 0

        Dim sNomeDll As String = GetType(FRMHHAMAS).Assembly.GetName.Name
        Dim sVersioneDll As String = GetType(FRMHHAMAS).Assembly.GetName.Version.ToString
        Dim sErrore As String = ""

        Call oClehhAmas.AggiornaDatabaseBusiness(iDocDaAssegnare, iDocDaCreare)

        Dim bFermaProcedura As Boolean

        ' Because of AndAlso, a check that returns False without the stop flag still lets the form
        ' continue.
        If oClehhAmas.VerificaVersioneDll(sNomeDll, sVersioneDll, sErrore, bFermaProcedura) AndAlso bFermaProcedura Then
            Return False
        End If

        Return True

    End Function

#Region "tlb"
    Public Overridable Sub tlbGuida_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is opened by sending an F1 keystroke, so the form's normal F1 handling does the
        ' work.
        Call SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Call Me.Close()
    End Sub
#End Region

#Region "Form"
    ''' <summary>
    ''' Rebuilds the type list for the chosen family; for example choosing C leaves a single entry
    ''' "!" (Offerte), and a value matching no case leaves the list empty.
    ''' </summary>
    Public Overridable Sub cmbOggetto_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbOggetto.SelectedIndexChanged

        Dim dt As New DataTable

        Try

            dt = New DataTable
            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))


            Select Case Me.cmbOggetto.SelectedValue
                Case "O"
                    dt.Rows.Add(New Object() {"R", "Impegno cliente"})
                    dt.Rows.Add(New Object() {"O", "Ordine fornitore"})
                    dt.Rows.Add(New Object() {"H", "Ordine di produzione"})
                    dt.Rows.Add(New Object() {"X", "Impegno Trasferimento"})
                    dt.Rows.Add(New Object() {"Q", "Preventivo"})
                    dt.Rows.Add(New Object() {"#", "Impegno di commessa"})
                    dt.Rows.Add(New Object() {"V", "Impegno cliente aperto"})
                    dt.Rows.Add(New Object() {"$", "Ordine fornitore aperto"})

                Case "D"
                    dt.Rows.Add(New Object() {"A", "Fattura Imm. emessa"})
                    dt.Rows.Add(New Object() {"D", "Fattura Differita emesse"})
                    dt.Rows.Add(New Object() {"B", "DDT emesso"})
                    dt.Rows.Add(New Object() {"C", "Corrispettivo emesso"})
                    dt.Rows.Add(New Object() {"E", "Nota di Addeb. emessa"})
                    dt.Rows.Add(New Object() {"F", "Ric.Fiscale Emessa"})
                    dt.Rows.Add(New Object() {"I", "Riemissione Ric.Fiscali"})
                    dt.Rows.Add(New Object() {"J", "Nota Accr. ricevuta"})
                    dt.Rows.Add(New Object() {"L", "Fattura Imm. ricevuta"})
                    dt.Rows.Add(New Object() {"K", "Fattura Differita ricevuta"})
                    dt.Rows.Add(New Object() {"M", "DDT ricevuto"})
                    dt.Rows.Add(New Object() {"N", "Nota Accr. emessa"})
                    dt.Rows.Add(New Object() {"S", "Fatt.Ric.Fisc. Emessa"})
                    dt.Rows.Add(New Object() {"T", "Carico da produzione"})
                    dt.Rows.Add(New Object() {"W", "Nota di prelievo"})
                    dt.Rows.Add(New Object() {"Z", "Bolla di mov. interna"})
                    dt.Rows.Add(New Object() {"P", "Fatt/Ric. fiscale diff. emessa"})
                    dt.Rows.Add(New Object() {"£", "Nota Accr. differita emessa"})
                    dt.Rows.Add(New Object() {"(", "Nota Accr. differita ricevuta"})


                Case "C"
                    dt.Rows.Add(New Object() {"!", "Offerte"})

            End Select

            dt.AcceptChanges()

            Me.cmbTipo.DataSource = dt
            Me.cmbTipo.ValueMember = "cod"
            Me.cmbTipo.DisplayMember = "val"

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbElabora_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
        Try

            Call Elabora()

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when validation passes and the entity reports success; after a validation
    ''' failure, an entity failure or a logged exception the function returns False.
    ''' </summary>
    Public Overridable Function Elabora() As Boolean
        Dim RetError As Boolean
        Dim sApofils As CLDHHAMAS.structFiltri

        Try

            sApofils = New CLDHHAMAS.structFiltri

            ' Commits the value of the control still being edited, so the Text properties read
            ' below are current.
            ValidaLastControl()
            If Not TestPreElabora() Then
                Return False
            End If

            sApofils.codditt = DittaCorrente
            ' The type is passed as its code here, while the display text of cmbTipo is passed
            ' separately to the entity below.
            sApofils.tipork = Me.cmbTipo.SelectedValue

            sApofils.daData = CLN__STD.NTSCDate(Me.edDaData.Text)
            sApofils.aData = CLN__STD.NTSCDate(Me.edAData.Text)

            sApofils.daSerie = Me.edDaSerie.Text
            sApofils.aSerie = Me.edASerie.Text

            sApofils.daNumero = CLN__STD.NTSCInt(Me.edDaNumero.Text)
            sApofils.aNumero = CLN__STD.NTSCInt(Me.edANumero.Text)


            ' Only a lower bound is given for the last update date; no upper bound is collected on
            ' this form.
            sApofils.daDataAggiornamento = CLN__STD.NTSCDate(Me.edDaDataUltimoAggiornamento.Text)

            Me.Cursor = Cursors.WaitCursor

            ' The entity returns True on success, so the result is inverted into an error flag.
            RetError = Not oClehhAmas.Elabora(False, Me.cmbOggetto.SelectedValue, Me.cmbTipo.Text, sApofils)
            If RetError Then
                Return False
            End If

            oApp.MsgBoxInfo("Procedura terminata")

            Elabora = True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Each check compares the start value with the end value and stops at the first violation with
    ''' a message; an exception is logged and the function returns False.
    ''' </summary>
    Public Overridable Function TestPreElabora() As Boolean

        Try


            If CLN__STD.NTSCDate(Me.edDaData.Text) > CLN__STD.NTSCDate(Me.edAData.Text) Then
                oApp.MsgBoxErr("Il valore nel campo da data deve essere minore o uguale di quello nel campo a data")
                Return False
            End If

            ' Series are compared as text, character by character, so for example "B" after "A"
            ' passes while "B" to "A" is rejected.
            If Me.edDaSerie.Text > Me.edASerie.Text Then
                oApp.MsgBoxErr("Il valore nel campo da serie deve essere minore o uguale di quello nel campo a serie")
                Return False
            End If

            If CLN__STD.NTSCInt(Me.edDaNumero.Text) > CLN__STD.NTSCInt(Me.edANumero.Text) Then
                oApp.MsgBoxErr("Il valore nel campo da numero deve essere minore o uguale di quello nel campo a numero")
                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function
    ''' <summary>
    ''' Resets the bar to run from 1 to valMax; with the standard ProgressBar a valMax below 1 is
    ''' raised to the new minimum.
    ''' </summary>
    Public Overridable Sub oClehhAmas_AzzeraProgressBar(valMax As Integer) Handles oClehhAmas.AzzeraProgressBar
        Try

            Me.pbStato.Maximum = valMax
            Me.pbStato.Minimum = 1
            Me.pbStato.Value = 1

            Me.pbStato.Refresh()
            ' DoEvents lets the form repaint while the entity's work runs on the same thread.
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' ProgressBar.Increment clamps at Maximum, so extra increments beyond the count given to the
    ''' reset leave the bar full.
    ''' </summary>
    Public Overridable Sub oClehhAmas_IncrementaProgressBar(valore As Integer) Handles oClehhAmas.IncrementaProgressBar
        Try

            Me.pbStato.Increment(valore)

            Me.pbStato.Refresh()
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub NtsLabel8_Click(sender As System.Object, e As System.EventArgs) Handles NtsLabel8.Click


    End Sub

#End Region


    ''' <summary>
    ''' Only in batch mode with non-empty start parameters does the form take this path; otherwise
    ''' nothing happens on first activation.
    ''' </summary>
    Public Overridable Sub FRMHHAMAS_ActivatedFirst(sender As Object, e As System.EventArgs) Handles Me.ActivatedFirst

        Try

            If oApp.Batch And oApp.AvvioProgrammaParametri.Trim <> "" Then
                ' Hiding the form and moving it off screen keeps it from showing while the
                ' unattended run executes.
                Me.Visible = False
                Me.Top = -10000
                Me.Left = -10000

                Call StartBatch()

                Me.Close()

            End If

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a filter holding only the company code and calls the entity with the batch flag and
    ''' empty object and type; the entity's result is not checked, so True is returned unless an
    ''' exception is logged.
    ''' </summary>
    Public Overridable Function StartBatch() As Boolean
        Try

            Dim sApofils As New CLDHHAMAS.structFiltri
            sApofils.codditt = DittaCorrente
            oClehhAmas.Elabora(True, "", "", sApofils)

            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Function
End Class
