Imports System.Drawing.Printing


Partial Public Class FRMHHERRORI
    Inherits FRM__CHIL

    ''' <summary>
    ''' Parameter object passed to Init; it is stored here but not read anywhere else in this class.
    ''' </summary>
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Text shown in edMessage; it must be set through InitExt before the form loads, because Load
    ''' copies it only once.
    ''' </summary>
    Public message As String = ""

    ''' <summary>
    ''' Expected call order is Init, then InitExt, then showing the form. A non-empty Ditta
    ''' overrides the application's company. On any exception the error is logged and the function
    ''' returns the Boolean default, False.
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
            Me.InitializeComponent()
            ' Runs after InitializeComponent, so the designer size becomes the smallest size the
            ' user can resize to.
            Me.MinimumSize = Me.Size
            oPar = Param
            Return True
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    Public Overridable Sub InitExt(ByVal message As String)
        Me.message = message
    End Sub

    Overridable Sub FRMHHERRORI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitControls()
        Me.Text = oApp.NomeProcedura
        edMessage.Text = message
    End Sub

    Overridable Sub cmdChiudi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdChiudi.Click
        Me.Close()
    End Sub

    Overridable Sub InitControls()
        ' The text control is configured before Load fills it with the message.
        edMessage.NTSSetParam(oMenu, "Messaggio", 0)
    End Sub

    Overridable Sub lbStampa_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbStampa.LinkClicked
        Dim printDialog As New PrintDialog()
        Try
            printDialog.AllowPrintToFile = False
            printDialog.AllowSelection = False
            printDialog.AllowSomePages = False
            printDialog.PrintToFile = False
            printDialog.AllowCurrentPage = False
            ' Printing starts only if the user confirms the dialog. The chosen printer settings
            ' are then copied to the document.
            If printDialog.ShowDialog = DialogResult.OK Then
                Me.printPreview.InvalidatePreview()
                Me.simplePrintDoc.PrinterSettings = printDialog.PrinterSettings
                Me.Cursor = Cursors.WaitCursor
                Me.simplePrintDoc.Print()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ' Print may throw while the wait cursor is showing, so the cursor is restored here as
            ' well.
            Me.Cursor = Cursors.Default
            MsgBox(ex.ToString, MsgBoxStyle.Critical, Me.oApp.NomeProcedura)
        Finally
            printDialog.Dispose()
        End Try
    End Sub

    Overridable Sub simplePrintDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles simplePrintDoc.PrintPage
        Using printFont As New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
            ' DrawString wraps the whole message inside the page's margin rectangle on a single
            ' page.
            e.Graphics.DrawString(Me.edMessage.Text, printFont, Brushes.Black, New RectangleF(e.MarginBounds.X, e.MarginBounds.Y, e.MarginBounds.Width, e.MarginBounds.Height))
        End Using
    End Sub

    Public Overridable Sub lbCopia_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCopia.LinkClicked
        Try
            ' The clipboard is cleared before writing. Any failure from either call is ignored.
            Clipboard.Clear()
            Clipboard.SetText(edMessage.Text)
        Catch ex As Exception

        End Try
    End Sub

End Class
