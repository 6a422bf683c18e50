Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports SytaVan

''' <summary>
''' The notices of a received e-invoice FRMNOTIP (046), opened as the received e-invoices console opens it (its toolbar's notices
''' button: Init, then InitExt with the console's entity, the title, the invoice's name and SDI id): the PEC and SDI notices of
''' that invoice, and the export of the chosen one's XML.
''' </summary>
<Collection("SytaVan")>
Public Class NotifichePassiveTests
    Implements IDisposable

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        database.EntraDopoIlLogin()
        TabelleErp.CreaConsollePassive(database)
        database.Esegui("DELETE FROM HHNTSPJ_FEPA_Notifiche")
        database.Esegui("INSERT INTO HHNTSPJ_FEPA_Notifiche (fnp_nome_fattura, fnp_idSdi, fnp_tipo, fnp_dataArrivoMail, fnp_tipoPec, fnp_tipoSDI, fnp_xml, fnp_uIdNotifica) VALUES " &
                        "('IT11111111111_0001', '1001', 'P', @p0, 3, 0, '<consegna/>', 'uid-1'), ('IT11111111111_0001', '1001', 'S', @p0, 0, 7, '<decorrenza/>', 'uid-2'), " &
                        "('IT22222222222_0002', '1002', 'S', @p0, 0, 8, '<metadati/>', 'uid-3')", New Date(2024, 3, 2))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    <Fact>
    Public Sub LeNotificheDellaFatturaSiVedonoELXmlSiEsporta()
        Dim menu As CLE__MENU = database.Menu()
        menu.App.AscDir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "notifiche_" & Guid.NewGuid().ToString("N"))).FullName
        Dim log As String = NuovoLogErrori(menu.App)
        Using consolle As New FRMQQFAEP(), frm As New FRMNOTIP()
            Assert.True(consolle.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
            Assert.True(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
            frm.InitExt(consolle.oCleFaep, "Fattura: IT11111111111_0001 - id SDI: 1001", "IT11111111111_0001", "1001")
            frm.Show()
            Attendi()
            Assert.Equal("Fattura: IT11111111111_0001 - id SDI: 1001", frm.edNotifica.Text)
            Assert.Equal({"P|uid-1", "S|uid-2"}, frm.dtNotifiche.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("fnp_tipo")) & "|" & CStr(r("fnp_uIdNotifica"))).OrderBy(Function(s) s).ToArray())

            Assert.Equal("", TestoLog(log))

            ' The chosen notice's XML goes to the session's AscDir, then to the system's viewer of .xml files (none on the test machine)
            frm.grvNotifiche.FocusedRowHandle = Array.IndexOf(frm.dtNotifiche.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("fnp_uIdNotifica"))).ToArray(), "uid-2")
            frm.tlbExport_ItemClick(Nothing, Nothing)
            Assert.Equal("<decorrenza/>", File.ReadAllText(Path.Combine(menu.App.AscDir, "Notifica.xml")))
            frm.Close()
        End Using
        Directory.Delete(menu.App.AscDir, True)
    End Sub

End Class
