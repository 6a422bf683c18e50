' Shows the notifications of one invoice in a grid and lets the user export the XML of the
' selected notification. The caller runs Init, then InitExt to hand over the ocleFaep object, the
' description, the invoice name and the id. On Load, InitControls sets up the toolbar and the grid
' columns. Load then asks ocleFaep.GetNotificheFattura for the rows and binds them through
' dcNotifiche. The export button reads the current grid row's id, fetches that notification's XML
' through ocleFaep and writes it to a file it then opens. Load reads fields set by the two init
' calls, so both must run before the form is shown.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports System.IO
Imports System.Windows.Forms

Partial Public Class FRMNOTIP
    Inherits FRM__CHIL

    ''' <summary>
    ''' Parameter object taken from Init and kept for the life of the form.
    ''' </summary>
    Public oPar As CLE__CLDP
    Public descrizione As String = ""
    ''' <summary>
    ''' Stays Nothing until InitExt sets it; if it is still Nothing at Load, the data call throws,
    ''' GestErr handles it and the grid stays unbound.
    ''' </summary>
    Public ocleFaep As CLEQQFAEP = Nothing
    Public nomeFattura As String = ""
    Public idSdi As String = ""
    ''' <summary>
    ''' Stays Nothing until Load fills it; the export handler treats Nothing and an empty table the
    ''' same way.
    ''' </summary>
    Public dtNotifiche As DataTable = Nothing
    Public dcNotifiche As New BindingSource

#Region "INITIALIZE"

    '-------------------------------------------------------------------------------
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                                    Optional ByVal Ditta As String = "", _
                                    Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' Init is set to True only at the end of the block, so any exception sends control to
        ' GestErr and the function returns False.
        Try

            'Simulo la EredittoInit
            oMenu = Menu
            oApp = oMenu.App

            If Ditta <> "" Then
                'Uso la ditta passata (azienda corrente nel browser)
                'questo parametro è opzionale e serve solo se il modulo è aggiunto a una form
                'che appartieni a un foglio che a sua volta può essere aggiunto a un'applicazione web
                DittaCorrente = Ditta
            Else
                'Se non è passata una ditta imposto quella loggata
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()

            '-----------------------------------------------------------------

            MinimumSize = Size

            '-----------------------------------------------------------------

            oPar = Param

            '-----------------------------------------------------------------
            Init = True
            '-----------------------------------------------------------------

            Exit Function

        Catch ex As Exception

            GestErr(ex, Me, "")

        End Try


    End Function


    ''' <summary>
    ''' Only stores the values; Load reads them later, so this must be called before the form loads.
    ''' </summary>
    Public Overridable Sub InitExt(ocleFaep As CLEQQFAEP, descrizione As String, nomeFattura As String, idSdi As String)
        Me.descrizione = descrizione
        Me.ocleFaep = ocleFaep
        Me.nomeFattura = nomeFattura
        Me.idSdi = idSdi
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub InitControls()

        ' Each lookup block below gets a fresh DataTable, so each combo column keeps its own code
        ' list.
        Dim dtTemp As New DataTable

        Try

            ' This inner Try swallows image-loading errors, so a missing image file leaves the
            ' default glyph and the rest of the setup still runs.
            Try
                Me.Cursor = Cursors.WaitCursor

                tlbExport.Glyph = Image.FromFile(oApp.ChildImageDir & "\Export.png")
                tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")

            Catch ex As Exception
            End Try

            NtsBar1.NTSSetToolTip()

            '---------------------------------------------------------------------
            '-- GRIGLIA NOTIFICHE
            '---------------------------------------------------------------------
            grvNotifiche.NTSSetParam(oMenu, oApp.Tr(Me, 130422173150822966, "grvNotifiche"))
            fnp_dataArrivoMail.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130422173150842981, "Data arrivo email"), True)
            fnp_errori.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130422173150873000, "Errori SDI"), 0, True)
            fnp_uIdNotifica.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130422173150883006, "UID messaggio notifica"), 0, True)

            '--- TIPO
            dtTemp = New DataTable
            ' cod holds the code and val the label; the NTSSetParamCMB call names both columns.
            dtTemp.Columns.Add("cod", GetType(String))
            dtTemp.Columns.Add("val", GetType(String))
            dtTemp.Rows.Add("P", "Notifica PEC")
            dtTemp.Rows.Add("S", "Notifica SDI")
            fnp_tipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130422173150832972, "Tipo notifica"), dtTemp, "val", "cod")

            '--- TIPO PEC
            dtTemp = New DataTable
            dtTemp.Columns.Add("cod", GetType(String))
            dtTemp.Columns.Add("val", GetType(String))
            ' PEC codes run from "1" to "4" as text.
            dtTemp.Rows.Add("1", "Accettazione PEC")
            dtTemp.Rows.Add("2", "Non accettazione PEC")
            dtTemp.Rows.Add("3", "Consegna PEC")
            dtTemp.Rows.Add("4", "Non consegna PEC")
            fnp_tipoPec.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130422173150852984, "Tipo notifica PEC"), dtTemp, "val", "cod")


            '--- TIPO SDI
            dtTemp = New DataTable
            dtTemp.Columns.Add("cod", GetType(String))
            dtTemp.Columns.Add("val", GetType(String))
            ' SDI codes are strings, so "10" must match the grid column's value as text, not as a
            ' number.
            dtTemp.Rows.Add("7", "Decorrenza termini")
            dtTemp.Rows.Add("8", "Metadati fattura")
            dtTemp.Rows.Add("9", "Scarto esito committente")
            dtTemp.Rows.Add("10", "Invio esito committente")
            fnp_tipoSDI.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130422173150862990, "Tipo notifica SDI"), dtTemp, "val", "cod")

            '---------------------------------------------------------------------

            edNotifica.NTSSetParam(oMenu, oApp.Tr(Me, 130422173150993073, "Descrizione notifica"), 0)

            '---------------------------------------------------------------------
            NTSScriptExec("InitControls", Me, Nothing)
            '---------------------------------------------------------------------


            Exit Sub

        Catch ex As Exception

            GestErr(ex, Me, "")

        Finally

            ' Runs on success, on error and after Exit Sub, so the wait cursor set above is always
            ' reset.
            Me.Cursor = Cursors.Default

        End Try

    End Sub


