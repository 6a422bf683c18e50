Imports System.Globalization
Imports System.Threading
Imports SytaVan

''' <summary>
''' The e-invoice parameters FRMQQFEPA (067, entity CLEQQFEPA) on the ERP's table HHNTSPJ_FE_Parametri of the test database: opened by
''' the customers' import (FRMQQCLIU's toolbar) for year 0 and group IMPORTCLIU, it shows and writes only that group's values.
''' Without a licence the Business File hook finds no integration module and the form's Load closes it: the tests start where
''' the form is after its Load.
''' </summary>
<Collection("SytaVan")>
Public Class ParametriFETests
    Implements IDisposable

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        TabelleErp.CreaParametriFE(database)
        database.Esegui("DELETE FROM HHNTSPJ_FE_Parametri")
        database.Esegui("INSERT INTO HHNTSPJ_FE_Parametri (codditt, hh_anno, hh_gruppo, hh_codice, hh_valore, hh_descrizione) VALUES " &
                        "(@p0, 0, 'IMPORTCLIU', 'tipoCliente', 'A', 'Tipo cliente predefinito'), (@p0, 0, 'IMPORTCLIU', 'statoCliente', 'A', 'Stato predefinito'), " &
                        "(@p0, 0, 'QQCOFE', 'contoClienteDitta', '10010001', 'Conto cliente ditta')", DatabaseSytaVan.Ditta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    ''' <summary>The form as FRMQQCLIU's toolbar opens it (year 0, group), then as it is after its Load and first activation.</summary>
    Private Function Apri(ByVal menu As CLE__MENU, ByVal gruppo As String) As FRMQQFEPA
        Dim frm As New FRMQQFEPA()
        Assert.True(frm.Init(menu, New CLE__CLDP With {.strPar1 = "0", .strPar2 = gruppo}, DatabaseSytaVan.Ditta))
        frm.InitControls()
        frm.FRMQQFEPA_ActivatedFirst(frm, EventArgs.Empty)
        Return frm
    End Function

    <Fact>
    Public Sub IParametriDelGruppoSiVedonoESiSalvano()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Using frm As FRMQQFEPA = Apri(menu, "IMPORTCLIU")
            Assert.Equal("PARAMETRI FATTURAZIONE ELETTRONICA(Importazione clienti FE)", frm.Text)
            Dim righe As DataTable = frm.dsFepa.Tables("HHNTSPJ_FE_Parametri")
            Assert.Equal({"statoCliente|A", "tipoCliente|A"}, righe.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("hh_codice")) & "|" & CStr(r("hh_valore"))).OrderBy(Function(s) s).ToArray())
            righe.Select("hh_codice = 'tipoCliente'")(0)("hh_valore") = "P"
            Assert.True(frm.Salva())
        End Using
        Dim salvati As DataTable = TnetSql.ExecuteReader("SELECT hh_gruppo, hh_codice, hh_valore FROM HHNTSPJ_FE_Parametri ORDER BY hh_gruppo, hh_codice")
        Assert.Equal({"IMPORTCLIU|statoCliente|A", "IMPORTCLIU|tipoCliente|P", "QQCOFE|contoClienteDitta|10010001"},
                     salvati.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) CStr(v)))).ToArray())
        Assert.Equal("", TestoLog(log))
    End Sub

    <Fact>
    Public Sub UnGruppoSenzaParametriChiudeLaFinestra()
        Using frm As FRMQQFEPA = Apri(database.Menu(), "NESSUNO")
            Assert.Equal(0, frm.dsFepa.Tables("HHNTSPJ_FE_Parametri").Rows.Count)
            Assert.True(frm.IsDisposed)
        End Using
    End Sub

End Class
