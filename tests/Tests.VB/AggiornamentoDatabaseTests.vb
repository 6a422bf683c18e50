Imports System.IO
Imports DB
Imports SytaVan

''' <summary>
''' The Business database update FRMQQAGDB (071) with its entity CLEQQAGDB (010) and data layer CLDQQAGDB (041): it runs the update scripts
''' the data layer carries (none are in the repo: the data layer has no script resources) past the progressive of the company database,
''' adds the program-progressive column to the release table when missing and gives back the progressives; it tells when a program has a
''' newer version, and exports the scripts.
''' </summary>
<Collection("SytaVan")>
Public Class AggiornamentoDatabaseTests

    Private ReadOnly database As DatabaseSytaVan

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        CreaRelease(database)
        database.Esegui("ALTER TABLE HHNTSPJ_FE_Release DROP COLUMN IF EXISTS hh_prog_dll")
        database.Esegui("DELETE FROM HHNTSPJ_FE_Release")
        database.Esegui("INSERT INTO HHNTSPJ_FE_Release (hh_prog) VALUES (12)")
        database.Esegui("DELETE FROM HHNTSPJ_FE_ReleaseProgrammi")
        database.Esegui("INSERT INTO HHNTSPJ_FE_ReleaseProgrammi (hh_nomeprog, hh_versione, hh_busversione) VALUES ('SytaVan.FRMQQARCA', '8.4.1.0', 'BUSNET')")
    End Sub

    <Fact>
    Public Sub LAggiornamentoDaIProgressiviEAvvisaDellaNuovaVersione()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        menu.App.AscDir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "Agdb_" & Guid.NewGuid().ToString("N"))).FullName
        Dim messaggi As New List(Of String)
        Try
            Using frm As New FRMQQAGDB()
                Assert.True(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
                AddHandler frm.oCleAgdb.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) messaggi.Add(e.Message)
                frm.Show()
                Attendi()

                frm.cmdAggiornaDb_Click(frm, EventArgs.Empty)
                Assert.Equal(0, TnetSql.ExecuteReader("SELECT hh_prog_dll FROM HHNTSPJ_FE_Release").Rows(0)(0)) ' la colonna che mancava
                Dim prog As Integer, progDll As Integer
                Assert.True(frm.oCleAgdb.AggiornaDatabase(prog, progDll), String.Join(" | ", messaggi) & TestoLog(log))
                Assert.Equal(12, prog)
                Assert.Equal(0, progDll)
                ' gli script che porterebbe si eseguono a blocchi separati da GO (non dalle parole che lo contengono)
                Assert.Equal({"ALTER TABLE T ADD GOAL INT ", " UPDATE T SET GOAL = 1"}, frm.oCleAgdb.oCldAgdb.SplitBloccoScript("ALTER TABLE T ADD GOAL INT GO UPDATE T SET GOAL = 1"))

                Dim nuovaVersione As String = "", riavvio As Boolean
                Assert.True(frm.oCleAgdb.VerificaVersioneDll("SytaVan.FRMQQARCA", "8.4.0.0", nuovaVersione, riavvio))
                Assert.Equal("8.4.1.0", nuovaVersione)
                Assert.True(riavvio)
                Assert.Equal("E' disponibile la nuova versione 8.4.1.0 per questo programma, versione corrente 8.4.0.0. Occorre riavviare Business per poter utilizzare il programma aggiornato", messaggi.Last())
                Assert.True(frm.oCleAgdb.VerificaVersioneDll("SytaVan.FRMQQARCA", "8.4.1.0", nuovaVersione, riavvio))
                Assert.False(riavvio)

                Assert.True(frm.oCleAgdb.EsportaScriptSQL())
                Assert.Empty(Directory.GetFiles(Path.Combine(menu.App.AscDir, "BNQQAGDB_ExportScriptSQL")))
            End Using
        Finally
            Directory.Delete(menu.App.AscDir, True)
        End Try
        Assert.Equal("", TestoLog(log))
    End Sub

End Class