#End Region


    Public Overrides Sub GestisciEventiEntity(sender As Object, ByRef e As NTSEventArgs)
        Try

            ' Only the event type "hhntsp_apri_file_sbc" is handled here, with e.Message passed as
            ' the file to show; every other type goes to the base class.
            Select Case e.TipoEvento
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)

                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMNOTIP_ActivatedFirst(sender As Object, e As EventArgs) Handles Me.ActivatedFirst
        Try

            ' Clears the text selection on first activation so the description is not shown
            ' highlighted.
            Me.edNotifica.SelectionStart = 0
            Me.edNotifica.SelectionLength = 0

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMNOTIP_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            ' Controls are configured before the data is bound, so the grid columns already have
            ' their settings when the rows arrive.
            InitControls()

            Me.edNotifica.Text = descrizione
            ocleFaep.GetNotificheFattura(nomeFattura, idSdi, dtNotifiche)
            ' dcNotifiche sits between the table and the grid, and the grid is bound to it rather
            ' than to the table.
            dcNotifiche.DataSource = dtNotifiche
            Me.grNotifiche.DataSource = dcNotifiche

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbExport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbExport.ItemClick
        Dim idNotifica As Integer = 0
        Dim xml As String = ""
        Dim fileNotifica As String = ""

        Try
            ' This check stops NTSGetCurrentDataRow from being reached when the grid has no rows.
            If dtNotifiche Is Nothing OrElse dtNotifiche.Rows.Count = 0 Then
                oApp.MsgBoxInfo("Posizionarsi in una notifica della griglia")
            Else
                idNotifica = NTSCInt(Me.grvNotifiche.NTSGetCurrentDataRow().Item("fnp_idNotifica"))
                ' If fetching the XML fails, the handler exits without its own message.
                If Not ocleFaep.GetXmlNotifica(idNotifica, xml) Then
                    Exit Sub
                End If

                ' Content that is only whitespace counts as missing.
                If xml.Trim = "" Then
                    oApp.MsgBoxInfo("Non è stato possibile recuperare l'xml della notifica dal database")
                Else
                    ' The file name is fixed, so each export overwrites the previous Notifica.xml
                    ' in AscDir.
                    fileNotifica = System.IO.Path.Combine(oApp.AscDir, "Notifica.xml")
                    File.WriteAllText(fileNotifica, xml)

                    ' IsSbc picks the display path: IS_ShowFileOnSbc, or Process.Start, which
                    ' opens the file with the application associated with .xml.
                    If ocleFaep.IsSbc() Then
                        IS_ShowFileOnSbc(fileNotifica)
                    Else
                        System.Diagnostics.Process.Start(fileNotifica)
                    End If
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke to the form so the usual help handling opens.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub
End Class
