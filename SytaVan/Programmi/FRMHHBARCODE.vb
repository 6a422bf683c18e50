' Child form that asks for a barcode and a keep-file flag, and passes them back through the shared
' CLE__CLDP object. Init has to run first, because Load reads the starting values from
' oPar.strPar1 and oPar.bPar2. Confirming, by OK or Enter, turns a purely numeric entry into a
' prefixed 9-digit code and writes bPar1 = True, strPar1 and bPar2 back. Esci writes bPar1 =
' False, so the caller can tell a confirmed entry from a cancelled one.
Imports VB = Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Public Class FRMHHBARCODE
  Inherits FRM__CHIL
  Public oPar As CLE__CLDP

  ''' <summary>
  ''' An empty Ditta falls back to the application's company. MinimumSize is set to the designer
  ''' size so the form cannot shrink below its layout. On an exception the function reports it and
  ''' returns the default False.
  ''' </summary>
  Public Function Init(ByRef Menu As CLE__MENU, _
                     ByRef Param As CLE__CLDP, _
                     Optional ByVal Ditta As String = "", _
                     Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    Try

      oMenu = Menu
      oApp = oMenu.App

      If Ditta <> "" Then
        Me.DittaCorrente = Ditta
      Else
        Me.DittaCorrente = oApp.Ditta
      End If

      InitializeComponent()
      Me.MinimumSize = Size

      oPar = Param

      Return True

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  Public Overridable Sub InitControls()
    Try

      Me.edBarcode.NTSSetParam(oMenu, "Barcode", 0)
      Me.ckMantieniFile.NTSSetParam(oMenu, "Mantieni file", "S", "N")

      Me.NTSScriptExec("InitControls", Me, Nothing)

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Public Overridable Sub FRMHHBARCODE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyCode = Keys.Enter Then
      Me.Conferma()
    End If
  End Sub

  Public Overridable Sub FRMHHBARCODE_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    Try
      InitControls()
      Me.edBarcode.Text = oPar.strPar1
      Me.ckMantieniFile.Checked = oPar.bPar2

      GctlTipoDoc = " "

      GctlSetRoules()
      GctlApplicaDefaultValue(False)

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEsci.Click
    oPar.bPar1 = False
    Me.Close()
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Me.Conferma()
  End Sub

  Public Overridable Sub Conferma()
    Try
      ' Numeric entries of at most 9 characters become "NTSP#" plus the value zero-padded to nine
      ' digits, so "4567" becomes "NTSP#000004567". Longer numeric text is refused and the form
      ' stays open. Non-numeric text passes through unchanged.
      If IsNumeric(Me.edBarcode.Text) Then
        If Me.edBarcode.Text.Length > 9 Then
          oApp.MsgBoxInfo("Il valore del barcode generico non può avere più di 9 cifre")
          Exit Sub
        Else
          Me.edBarcode.Text = "NTSP#" & CStr(CInt(Me.edBarcode.Text)).PadLeft(9, "0"c)
        End If
      End If

      aTrimCtlStr(Me)

      Call InitBindingSourceSave(me)

      ' bPar1 is the confirmation flag that the caller reads; only this method sets it to True.
      oPar.bPar1 = True
      oPar.strPar1 = Me.edBarcode.Text
      oPar.bPar2 = Me.ckMantieniFile.Checked

      Me.Close()

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
End Class
