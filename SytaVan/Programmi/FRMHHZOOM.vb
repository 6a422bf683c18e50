' Implements a lookup window. Init stores the query, filters and company, builds the form and
' creates the entity object; the first activation then restores the saved "Ottimistico" setting
' and runs a search. Each search passes the description text, with * and ? turned into SQL
' wildcards, and the caller's oParam values to the entity's Apri, then binds the returned table
' and rebuilds up to 40 grid columns from its column names. Choosing a row writes the result back
' into the shared oParam object and closes the form. The management button opens a related program
' for the focused code and then repeats the search.
Option Strict Off
Option Explicit On 

Public Partial Class FRMHHZOOM
    Inherits SytaVan.FRM__CHIL
    ''' <summary>
    ''' Shared in-out object with the caller: Load reads bFlag1 and strDescr, searches read its
    ''' filter values, and selection writes strOut (and oParam for multi-select) back into it.
    ''' </summary>
    Public oParam As CLE__PATB

    ''' <summary>
    ''' Entity created by Init through CLN__STD.NTSIstanziaDll; every search goes through its Apri,
    ''' so it must exist before the form loads.
    ''' </summary>
    Public oCleHltb As CLEHHZOOM
    ''' <summary>
    ''' Filled by Apri with a table named after strNomeZoom; code elsewhere reads it through
    ''' Tables(0), so the first table is the one shown.
    ''' </summary>
    Public dsHltb As DataSet = New DataSet
    Public dtcHltb As New BindingSource
    Public strNomeZoom, strZoom As String
    ''' <summary>
    ''' Holds the designer columns NtsCol1 to NtsCol40 by position, so result column i is always
    ''' drawn with NtsCol(i+1).
    ''' </summary>
    Private ArrCol(40) As NTSGridColumn
    Public strNomeCampoCod As String = "codiceNts"
    Public strNomeCampoDescr As String = "descrizioneNts"
    Public strColonnaCodice As String
    Public strColonnaDescrizione As String
    Public strWhereSql As String
    Public strGroupBy As String = ""
    Public strOrderBy As String
    Public strCampoDescrDB As String
    Public dtrowP As DataRow
    Public bInArcproc As Boolean = False
    Public b_MultiSelezione As Boolean = False
    ''' <summary>
    ''' Result of a multi-select: rebuilt on each confirmation and handed to the caller through
    ''' oParam.oParam.
    ''' </summary>
    Public dtMultiSelez As DataTable = Nothing
    Public arrColonneNonVisibili() As String
    ''' <summary>
    ''' Each entry is "columnName|caption"; AggiungiColonna matches the name without regard to case
    ''' and needs the "|" to be present.
    ''' </summary>
    Public arrDescrizioniColonnePersonalizzate() As String
    Public b_visDescrizione As Boolean = True

    Public b_defaultOttimistico As Boolean = False
    ''' <summary>
    ''' Extra WHERE text appended to strWhereSql for one search only, and only while
    ''' b_ValoreCheckVisTutte is False.
    ''' </summary>
    Public strWhereCondizione As String = ""
    Public b_ValoreCheckVisTutte As Boolean = False
    Public b_MostraCheck As Boolean = False
    Public valCheck As String = ""
    Private strNomeDLL As String = ""

    ''' <summary>
    ''' Copied from oParam.bFlag1 on Load; when True, the search text is not wrapped in asterisks
    ''' even with Ottimistico checked.
    ''' </summary>
    Public bSelectIfOneRow As Boolean = False

    Public Property NomeDLL() As String
        Get
            Return strNomeDLL
        End Get
        Set(ByVal Value As String)
            strNomeDLL = Value
        End Set
    End Property


    ''' <summary>
    ''' Must run before the form is shown because it calls InitializeComponent. It returns False,
    ''' after showing an error, when the entity object cannot be created, and in that case no
    ''' handler is attached.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByVal NomeZoom As String, ByRef Param As CLE__PATB, _
    ByVal StringaQuery As String, _
    Optional ByVal StringaWhere As String = "", _
    Optional ByVal CodiceCol As String = "", _
    Optional ByVal DescrCol As String = "", _
    Optional ByVal CampoDescrizioneDB As String = "", _
    Optional ByVal IntestazioneZoom As String = "ZOOM", _
    Optional ByVal Ditta As String = "", _
    Optional ByRef SharedControls As CLE__EVNT = Nothing, _
    Optional ByVal bInArcproc As Boolean = False) As Boolean

        Dim strErr As String
        Dim oChild As Object
        Dim strComment As String = ""

        ' inizializzo l'oggetto Comandi Standard utilizzato dallo ZOOM (DevExpress)
        oMenu = Menu
        oApp = oMenu.App

        strZoom = StringaQuery

        ' An explicit company code wins; otherwise the application's current company is used for
        ' searches and for child programs.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        strColonnaCodice = CodiceCol
        strColonnaDescrizione = DescrCol
        strWhereSql = StringaWhere
        strCampoDescrDB = CampoDescrizioneDB
        Me.bInArcproc = bInArcproc
        strNomeZoom = NomeZoom
        If Ditta <> "" Then
            DittaCorrente = Ditta
        End If

        oParam = Param

        InitializeComponent()
        ' Taken right after InitializeComponent, so the window cannot be shrunk below its designed
        ' size.
        Me.MinimumSize = Me.Size
        Me.MinimizeBox = False

        strErr = ""
        oChild = Nothing

        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNHHZOOM", "BEHHZOOM", oChild, strErr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222144843750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            Return False
        End If
        oCleHltb = oChild

        ' Remoting decides whether the entity runs locally or on the server whose address and port
        ' are written back into strRemoteServer and strRemotePort.
        bRemoting = Menu.Remoting("BNHHZOOM", strRemoteServer, strRemotePort)
        oCleHltb.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort)

        AddHandler oCleHltb.RemoteEvent, AddressOf GestisciEventiEntity

        Me.Text = IntestazioneZoom


        Return True


    End Function

    ''' <summary>
    ''' Sets captions and lengths for the search box and the check box, where "S"/"N" are the
    ''' checked and unchecked values. It makes the grid read-only before any script hook runs, and
    ''' logs errors through GestError.
    ''' </summary>
    Public Overridable Overloads Sub InitControls()
        Try
            With edDescr
                .NTSSetParam(oMenu, oApp.Tr(Me, 128230023468515236, "Descrizione"), 255)
            End With
            With ckOttimistico
                .NTSSetParam(oMenu, oApp.Tr(Me, 128230023468671409, "Ottimistico"), "S", "N")
            End With

            With grvZoom
                .NTSSetParam(oMenu, oApp.Tr(Me, 128230023468827582, "Griglia Zoom"))
                .NTSAllowDelete = False
                .NTSAllowUpdate = False
                .NTSAllowInsert = False
            End With

            NTSScriptExec("InitControls", Me, Nothing)

        Catch Err As Exception
            Dim strErr As String
            strErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region "Standard event for Form: Load, Activated, ..."
    Public Overridable Sub FRM__HLTB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErr As String

        Try
            InitControls()

            ' Read here, before any search runs; the first search happens in ActivatedFirst.
            bSelectIfOneRow = oParam.bFlag1

            Me.edDescr.Text = oParam.strDescr

            GctlSetRoules()

            GctlApplicaDefaultValue(False)

            ' The management button stays visible only when a management program is known for this
            ' lookup name, or when NomeDLL supplies one explicitly.
            If NTSZOOM.GetNomeProgForGest(strNomeZoom).Trim = "" Then
                '5703 ABILITAZIONE PULSANTE GESTIONE DI DEFAULT
                Me.cmdGestione.Visible = False
            End If

            If NomeDLL.Trim <> "" Then
                Me.cmdGestione.Visible = True
            End If

        Catch Err As Exception
            strErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' Runs once, before the first search, so visibility flags set by the caller after Init are
    ''' applied first.
    ''' </summary>
    Public Overridable Sub FRM__HLTB_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst

        Me.ckVisTutte.Visible = b_MostraCheck
        Me.ckVisTutte.Enabled = b_MostraCheck
        If b_visDescrizione = False Then
            Me.pnDescr.Visible = False
            Me.ckOttimistico.Visible = False
            Me.cmdRicerca.Visible = False
        End If

        If b_MultiSelezione Then
            Me.cmdSelezTutto.Visible = True
            Me.cmdDeselezTutto.Visible = True
        Else
            Me.cmdSelezTutto.Visible = False
            Me.cmdDeselezTutto.Visible = False
        End If

        Dim strSett As String

        ' The saved value is "-1" or "0", as written in FormClosed; CBool turns "-1" into True and
        ' "0" into False. An empty value falls back to b_defaultOttimistico.
        strSett = oMenu.GetSettingBus("BN__HLTB", "RECENT", ".", "Ottimistico_" & strNomeZoom, "0", " ", "")

        If strSett.Trim = "" Then
            Me.ckOttimistico.Checked = b_defaultOttimistico
        Else
            Me.ckOttimistico.Checked = CBool(strSett)
        End If

        ' Runs the first search automatically, so results appear without pressing Search.
        cmdRicerca_Click(Me, Nothing)

    End Sub

    Public Overridable Sub FRM__HLTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Enter on a grid with rows selects and closes; Enter in the search box searches instead
        ' of moving to the next field.
        If e.KeyCode = Keys.Enter Then
            If Me.grvZoom.Focused And Me.grvZoom.RowCount > 0 Then
                e.Handled = True
                cmdSeleziona_Click(Me, Nothing)
            End If

            If Me.edDescr.Focused Then
                cmdRicerca_Click(Me, Nothing)
                NTSKeyDownEnterNotEmulateTabNow()
            End If

        Else
            ' A printable key typed while the grid has focus starts a new search text instead. Key
            ' codes 96 to 105 are the numeric keypad keys, whose names are "NumPad0" to "NumPad9",
            ' so Substring(6) keeps only the digit; other keys use their key name as it is.
            If e.KeyValue > 40 And e.KeyValue < 127 And Me.grvZoom.Focused Then
                Me.edDescr.Focus()
                Me.edDescr.SelectAll()
                If e.KeyValue >= 96 And e.KeyValue <= 105 Then
                    Me.edDescr.Text = e.KeyCode.ToString().Substring(6)
                Else
                    Me.edDescr.Text = e.KeyCode.ToString()
                End If

                ' Puts the cursor after the inserted character so typing continues naturally.
                Me.edDescr.SelectionStart = Me.edDescr.Text.Length
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Stores the Ottimistico state per lookup name, so each lookup remembers its own setting for
    ''' the next time it is opened.
    ''' </summary>
    Public Overridable Sub FRM__HLTB_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        If Me.ckOttimistico.Checked Then
            oMenu.SaveSettingBus("BN__HLTB", "RECENT", ".", "Ottimistico_" & strNomeZoom, "-1", " ", "NS.", "...", "...")
        Else
            oMenu.SaveSettingBus("BN__HLTB", "RECENT", ".", "Ottimistico_" & strNomeZoom, "0", " ", "NS.", "...", "...")
        End If


    End Sub
#End Region

#Region " Click sui Pulsanti"

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the management program for this lookup, passing "APRI" plus the focused code, or
    ''' "NUOV" when the grid is empty, and repeats the search when it returns.
    ''' </summary>
    Public Overridable Sub cmdGestione_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGestione.Click
        Dim strParam, strChild, strDest2 As String
        Dim strDitta As String = ""
        strDest2 = ""
        strChild = ""
        strParam = ""

        Try

            strChild = NTSZOOM.GetNomeProgForGest(strNomeZoom)

            ' Fails only when neither a configured program nor NomeDLL exists; NomeDLL overrides
            ' the configured program.
            If strChild = "" And NomeDLL.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222145156250, "Funzione GESTIONE non abilitata per il programma '|" & strNomeZoom & "|'"))
                Exit Sub
            End If
            If NomeDLL.Trim <> "" Then
                strChild = NomeDLL
            End If


            Select Case strNomeZoom
                Case "ZOOMANAGPC"
                    If Me.grvZoom.RowCount = 0 Then
                        ' Parameter is "action;account padded to 12;code"; e.g. a focused code 42
                        ' becomes "APRI;<account>;000000042".
                        strParam = "NUOV" & ";" & oParam.strCodPdc.PadRight(12) & ";0"
                    Else
                        strParam = "APRI" & ";" & oParam.strCodPdc.PadRight(12) & ";" & CLN__STD.NTSCInt(Me.grvZoom.GetFocusedRowCellDisplayText("tb_codice")).ToString("000000000")

                    End If
                Case "ZOOMANAGRAC", "ZOOMANAGRAF", "ZOOMANAGRAS"
                    If Me.grvZoom.RowCount = 0 Then
                        ' The last letter of the lookup name (C, F or S) is passed as the second
                        ' field.
                        strParam = "NUOV" & ";" & Microsoft.VisualBasic.Right(strNomeZoom, 1) & ";0"
                    Else
                        strParam = "APRI" & ";" & Microsoft.VisualBasic.Right(strNomeZoom, 1) & ";" & Me.grvZoom.GetFocusedRowCellDisplayText("codicents")
                    End If
                Case Else
                    If Me.grvZoom.RowCount = 0 Then
                        strParam = "NUOV" & ";" & "0"
                    Else
                        strParam = "APRI" & ";" & Me.grvZoom.GetFocusedRowCellDisplayText("codicents")
                    End If
            End Select

            ' strChild needs at least three characters here, or Substring throws and the Catch
            ' logs it. A name not starting with CLS becomes "FRM" plus everything after its first
            ' two characters, e.g. "XXABCD" becomes "FRMABCD", and the original name goes in as
            ' strDest2. A name starting with CLS runs from the library named with "BS" instead of
            ' "CLS".
            If strChild.Substring(0, 3).ToUpper <> "CLS" Then
                strDest2 = strChild
                strChild = "FRM" & strChild.Substring(2)
                strDitta = "SytaVan"
                oMenu.RunChild(strDitta, strChild, "", DittaCorrente, "", strDest2, Nothing, strParam, True, True)
            Else
                strDitta = strChild.Replace("CLS", "BS")
                oMenu.RunChild(strDitta, strChild, "", DittaCorrente, "", "", Nothing, strParam, True, True)
            End If

            ' Refreshes the list so records added or changed in the child program appear. This is
            ' skipped when the search box is empty and the grid has no rows.
            If Me.edDescr.Text.Trim <> "" Or Me.grvZoom.RowCount > 0 Then
                cmdRicerca_Click(Me.cmdRicerca, Nothing)
            End If

        Catch Err As Exception
            Dim strErr As String
            strErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' With no current row the form just closes and oParam.strOut keeps its old value. A missing
    ''' "codicents" column throws NTSException, which is not caught here.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Dim iCont As Integer
        Dim strValore As String = ""

        If Not Me.grvZoom.NTSGetCurrentDataRow Is Nothing Then

            If b_MultiSelezione Then
                dtMultiSelez = New DataTable

                ' Every column is copied as String, so the caller receives text values. The
                ' reverse order does not matter because ImportRow matches columns by name.
                For iCont = dsHltb.Tables(0).Columns.Count - 1 To 0 Step -1
                    dtMultiSelez.Columns.Add(dsHltb.Tables(0).Columns(iCont).ColumnName, Type.GetType("System.String"))
                Next iCont

                grvZoom.NTSMoveNextColunn()

                ' When nothing is flagged, the focused row is flagged, so confirming without
                ' ticking still returns one row.
                If dsHltb.Tables(0).Select("selezionants = 'S'").Length = 0 And dsHltb.Tables(0).Rows.Count <> 0 Then
                    Me.grvZoom.NTSGetCurrentDataRow.Item("selezionants") = "S"
                End If

                Me.dsHltb.AcceptChanges()

                Dim arrRows As DataRow()
                arrRows = dsHltb.Tables(0).Select("selezionants = 'S'")

                For iCont = 0 To arrRows.Length - 1
                    dtMultiSelez.ImportRow(arrRows(iCont))
                Next iCont

                dtMultiSelez.AcceptChanges()

                oParam.strOut = "*"
                oParam.oParam = dtMultiSelez

            Else
                If Me.grvZoom.Columns.Item("codicents") Is Nothing Then
                    Throw New NTSException("La tabella deve evere la colonna codice chiamata ""codicents""")
                End If
                oParam.strOut = Me.grvZoom.GetFocusedRowCellDisplayText("codicents")

                dtrowP = Me.grvZoom.NTSGetCurrentDataRow
                For iCont = 0 To dtrowP.Table.Columns.Count - 1
                    ' Joins all values with a leading "|" that Mid then drops; e.g. "A1" and
                    ' "Rossi" give "|A1|Rossi", which becomes "A1|Rossi". This replaces the code
                    ' written just above.
                    strValore = strValore & "|" & CLN__STD.NTSCStr(dtrowP.ItemArray(iCont))
                Next iCont
                strValore = Mid(strValore, 2, Len(strValore))

                oParam.strOut = strValore
            End If

        End If

        Me.Close()

    End Sub


    ''' <summary>
    ''' Runs one search and rebuilds the grid from the returned table; errors are logged through
    ''' GestError instead of being thrown.
    ''' </summary>
    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click

        Dim i As Integer
        Dim iWidth As Integer = 0

        Try

            Me.dsHltb.Clear()

            If ckOttimistico.Checked And Not (bSelectIfOneRow) Then
                ' Wrapping then collapsing doubled stars keeps the text stable across repeated
                ' searches: "abc" becomes "*abc*", and on the next search "**abc**" goes back to
                ' "*abc*". An empty box gives "**", which is cleared so no filter applies.
                Me.edDescr.Text = "*" & Me.edDescr.Text & "*"
            End If

            If Me.edDescr.Text = "**" Then
                Me.edDescr.Text = ""
            End If
            Me.edDescr.Text = Me.edDescr.Text.Replace("**", "*")

            If Not (b_ValoreCheckVisTutte) Then 'SE IL CHECK VISUALIZZA TUTTE E' DESELEZIONATO AGGIUNGO LA CLAUSOLA WHERE, ALTRIMENTI PASSO UNA WHERE VUOTA ALLA PROCEDURA
                ' The condition is added here and removed again after Apri, so strWhereSql returns
                ' to its base value between searches.
                strWhereSql = strWhereSql & strWhereCondizione
            End If

            ' Wildcards are turned into SQL LIKE form, e.g. "ros*" is sent as "ros%" and "r?ssi"
            ' as "r_ssi".
            oCleHltb.Apri(strNomeZoom, Me.dsHltb, DittaCorrente, Me.edDescr.Text.Replace("?", "_").Replace("*", "%"), _
            oParam.strCodPdc, oParam.nAnno, oParam.nEscomp, oParam.lContoCF, oParam.lCommessa, _
            oParam.strTipo, strZoom, strWhereSql, strCampoDescrDB, bInArcproc, strOrderBy, strGroupBy)

            If strWhereCondizione <> "" Then
                strWhereSql = strWhereSql.Replace(strWhereCondizione, "")
            End If

            Me.dtcHltb.DataSource = Me.dsHltb.Tables(strNomeZoom)

            ArrCol.SetValue(Me.NtsCol1, 0)
            ArrCol.SetValue(Me.NtsCol2, 1)
            ArrCol.SetValue(Me.NtsCol3, 2)
            ArrCol.SetValue(Me.NtsCol4, 3)
            ArrCol.SetValue(Me.NtsCol5, 4)
            ArrCol.SetValue(Me.NtsCol6, 5)
            ArrCol.SetValue(Me.NtsCol7, 6)
            ArrCol.SetValue(Me.NtsCol8, 7)
            ArrCol.SetValue(Me.NtsCol9, 8)
            ArrCol.SetValue(Me.NtsCol10, 9)
            ArrCol.SetValue(Me.NtsCol11, 10)
            ArrCol.SetValue(Me.NtsCol12, 11)
            ArrCol.SetValue(Me.NtsCol13, 12)
            ArrCol.SetValue(Me.NtsCol14, 13)
            ArrCol.SetValue(Me.NtsCol15, 14)
            ArrCol.SetValue(Me.NtsCol16, 15)
            ArrCol.SetValue(Me.NtsCol17, 16)
            ArrCol.SetValue(Me.NtsCol18, 17)
            ArrCol.SetValue(Me.NtsCol19, 18)
            ArrCol.SetValue(Me.NtsCol20, 19)
            ArrCol.SetValue(Me.NtsCol21, 20)
            ArrCol.SetValue(Me.NtsCol22, 21)
            ArrCol.SetValue(Me.NtsCol23, 22)
            ArrCol.SetValue(Me.NtsCol24, 23)
            ArrCol.SetValue(Me.NtsCol25, 24)
            ArrCol.SetValue(Me.NtsCol26, 25)
            ArrCol.SetValue(Me.NtsCol27, 26)
            ArrCol.SetValue(Me.NtsCol28, 27)
            ArrCol.SetValue(Me.NtsCol29, 28)
            ArrCol.SetValue(Me.NtsCol30, 29)
            ArrCol.SetValue(Me.NtsCol31, 30)
            ArrCol.SetValue(Me.NtsCol32, 31)
            ArrCol.SetValue(Me.NtsCol33, 32)
            ArrCol.SetValue(Me.NtsCol34, 33)
            ArrCol.SetValue(Me.NtsCol35, 34)
            ArrCol.SetValue(Me.NtsCol36, 35)
            ArrCol.SetValue(Me.NtsCol37, 36)
            ArrCol.SetValue(Me.NtsCol38, 37)
            ArrCol.SetValue(Me.NtsCol39, 38)
            ArrCol.SetValue(Me.NtsCol40, 39)
            ' Columns are added from last to first, at most 40. Each new column gets VisibleIndex
            ' 0 in AggiungiColonna, so column 0 ends up leftmost. Column 0 is given whatever width
            ' the others leave, less 40; e.g. with a grid 800 wide and two other columns of 200,
            ' it gets 360.
            For i = Math.Min(Me.dsHltb.Tables(0).Columns.Count, 40) - 1 To 0 Step -1
                AggiungiColonna(Me.dsHltb.Tables(0).Columns(i).ColumnName, i, Me.dsHltb.Tables(0).Columns.Count)

                If i <> 0 Then
                    iWidth = iWidth + CType(ArrCol.GetValue(i), NTSGridColumn).Width
                Else
                    CType(ArrCol.GetValue(i), NTSGridColumn).Width = Me.grZoom.Width - iWidth - 40

                End If
            Next i

            If b_MultiSelezione Then
                ' In multi-select mode the selection column becomes an editable S/N check box, the
                ' only column left enabled.
                CType(Me.grvZoom.Columns.Item("selezionants"), NTSGridColumn).NTSSetParamCHK(oMenu, oApp.Tr(Me, 128601700975468750, "Seleziona"), "S", "N")
                CType(Me.grvZoom.Columns.Item("selezionants"), NTSGridColumn).Enabled = True
            End If

            Me.grvZoom.NTSAllowInsert = False

            Me.dsHltb.AcceptChanges()
            Me.grZoom.DataSource = Me.dtcHltb

            If Me.grvZoom.RowCount > 0 Then
                ' Sends Shift+Tab once there are rows to move focus backward from the search box.
                SendKeys.Send("+{TAB}")

            End If

            Me.grvZoom.BestFitColumns()
        Catch Err As Exception
            Dim strErr As String
            strErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
