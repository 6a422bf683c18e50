Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports DB
Imports GestoreFramework
Imports GestoreMessaggi
Imports MySqlConnector
Imports SytaVan
Imports Utility

''' <summary>
''' A MariaDB test database for the plug-ins, made as the program makes one (ClsSecurityDB.CreaNuovoDatabase and the schema
''' script), with a company, a user of a group with rights on it and the group's file types, the file archive in a temporary
''' folder; dropped at the end. No licence: the licence data stay empty, so the login state is set as after a good login
''' (ClsSecurity.ImpostaDatiLogin). The ERP host stand-in (CLE__APP, CLE__MENU) works on the same database.
''' </summary>
Public Class DatabaseSytaVan
    Implements IDisposable

    Public Const Server As String = "127.0.0.1", UtenteDb As String = "bf", PasswordDb As String = "bf"
    Public Const Ditta As String = "SYTAVAN", Utente As String = "sytavan", Gruppo As String = "SYTAVANGRP"

    Public ReadOnly NomeDb As String = "bf_test_sytavan_" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Public ReadOnly Archivio As String
    Private ReadOnly fileConnessione As String = ClsSecurityDB.PATH_APPLICAZIONE & ClsSecurityDB.NOME_FILE_CONN
    Private ReadOnly connessionePrecedente As Byte()

    Public Sub New()
        If File.Exists(fileConnessione) Then connessionePrecedente = File.ReadAllBytes(fileConnessione)
        Archivio = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), NomeDb & "_archivio")).FullName
        Dim cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        Try
            Dim errore As String = ""
            Assert.True(ClsSecurityDB.CreaNuovoDatabase(Server, NomeDb, UtenteDb, PasswordDb, "SQLSERVER", True, errore), errore)
            Assert.True(ClsSecurityDB.EseguiScriptSuDatabase(Server, NomeDb, UtenteDb, PasswordDb, "SQLSERVER",
                ClsFramework.PATH_APPLICAZIONE & "Crea database BusinessFile8_4_0.SQL", True, errore), errore)

            Call New Ditte With {.Codice = Ditta, .Descrizione = "Ditta plug-in"}.Insert()
            Call New Utenti With {.Login = Utente, .Disattivo = "N", .ObbligoCambioPwd = "N"}.Insert()
            Call New Gruppi_Anagrafe With {.CodGruppo = Gruppo, .DescrizioneEstesa = "Gruppo plug-in", .flagAmministratore = "S"}.Insert()
            Call New Gruppi_AssociazioneUtenti With {.CodGruppo = Gruppo, .Utente = Utente}.Insert()
            Call New DirittiGruppiDitta With {.CodiceDitta = Ditta, .CodGruppo = Gruppo, .Lettura = "S", .Scrittura = "S", .ConservazioneSost = "S"}.Insert()
            Call New TipiFileGestiti With {.CodGruppo = Gruppo, .Estensione = ".txt", .Descrizione = "Testo"}.Insert()

            Dim parametri As Parametri = Parametri.GetByPk(0)
            parametri.PathBaseFileIndicizzati = Archivio
            parametri.Update()
        Finally
            Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ''' <summary>The state after a good login, as the programs set it (without the licence's module checks).</summary>
    Public Sub EntraDopoIlLogin()
        Dim cambioPassword As Boolean = False
        Assert.True(ClsSecurity.ImpostaDatiLogin(Utente, "", Ditta, False, False, True, ClsStrutture.enumTipoProvenienzaLog.BATCH, cambioPassword, True))
    End Sub

    ''' <summary>The ERP session of the host on this database, for the company and user of the test; message boxes are not shown.</summary>
    Public Function Menu() As CLE__MENU
        Dim oApp As New CLE__APP()
        oApp.ConnectionString = TnetSql.ConnectionString
        oApp.Ditta = Ditta
        oApp.Db.Ditta = Ditta
        oApp.Db.Nome = NomeDb
        oApp.User.Nome = Utente
        oApp.Batch = True
        Return New CLE__MENU(oApp)
    End Function

    ''' <summary>Runs a command with parameters @p0, @p1, ... on the database.</summary>
    Public Sub Esegui(ByVal sql As String, ByVal ParamArray valori As Object())
        Dim cmd As New System.Data.SqlClient.SqlCommand(sql)
        For i As Integer = 0 To valori.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valori(i))
        Next
        TnetSql.ExecuteNonQuery(cmd)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using connessione As New MySqlConnection(New MySqlConnectionStringBuilder With {.Server = Server, .UserID = UtenteDb, .Password = PasswordDb}.ConnectionString)
            connessione.Open()
            Call New MySqlCommand("DROP DATABASE IF EXISTS `" & NomeDb & "`", connessione).ExecuteNonQuery()
        End Using
        If connessionePrecedente IsNot Nothing Then
            File.WriteAllBytes(fileConnessione, connessionePrecedente)
        Else
            File.Delete(fileConnessione)
        End If
        TnetSql.ResetStringaConnessione()
        Directory.Delete(Archivio, True)
    End Sub

End Class

<CollectionDefinition("SytaVan", DisableParallelization:=True)>
Public Class CollezioneSytaVan
    Implements ICollectionFixture(Of DatabaseSytaVan)
End Class
