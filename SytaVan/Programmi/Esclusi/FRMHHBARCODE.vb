' Dialog that takes a barcode and a "Mantieni file" check box value and exchanges them with its
' caller through the parameter object oPar. Init stores the menu, application, company and oPar,
' and must run before the form loads, because Load reads oPar.strPar1 and oPar.bPar2 into the
' controls. Confirming with Enter or the OK button turns a purely numeric entry into a prefixed
' nine-digit code and writes the results back, setting oPar.bPar1 to True. Exit sets it to False.
Imports SytaVan.StandardConversions
Imports SytaVan.CLE__APP

Public Class FRMHHBARCODE

    ''' <summary>
    ''' strPar1 and bPar2 carry the initial values in and the results out; bPar1 records whether the
    ''' user confirmed.
    ''' </summary>
    Public oPar As CLE__CLDP

    Public Shadows Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try


            oMenu = Menu
            oApp = oMenu.App

            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            Me.InitializeComponent()
            ' The designed size becomes the minimum, so the form cannot shrink below its layout.
            MinimumSize = Size

            oPar = Param

            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub InitControls()
        Try
            edBarcode.NTSSetParam(oMenu, "Barcode", 0)
            ckMantieniFile.NTSSetParam(oMenu, "Mantieni file", "S", "N")

            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Overridable Sub FRMHHBARCODE_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.Conferma()
        End If
    End Sub

    Public Overridable Sub FRMHHBARCODE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.InitControls()

            edBarcode.Text = oPar.strPar1
            ckMantieniFile.Checked = oPar.bPar2

            GctlTipoDoc = " "
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(sender As Object, e As EventArgs) Handles cmdEsci.Click
        oPar.bPar1 = False
        Me.Close()
    End Sub

    Public Overridable Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Me.Conferma()
    End Sub

    Public Overridable Sub Conferma()
        Try
            ' Example: the entry 42 becomes NTSP#000000042. Non-numeric text is stored unchanged.
            If IsNumeric(edBarcode.Text) Then
                ' Entries over nine digits are refused and the dialog stays open; nine digits fit
                ' Integer for CInt and fill the padding exactly.
                If edBarcode.Text.Length > 9 Then
                    oApp.MsgBoxInfo("Il valore del barcode generico non può avere più di 9 cifre")
                    Exit Sub
                End If
                edBarcode.Text = "NTSP#" & CInt(edBarcode.Text).ToString().PadLeft(9, "0"c)
            End If

            ' This is reached only when validation passes, so a True bPar1 always comes with the
            ' final barcode text.
            oPar.bPar1 = True
            oPar.strPar1 = edBarcode.Text
            oPar.bPar2 = ckMantieniFile.Checked

            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
