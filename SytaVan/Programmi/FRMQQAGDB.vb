''' <summary>
''' Child form for updating the database: Init sets up the menu, application and company, builds the
''' form's controls and creates the CLEQQAGDB entity, which the buttons then call. The entity is
''' created by NTSIstanziaDll from "BNQQAGDB"/"BEQQAGDB", its RemoteEvent is routed to
''' GestisciEventiEntity, and then it is initialised. The update button runs AggiornaDatabase and
''' shows the two progressive numbers it returns. The export button runs EsportaScriptSQL and names
''' a folder under oApp.AscDir. Init must run before the form is shown, because Load and every
''' handler use what it sets.
''' </summary>
Public Class FRMQQAGDB
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Stays Nothing unless Init gets past NTSIstanziaDll, and the click handlers call it directly.
    ''' </summary>
    Public oCleAgdb As CLEQQAGDB = Nothing

    Public oCallParams As SytaVan.CLE__CLDP


    Public Shadows Function Init(ByRef Menu As SytaVan.CLE__MENU,
                                 ByRef Param As SytaVan.CLE__CLDP,
                                 Optional ByVal Ditta As String = "",
                                 Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        'CARICAMENTO DEL MENU GENERALE
        oMenu = Menu
        oApp = oMenu.App

        'valorizzazione dei parametri di caricamento
        oCallParams = Param

        'INIT DOCUMENTI GENERICO
        If Ditta <> "" Then
            ' A non-empty Ditta argument wins; an empty one falls back to the application's
            ' company.
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        ' The controls are built here in Init rather than in the constructor, and MyBase.Size is
        ' read just after, so the designer size becomes the minimum.
        Call Me.InitializeComponent()
        'setta la size di default come minima
        MyBase.MinimumSize = MyBase.Size

        Dim sChiaveErr As String = ""

        Dim oTmp As Object = Nothing

        ' On failure sChiaveErr carries the reason, which is shown between pipes in the error box.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQAGDB", "BEQQAGDB", oTmp, sChiaveErr, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128696805805312500, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sChiaveErr & "|"))
            Return False
        End If

        oCleAgdb = CType(oTmp, CLEQQAGDB)

        ' Attached before the entity's Init, so RemoteEvents raised during that Init already reach
        ' GestisciEventiEntity.
        AddHandler CType(oCleAgdb, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity
        If Not oCleAgdb.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then Return False

        Return True
    End Function

    Public Overridable Shadows Sub InitControls()

        Dim oLocalDt As New DataTable

        Try

            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' The inner Try means a missing or unreadable exit.png only leaves the default
                ' glyph and does not stop initialisation.
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")

            Catch ex As Exception

            End Try

            'setto i tooltip attivi
            Me.tlbMain.NTSSetToolTip()

            'esecuzione dello script specifico di inizializzazione
            Call Me.NTSScriptExec("InitControls", Me, Nothing)

            ' Leaving here still runs Finally, so the wait cursor is always reset.
            Exit Sub

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Overridable Sub cmdAggiornaDb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAggiornaDb.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try

            Dim iProgrSql As Integer = 0
            Dim iProgrDll As Integer = 0

            ' Both progressives are filled ByRef and shown only when the update returns True; a
            ' False return shows nothing.
            If Me.oCleAgdb.AggiornaDatabase(iProgrSql, iProgrDll) Then
                oApp.MsgBoxInfo(String.Format("Progressivo Database: {0} Progressivo Dll: {1}", iProgrSql, iProgrDll))
            End If


        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub cmdExportScriptSql_Click(sender As Object, e As EventArgs) Handles cmdExportScriptSql.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try

            If Me.oCleAgdb.EsportaScriptSQL() Then
                oApp.MsgBoxInfo(String.Format("Gli script SQL sono stati esportati con successo nella cartella {0}", IO.Path.Combine(oApp.AscDir, "BNQQAGDB_ExportScriptSQL")))
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMQQAGDB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Me.InitControls()
            ' Runs after InitControls, once the tooltips and the InitControls script have run.
            Call Me.GctlSetRoules()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