#End Region

    Public Overridable Sub grZoom_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grZoom.MouseDoubleClick
        cmdSeleziona_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Sets up grid column i for result field NameCol. Its caption comes from the code/description
    ''' settings or the custom list, and its width is an equal share of the grid, e.g. 800 / 4 =
    ''' 200.
    ''' </summary>
    Public Overridable Sub AggiungiColonna(ByVal NameCol As String, ByVal i As Integer, ByVal numCol As Integer)
        Dim decWidth As Decimal
        Dim arrDescr() As String
        Dim k As Integer
        Me.grvZoom.ActiveFilterEnabled = False

        Me.grvZoom.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ArrCol(i)})
        ' The whole view is set to read-only, no filtering, sorting or grouping each time a column
        ' is added, so these settings hold whatever the designer had.
        Me.grvZoom.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvZoom.Enabled = True
        Me.grvZoom.GridControl = Me.grZoom
        Me.grvZoom.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvZoom.Name = "grvZoom"
        Me.grvZoom.NTSAllowDelete = False
        Me.grvZoom.NTSAllowInsert = False
        Me.grvZoom.NTSAllowUpdate = False
        Me.grvZoom.NTSMenuContext = Nothing
        Me.grvZoom.OptionsCustomization.AllowRowSizing = True
        Me.grvZoom.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvZoom.OptionsNavigation.UseTabKey = False
        Me.grvZoom.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvZoom.OptionsView.ColumnAutoWidth = False
        Me.grvZoom.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvZoom.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvZoom.OptionsView.ShowGroupPanel = False
        Me.grvZoom.RowHeight = 18

        Me.ArrCol(i).AppearanceCell.Options.UseBackColor = True
        Me.ArrCol(i).AppearanceCell.Options.UseTextOptions = True
        Me.ArrCol(i).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ArrCol(i).Enabled = False
        Me.ArrCol(i).FieldName = NameCol
        Me.ArrCol(i).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ArrCol(i).Name = NameCol
        Me.ArrCol(i).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.ArrCol(i).OptionsFilter.AllowFilter = False
        ArrCol(i).Visible = True
        ArrCol(i).VisibleIndex = 0

        If NameCol.ToLower = "codicents" Then
            Me.ArrCol(i).Caption = strColonnaCodice
        ElseIf NameCol.ToLower = "descrizionents" Then
            Me.ArrCol(i).Caption = strColonnaDescrizione
        ElseIf NameCol.ToLower = "selezionants" Then
            Me.ArrCol(i).Caption = "Seleziona"
        Else
            Me.ArrCol(i).Caption = NameCol
            If Not arrDescrizioniColonnePersonalizzate Is Nothing Then
                For k = 0 To arrDescrizioniColonnePersonalizzate.Length - 1
                    arrDescr = Split(arrDescrizioniColonnePersonalizzate(k), "|")
                    If NameCol.ToLower = arrDescr(0).ToLower Then
                        Me.ArrCol(i).Caption = arrDescr(1).ToString
                    End If
                Next
            End If
        End If

        If Not (arrColonneNonVisibili Is Nothing) Then
            For k = 0 To arrColonneNonVisibili.Length - 1
                ' Hidden columns are matched by exact, case-sensitive name; VisibleIndex -1
                ' removes the column from view but keeps it bound.
                If NameCol = arrColonneNonVisibili(k) Then
                    CType(ArrCol.GetValue(i), NTSGridColumn).VisibleIndex = -1
                End If
            Next
        End If

        decWidth = CLN__STD.NTSCDec(Me.grZoom.Width) / numCol
        Me.ArrCol(i).Width = CLN__STD.NTSCInt(decWidth)
        If NameCol <> "selezionants" Then
            Me.ArrCol(i).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets every row's selection flag to "S" or "N" and accepts each change at once, so the edits
    ''' do not remain pending in the DataSet.
    ''' </summary>
    Public Overridable Sub SelDeselTutto(ByVal bSeleziona As Boolean)
        Dim myDRow As DataRow = Nothing
        Dim strErr As String
        Try

            For Each myDRow In Me.dsHltb.Tables(0).Rows
                If bSeleziona Then
                    myDRow.Item("selezionants") = "S"
                Else
                    myDRow.Item("selezionants") = "N"
                End If
                myDRow.AcceptChanges()
            Next

        Catch Err As Exception
            strErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Private Sub cmdSelezTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelezTutto.Click
        SelDeselTutto(True)
    End Sub

    Private Sub cmdDeselezTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeselezTutto.Click
        SelDeselTutto(False)
    End Sub

    ''' <summary>
    ''' Shows all rows when checked by skipping strWhereCondizione, then searches again at once.
    ''' </summary>
    Private Sub ckVisTutte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckVisTutte.CheckedChanged
        Dim strErr As String
        Try
            b_ValoreCheckVisTutte = Me.ckVisTutte.Checked
            cmdRicerca_Click(Me, Nothing)
        Catch ex As Exception
            strErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
