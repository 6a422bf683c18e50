' Shows a message text in a child form and lets the user print it or copy it to the clipboard.
' Init must run first, because it links the menu and application objects that Load and the print
' handler read for the window title. It also builds the controls and stores the parameter object.
' InitExt supplies the text, and it must be called before the form loads, because Load copies the
' message into the edit box only once. Printing goes from the link handler through simplePrintDoc,
' whose PrintPage handler draws the edit box's current text.
Imports System
Imports Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Public Class FRMHHERRORI
    Inherits FRM__CHIL

    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Defaults to an empty string, so the box shows nothing if InitExt is never called.
    ''' </summary>
    Public message As String = ""

#Region " Codice generato da Progettazione Windows Form "

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Try
            oMenu = Menu
            oApp = oMenu.App

            ' An empty Ditta means the application's current company is used instead.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If


            'Inizializzazione funzioni componete grafica Designer
            InitializeComponent()

            ' This runs after InitializeComponent, so the designer size becomes the smallest size
            ' the user can shrink the form to.
            Me.MinimumSize = Me.Size

            oPar = Param

            Return True

        Catch ex As Exception
            ' On a caught exception the function falls through and returns False, the default
            ' Boolean value.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Overridable Sub InitExt(ByVal message As String)

        Me.message = message

    End Sub

#End Region

    Public Overridable Sub FRMHHERRORI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitControls()
        Me.Text = oApp.NomeProcedura
        Me.edMessage.Text = message
    End Sub

    Public Overridable Sub cmdChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChiudi.Click

        Me.Close()

    End Sub

#Region " Funzioni Form "

    Public Overridable Sub InitControls()

        edMessage.NTSSetParam(oMenu, "Messaggio", 0)

    End Sub

#End Region

#Region " Funzioni Background "

    Public Overridable Sub lbStampa_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbStampa.LinkClicked

        Dim PrintDialog1 As New System.Windows.Forms.PrintDialog
        Try
            ' These settings limit the dialog to printing the whole document on a real printer.
            PrintDialog1.AllowPrintToFile = False
            PrintDialog1.AllowSelection = False
            PrintDialog1.AllowSomePages = False
            PrintDialog1.PrintToFile = False
            PrintDialog1.AllowCurrentPage = False
            If PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Me.printPreview.InvalidatePreview()
                Me.simplePrintDoc.PrinterSettings = PrintDialog1.PrinterSettings
                Me.Cursor = Cursors.WaitCursor
                Me.simplePrintDoc.Print()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.ToString, MsgBoxStyle.Critical, oApp.NomeProcedura)
        Finally
            PrintDialog1.Dispose()
        End Try

    End Sub

    Public Overridable Sub simplePrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles simplePrintDoc.PrintPage

        Using fntPrint As New System.Drawing.Font("Verdana", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
            ' The text wraps inside the margin rectangle. HasMorePages is never set, so only one
            ' page prints and any text past the bottom margin is cut off.
            e.Graphics.DrawString(Me.edMessage.Text, _
                               fntPrint, _
                               System.Drawing.Brushes.Black, _
                               New System.Drawing.RectangleF(e.MarginBounds.X, e.MarginBounds.Y, e.MarginBounds.Width, e.MarginBounds.Height))
        End Using

    End Sub

    Public Overridable Sub lbCopia_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCopia.LinkClicked

        Try
            ' SetText throws on an empty string. The empty Catch swallows this and any clipboard
            ' error, so an empty message leaves the clipboard cleared.
            Clipboard.Clear()
            Clipboard.SetText(Me.edMessage.Text)
        Catch
        End Try

    End Sub

#End Region

End Class
