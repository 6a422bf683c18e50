''' <summary>
''' Plays the host ERP for the SytaVan plug-ins: makes the session (CLE__APP) on the database the Business File framework uses and the
''' menu (CLE__MENU), then opens a plug-in program as the ERP's menu does. The menu creates the program's form (FRMxxxxxx) and calls its
''' Init, which creates the program's entity (NTSIstanziaDll, BExxxxxx = CLExxxxxx) and its data layer.
''' Usage: ErpHostExample [program] [company] [user]   e.g.  ErpHostExample FRMQQVIBF 0001 admin
''' </summary>
Public Module ErpHostExample

    ''' <summary>The session of the host: company, user and the framework's database.</summary>
    Public Function CreaApp(ByVal strDitta As String, ByVal strUtente As String) As CLE__APP
        Dim oApp As New CLE__APP()
        oApp.ConnectionString = TnetSql.ConnectionString
        oApp.Ditta = strDitta
        oApp.Db.Ditta = strDitta
        oApp.Db.Nome = strDitta
        oApp.User.Nome = strUtente
        Return oApp
    End Function

    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Dim strProgramma As String = If(args.Length > 0, args(0), "FRMQQVIBF")
        Dim oApp As CLE__APP = CreaApp(If(args.Length > 1, args(1), "0001"), If(args.Length > 2, args(2), Environment.UserName))
        Dim oMenu As New CLE__MENU(oApp)
        If Not oMenu.RunChild("SytaVan", strProgramma, "", oApp.Ditta, "", "BN" & strProgramma.Substring(3), New CLE__CLDP(), "", True, True) Then
            Environment.ExitCode = 1
        End If
    End Sub

End Module
