Imports System.Globalization
Imports System.Threading
Imports GestoreMessaggi
Imports SytaVan

''' <summary>
''' The customers' e-invoice data FRMQQCLIU (055; entity CLEQQCLIU 028, data CLDQQCLIU 036): the customers of the company with their
''' recipient code or PEC, read through the ERP's view, checked by the entity's rules and written back.
''' </summary>
<Collection("SytaVan")>
Public Class DatiClientiFETests
    Implements IDisposable

    Private ReadOnly database As DatabaseSytaVan
    ''' <summary>
    ''' This captures the thread's culture before the constructor sets it-IT; Dispose puts it back.
    ''' </summary>
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        database.EntraDopoIlLogin()
        TabelleErp.CreaDatiClientiFE(database)
        database.Esegui("DELETE FROM HHNTSPJ_FE_AnagraExt")
        database.Esegui("DELETE FROM anagra")
        ' There are two customers: a public body with only a VAT number and a private person with
        ' only a tax code.
        database.Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_pariva, an_codfis) VALUES (@p0, 10010001, 'Comune di Roma', 'C', '02438750586', ''), " &
                        "(@p0, 10010002, 'Mario Bianchi', 'C', '', 'BNCMRA80A01H501U')", DatabaseSytaVan.Ditta)
        database.Esegui("INSERT INTO HHNTSPJ_FE_AnagraExt (codditt, hh_conto, hh_destdiv, hh_tipo, hh_coddest, hh_pec_privato, hh_norecapiti, hh_stato) VALUES " &
                        "(@p0, 10010001, 0, 'A', 'UFABCD', '', 'N', 'A'), (@p0, 10010002, 0, 'P', 'ABC1234', '', 'N', 'A')", DatabaseSytaVan.Ditta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    <Fact>
    Public Sub IDatiDeiClientiSiLeggonoSiControllanoESiSalvano()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Dim messaggi As New List(Of String)
        Using frm As New FRMQQCLIU()
            Assert.True(frm.Init(menu, Nothing, DatabaseSytaVan.Ditta))
            Dim cle As CLEQQCLIU = frm.oCleCliU
            ' Only events with an empty TipoEvento are gathered, in the order the entity raises
            ' them.
            AddHandler cle.RemoteEvent, Sub(s As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then messaggi.Add(e.Message)
            Dim ds As DataSet = Nothing
            Assert.True(cle.LoadDati(DatabaseSytaVan.Ditta, 0, 0, "TT", "", ds))
            Dim righe As DataTable = ds.Tables("HHNTSPJ_FE_AnagraExt")
            Assert.Equal({"10010001|Comune di Roma|A", "10010002|Mario Bianchi|P"}, righe.Rows.Cast(Of DataRow)().Select(Function(r) r("hh_conto").ToString() & "|" & CStr(r("xx_conto")) & "|" & CStr(r("hh_tipo"))).ToArray())
            ' The "PA" filter narrows the same data to one of the two rows.
            Assert.True(cle.LoadDati(DatabaseSytaVan.Ditta, 0, 0, "PA", "", ds))
            Assert.Equal(1, ds.Tables("HHNTSPJ_FE_AnagraExt").Rows.Count)

            ' The dataset is reloaded with "TT" because the "PA" load replaced it with a single
            ' row.
            Assert.True(cle.LoadDati(DatabaseSytaVan.Ditta, 0, 0, "TT", "", ds))
            Dim privato As DataRow = ds.Tables("HHNTSPJ_FE_AnagraExt").Select("hh_conto = 10010002").Single()
            privato("hh_pec_privato") = "non-una-pec"
            Assert.Equal("", CStr(privato("hh_pec_privato")))
            privato("hh_pec_privato") = "bianchi@pec.example.it"
            ' The PEC is now valid, but the customer still has code ABC1234, which is neither
            ' empty nor 0000000. Save therefore refuses and raises the second message.
            Assert.False(cle.Salva(False))
            Assert.Equal({"Indirizzo PEC in formato non valido",
                          "Non è possibile impostare l'indirizzo PEC con un Codice Destinatario valorizzato e diverso da 0000000."}, messaggi)
            privato("hh_coddest") = ""
            Assert.True(cle.Salva(False))
        End Using
        ' The read runs after the form is disposed, so it sees what Save wrote to the table.
        Dim salvato As DataTable = TnetSql.ExecuteReader("SELECT hh_coddest, hh_pec_privato FROM HHNTSPJ_FE_AnagraExt WHERE hh_conto = 10010002")
        Assert.Equal("0000000|bianchi@pec.example.it", CStr(salvato.Rows(0)(0)) & "|" & CStr(salvato.Rows(0)(1)))
        Assert.Equal("", TestoLog(log))
    End Sub

End Class
