Imports System.IO
Imports SytaVan

''' <summary>
''' The integration checker CLEQQCKIN (003): it writes to a log in the session's folder the libraries the Business File hook (BEHHBUSF)
''' references that are in the ERP's folder, then runs the hook's checks with their log on, and opens the log. The hook's checks end at
''' the first one: without Business File's activation key in the registry (none here) the SDK is not created, so nothing more is logged.
''' No program opens a .txt file on this machine (Mono answers the opening with an error).
''' </summary>
<Collection("SytaVan")>
Public Class CheckIntegrazioneTests

    Private ReadOnly database As DatabaseSytaVan

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
    End Sub

    <Fact>
    Public Sub IlControlloScriveNelLogLeLibrerieDellIntegrazione()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        menu.App.AscDir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "Ckin_" & Guid.NewGuid().ToString("N"))).FullName
        Dim messaggi As New List(Of String)
        Try
            Dim ckin As New CLEQQCKIN()
            AddHandler ckin.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) messaggi.Add(e.TipoEvento & ":" & e.Message)
            Assert.True(ckin.Init(menu.App, Nothing, Nothing, "", False, "", ""))
            Try
                ckin.CheckIntegrazione()
            Catch ex As ComponentModel.Win32Exception ' l'apertura del log: nessun programma apre i .txt
            End Try

            Dim testo As String = File.ReadAllText(Path.Combine(menu.App.AscDir, "hhntspj_check_integrazione.txt"))
            Assert.StartsWith("CHECK INTEGRAZIONE " & Date.Today.ToString("dd/MM/yyyy"), testo)
            ' le librerie dell'integrazione che il hook usa, senza quelle del framework
            Dim elenco As String() = testo.Split({"FILE REFERENZIATI DALLA BEHHBUSF CHE SONO PRESENTI NELLA CARTELLA DI BUSINESS" & vbCrLf}, StringSplitOptions.None)(1) _
                .Split({"-----"}, StringSplitOptions.None)(0).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Contains("IntegrazioneSdk", elenco)
            Assert.Contains("GestoreFramework", elenco)
            Assert.Contains("ErpHost", elenco)
            Assert.DoesNotContain(elenco, Function(n) n.StartsWith("System") OrElse n.StartsWith("DevExpress") OrElse n = "mscorlib")
            Assert.Empty(messaggi)
            Assert.Equal("", CLEHHBUSF.pathLogCheckIntegrazione)
        Finally
            Directory.Delete(menu.App.AscDir, True)
        End Try
        Assert.Equal("", TestoLog(log))
    End Sub

End Class
