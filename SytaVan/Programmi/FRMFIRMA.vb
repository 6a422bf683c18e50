''' <summary>
''' A child form that reads the owner data from a digital-signature device and asks for the PIN
''' before signing. Init must run first to set the menu, the app, the company and the parameter
''' object, and InitEntity must supply the entity before Load, because Load reads the card data
''' through that entity. On Load the controls are configured and the card fields are filled, and the
''' form closes at once if reading fails. The caller gets the outcome in oPar.bPar1: True after a
''' successful PIN login, False on cancel.
''' </summary>
Public Class FRMFIRMA
    Inherits SytaVan.FRM__CHIL

    Public oPar As CLE__CLDP
    Public oCleCofa As CLEQQCOFE = Nothing

    ''' <summary>
    ''' An empty Ditta falls back to the application's company. Returns True only if no step throws;
    ''' otherwise GestErr reports the error and the function returns the default False.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App

            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()
            ' Set after InitializeComponent, so the form cannot shrink below its designed size.
            Me.MinimumSize = Me.Size

            oPar = Param

            Init = True

        Catch ex As Exception

            GestErr(ex, Me, "")

        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef cleCofa As CLEQQCOFE)
        oCleCofa = cleCofa
        ' Remote events from the entity are routed to GestisciEventiEntity on this form.
        AddHandler oCleCofa.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()

        Dim dttTimeout As New DataTable

        Try

            Try
                Me.Cursor = Cursors.WaitCursor
            Catch ex As Exception
            End Try

            'Parametrizzazione dei controlli
            edProprietario.NTSSetParam(oMenu, "Proprietario", 0)
            edCodFisc.NTSSetParam(oMenu, "Codice fiscale", 0)
            edNazionalita.NTSSetParam(oMenu, "Nazionalità", 0)
            edOrganiz.NTSSetParam(oMenu, "Organizzazione", 0)
            edPin.NTSSetParam(oMenu, "PIN", 100)

            ' The cod column holds the minutes as a string and val holds the label, so choosing "5
            ' minuti" gives a SelectedValue of "5".
            dttTimeout = New DataTable
            dttTimeout.Columns.Add("cod", GetType(String))
            dttTimeout.Columns.Add("val", GetType(String))

            dttTimeout.Rows.Add(10.ToString, "10 minuti")
            dttTimeout.Rows.Add(5.ToString, "5 minuti")
            dttTimeout.Rows.Add(3.ToString, "3 minuti")
            dttTimeout.Rows.Add(1.ToString, "1 minuto")

            dttTimeout.AcceptChanges()

            cbTimeout.NTSSetParam("Timeout")

            cbTimeout.DataSource = dttTimeout
            cbTimeout.DisplayMember = "val"
            cbTimeout.ValueMember = "cod"

            ' The script hook runs after the built-in setup, so a script can change what was
            ' configured above.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try

            ' Only the file-open event is handled here, showing the file named in e.Message; every
            ' other event goes to the base class.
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

    Public Overridable Sub FRMFIRMA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Me.Cursor = Cursors.WaitCursor

            InitControls()

            ' An exception inside CaricaDatiScheda also yields False, so the form closes without
            ' applying GctlSetRoules.
            If Not CaricaDatiScheda() Then
                Me.Close()
                Exit Sub
            End If

            GctlSetRoules()

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Function CaricaDatiScheda() As Boolean

        Dim sProp As String = ""
        Dim sCodFisc As String = ""
        Dim sNazionalita As String = ""
        Dim sOrganiz As String = ""

        Try

            ' The four locals are then copied into the read-only display fields; a False result
            ' leaves them unshown.
            If oCleCofa.GetValoriSchedaFirmaByDigitalSign(sProp, sCodFisc, sNazionalita, sOrganiz) = False Then
                Return False
            End If

            edProprietario.Text = sProp
            edCodFisc.Text = sCodFisc
            edNazionalita.Text = sNazionalita
            edOrganiz.Text = sOrganiz

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try

            oPar.bPar1 = False
            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdFirma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFirma.Click
        Try

            ' A failed login keeps the form open with bPar1 unchanged, so the user can enter the
            ' PIN again.
            If LoginDispositivoFirma() = False Then
                Exit Sub
            End If

            oPar.bPar1 = True
            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function LoginDispositivoFirma() As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The PIN text is passed exactly as typed, with no check for an empty value.
            If oCleCofa.LoginFirmaDigitale(edPin.Text) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

End Class
