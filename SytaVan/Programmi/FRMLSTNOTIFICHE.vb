' Child form that lists the notifications attached to one invoice's business file and lets the
' user view or delete the selected one. The caller runs Init to set the menu, app and company,
' then InitEsteso to pass the entity and the invoice id. The Load handler then sets up the grid
' columns, asks the entity to fill dsNotifiche and binds its NOTIFICHE table through dcNotifiche.
' Entity events arrive in GestisciEventiEntity, and deletions go to the grid first and then to the
' entity.
Imports DevExpress.XtraBars

Public Class FRMLSTNOTIFICHE
    Inherits FRM__CHIL

    Public oPar As CLE__CLDP
    Public oCleCofa As CLEQQCOFE = Nothing
    Public idBusinessFileFattura As Integer = 0
    Public dsNotifiche As DataSet = Nothing
    Public dcNotifiche As New BindingSource

    ''' <summary>
    ''' Sets the menu, app and company, then builds the designer controls. The result is True only
    ''' when every step completes; otherwise the error goes to GestErr and the result stays False.
    ''' An empty Ditta falls back to the app's company.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            InitializeComponent()
            ' The designer size becomes the minimum, so the form can grow but never shrink below
            ' its layout.
            MinimumSize = Size

            oPar = Param
            Init = True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Must run before the form loads, because Load calls oCleCofa with idBusinessFileFattura. The
    ''' handler added here sends the entity's remote events to GestisciEventiEntity.
    ''' </summary>
    Public Overridable Sub InitEsteso(ByRef cleCofa As CLEQQCOFE, ByVal idBusinessFileFattura As Integer)
        oCleCofa = cleCofa
        AddHandler oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity
        Me.idBusinessFileFattura = idBusinessFileFattura
    End Sub

    Public Overridable Sub InitControls()
        Dim dtObj As DataTable = Nothing
        Try
            ' Icon loading has its own Try, so an image file that cannot be loaded leaves a button
            ' without a glyph instead of stopping the rest of the setup.
            Try
                Cursor = Cursors.WaitCursor
                tlbVisualizza.Glyph = Image.FromFile(oApp.ChildImageDir & "\doc.png")
                tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            grvNotifiche.NTSSetParam(oMenu, oApp.Tr(Me, 131449469997979244, "Notifiche"))

            ' Each combo gets a small cod/val table. The grid stores the code, for example "P" or
            ' "S", and shows the matching text.
            dtObj = New DataTable
            dtObj.Columns.Add("cod", GetType(String))
            dtObj.Columns.Add("val", GetType(String))
            dtObj.Rows.Add(New Object() {"P", "PEC"})
            dtObj.Rows.Add(New Object() {"S", "SDI"})
            dtObj.AcceptChanges()
            tipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131449469997988930, "Tipo notifica"), dtObj, "val", "cod")

            DataArrivoMail.NTSSetParamDATA(oMenu, oApp.Tr(Me, 131449469997999298, "Data arrivo email"), True)
            FileXml.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131449469998009254, "Testo XML"), 0, True)

            dtObj = New DataTable
            dtObj.Columns.Add("cod", GetType(String))
            dtObj.Columns.Add("val", GetType(String))
            dtObj.Rows.Add(New Object() {"1", "Accettazione"})
            dtObj.Rows.Add(New Object() {"2", "Non accettazione"})
            dtObj.Rows.Add(New Object() {"3", "Consegna"})
            dtObj.Rows.Add(New Object() {"4", "Non consegna"})
            dtObj.AcceptChanges()
            TipoPec.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131449469998019261, "Tipologia notifica PEC"), dtObj, "val", "cod")

            Oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131449469998029271, "Oggetto mail"), 0, True)

            dtObj = New DataTable
            dtObj.Columns.Add("cod", GetType(String))
            dtObj.Columns.Add("val", GetType(String))
            dtObj.Rows.Add(New Object() {"1", "Scarto SDI"})
            dtObj.Rows.Add(New Object() {"2", "Consegna PA"})
            dtObj.Rows.Add(New Object() {"3", "Mancata consegna PA"})
            dtObj.Rows.Add(New Object() {"4", "Impossibilità recapito a PA"})
            dtObj.Rows.Add(New Object() {"5", "Accettazione PA"})
            dtObj.Rows.Add(New Object() {"6", "Rifiuto PA"})
            dtObj.Rows.Add(New Object() {"7", "Decorrenza termini"})
            dtObj.Rows.Add(New Object() {"8", "Metadati fattura"})
            dtObj.Rows.Add(New Object() {"9", "Scarto esito committente"})
            dtObj.Rows.Add(New Object() {"10", "Notifica esito committente"})
            dtObj.AcceptChanges()
            TipoSDI.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131449469998039267, "Tipologia notifica SDI"), dtObj, "val", "cod")

            Errori.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131449469998049278, "Errori notifica"), 0, True)

            Descrizione.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131449469998059259, "Descrizione notifica"), 0, True)

            U_IdNotifica.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131449469998069273, "UID notifica"), 0, True)

            MessaggeId.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131449469998079050, "Message ID"), 0, True)

            ' The check box stores "S" when ticked and "N" when not.
            Obsoleta.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131449469998089287, "Notifica obsoleta"), "S", "N")

            ' The grid is read-only apart from deletion, which tlbCancella drives.
            grvNotifiche.NTSAllowDelete = True
            grvNotifiche.NTSAllowInsert = False
            grvNotifiche.NTSAllowUpdate = False

            ' Runs any script hook for this step after the built-in setup.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub FRMLSTNOTIFICHE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cursor = Cursors.WaitCursor

            InitControls()

            GctlSetRoules()

            ' If the entity cannot supply the notifications, the form closes before any binding is
            ' attempted.
            If Not oCleCofa.GetNotificheSdiFattura(idBusinessFileFattura, dsNotifiche) Then
                Me.Close()
                Return
            End If

            CaricaGriglia()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Binds through dcNotifiche so the grid and the delete step work on the same binding source.
    ''' dsNotifiche must already hold a table named "NOTIFICHE".
    ''' </summary>
    Public Overridable Sub CaricaGriglia()
        Try
            dcNotifiche.DataSource = dsNotifiche.Tables("NOTIFICHE")
            grNotifiche.DataSource = dcNotifiche

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                ' A request to open a file passes the event's message to IS_ShowFileOnSbc. Every
                ' other event type goes to the base form.
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)

                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbVisualizza_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisualizza.ItemClick
        Dim drwOri As DataRow = Nothing
        Try
            ' With no current row there is nothing to show, so the handler simply returns.
            drwOri = grvNotifiche.NTSGetCurrentDataRow()
            If drwOri Is Nothing Then Return

            oCleCofa.VisualizzaNotifica(CLN__STD.NTSCInt(drwOri("id_notifica")))

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim drwCurr As DataRow = Nothing
        Try
            If grvNotifiche.NTSGetCurrentDataRow() Is Nothing Then Return

            ' Removes the current row through dcNotifiche and returns it in drwCurr. A False
            ' result stops here, so the entity is never told about a row that was not removed.
            If Not grvNotifiche.NTSDeleteRigaCorrente(dcNotifiche, True, drwCurr) Then Return

            ' After the delete, the row's current values may be unreadable, so the id is taken
            ' from its Original version.
            oCleCofa.CancellaNotifica(CLN__STD.NTSCInt(drwCurr("id_notifica", DataRowVersion.Original)))

            ' Commits the deletion in the dataset only after the entity call has gone through, so
            ' a failing call leaves the row pending rather than gone.
            dsNotifiche.AcceptChanges()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
End Class
