Imports System.Globalization
Imports System.Threading
Imports SytaVan

''' <summary>
''' The FE table mapping FRMQQMAPT (073, entity CLEQQMAPT, data CLDQQMAPT) on the ERP's tables of the test database: every mapping
''' table in its tab, the FatturaPA values in its choices; a new row of the tab in view is checked and written to its table (the
''' payment code takes its payment type from the ERP's payment), a duplicate or incomplete row is refused, the special characters
''' take no new rows. Without its tables the form closes.
''' </summary>
<Collection("SytaVan")>
Public Class MappatureFETests
    Implements IDisposable

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        TabelleErp.CreaMappatureFE(database)
        For Each t As String In {"HHNTSPJ_FE_Map_ModalitaPagamento", "HHNTSPJ_FEPA_Map_ModalitaPagamento", "HHNTSPJ_FE_Map_Natura", "HHNTSPJ_FE_Map_Caratteri",
                                 "HHNTSPJ_FE_Map_D_ModalitaPagamento", "HHNTSPJ_FE_Map_D_Natura", "HHNTSPJ_FE_Map_D_SottotipiPagamento"}
            database.Esegui("DELETE FROM " & t)
        Next
        database.Esegui("INSERT INTO HHNTSPJ_FE_Map_D_ModalitaPagamento (ModalitaPagamento, Descrizione) VALUES ('MP01', 'contanti'), ('MP05', 'bonifico')")
        database.Esegui("INSERT INTO HHNTSPJ_FE_Map_D_Natura (Natura, Descrizione) VALUES ('N4', 'esenti')")
        database.Esegui("INSERT INTO HHNTSPJ_FE_Map_D_SottotipiPagamento (SottotipoPagamento, Descrizione) VALUES ('1', 'Bonifico ordinario')")
        database.Esegui("INSERT INTO HHNTSPJ_FE_Map_Caratteri (Carattere, ID_Char, Sostituzione) VALUES ('€', 128, 'E')")
        database.Esegui("INSERT INTO HHNTSPJ_FE_Map_Natura (ID_CodiceIva, Natura) VALUES (300, 'N4')")
        database.Esegui("DELETE FROM tabpaga WHERE tb_codpaga = 7")
        database.Esegui("INSERT INTO tabpaga (codditt, tb_codpaga, tb_despaga, tb_tippaga) VALUES (@p0, 7, 'Bonifico 30 gg fm', 5)", DatabaseSytaVan.Ditta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    ''' <summary>A new row of the tab in view (the toolbar's New), its cells typed by the user, then the toolbar's Save.</summary>
    Private Shared Sub NuovaRiga(ByVal frm As FRMQQMAPT, ByVal dc As BindingSource, ByVal ParamArray valori As Object())
        frm.tlbNuovo_ItemClick(Nothing, Nothing)
        Dim r As DataRowView = CType(dc.Current, DataRowView)
        For i As Integer = 0 To valori.Length - 1 Step 2
            r(CStr(valori(i))) = valori(i + 1)
        Next
        frm.tlbSalva_ItemClick(Nothing, Nothing)
    End Sub

    Private Shared Function Righe(ByVal sql As String) As String()
        Return TnetSql.ExecuteReader(sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) CStr(v)))).ToArray()
    End Function

    <Fact>
    Public Sub OgniTabellaSiVedeEUnaRigaNuovaSiControllaESiScrive()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Using frm As New FRMQQMAPT()
            Assert.True(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
            frm.Show()
            Attendi()
            Assert.Equal(9, frm.dsMapt.Tables.Count)
            Assert.Equal("N4", CStr(frm.dsMapt.Tables("Natura").Rows(0)("Natura")))
            Assert.Equal("€", CStr(frm.dsMapt.Tables("Carattere").Rows(0)("Carattere")))
            Dim scelte As DataTable = CType(frm.modalitapagamento.NTSRepositoryComboBox.DataSource, DataTable)
            Assert.Equal({"MP01|contanti", "MP05|bonifico"}, scelte.Rows.Cast(Of DataRow)().Select(Function(r) r("cod") & "|" & r("val")).ToArray())

            ' The ERP's payment 7 is mapped to MP05: its type comes from the payment, its description shows
            frm.tbMap.SelectedTabPage = frm.tbpModalitaPagamento
            NuovaRiga(frm, frm.dcMapt_TipPag, "ID_CodicePagamento", 7, "ModalitaPagamento", "MP05")
            Assert.Equal({"5|7|MP05"}, Righe("SELECT ID_TipoPagamento, ID_CodicePagamento, ModalitaPagamento FROM HHNTSPJ_FE_Map_ModalitaPagamento"))
            Assert.Equal("Bonifico 30 gg fm", CStr(frm.dsMapt.Tables("ModalitaPagamento").Rows(0)("xx_descrpagamento")))

            ' The choice shows its description; one made in the grid keeps the code
            Dim cella As DataGridViewCell = frm.grTipPag.Rows(0).Cells(frm.modalitapagamento.Name)
            Assert.Equal("bonifico", CStr(cella.FormattedValue))
            frm.grTipPag.CurrentCell = cella
            frm.grTipPag.BeginEdit(True)
            frm.grTipPag.EditingControl.Text = "contanti"
            frm.grTipPag.EndEdit()
            Assert.Equal("MP01", CStr(frm.dsMapt.Tables("ModalitaPagamento").Rows(0)("ModalitaPagamento")))
            frm.dsMapt.Tables("ModalitaPagamento").RejectChanges()

            ' Ripristina right after a choice, the row not left, puts the value back (with no error)
            frm.grTipPag.BeginEdit(True)
            frm.grTipPag.EditingControl.Text = "contanti"
            frm.tlbRipristina_ItemClick(Nothing, Nothing)
            Assert.Equal("", TestoLog(log))
            Assert.Equal("MP05", CStr(frm.dsMapt.Tables("ModalitaPagamento").Rows(0)("ModalitaPagamento")))

            ' The same payment again is refused, and Ripristina takes the row away
            NuovaRiga(frm, frm.dcMapt_TipPag, "ID_CodicePagamento", 7, "ModalitaPagamento", "MP01")
            Assert.Single(Righe("SELECT * FROM HHNTSPJ_FE_Map_ModalitaPagamento"))
            frm.tlbRipristina_ItemClick(Nothing, Nothing)
            Assert.Equal(1, frm.dsMapt.Tables("ModalitaPagamento").Rows.Count)

            ' The FatturaPA mode MP05 of received invoices becomes the ERP's type 5, subtype 1
            frm.tbMap.SelectedTabPage = frm.tbpModalitaPagamentoFP
            NuovaRiga(frm, frm.dcMapt_ModPag, "ModalitaPagamentoFP", "MP05", "ID_TipoPagamentoFP", 5, "ID_SottotipoPagamentoFP", 1)
            Assert.Equal({"MP05|5|1"}, Righe("SELECT ModalitaPagamentoFP, ID_TipoPagamentoFP, ID_SottotipoPagamentoFP FROM HHNTSPJ_FEPA_Map_ModalitaPagamento"))

            ' The special characters take no new rows
            frm.tbMap.SelectedTabPage = frm.tbpCaratteriSpec
            frm.tlbNuovo_ItemClick(Nothing, Nothing)
            Assert.Equal(1, frm.dsMapt.Tables("Carattere").Rows.Count)
        End Using
        Assert.Equal("", TestoLog(log))
    End Sub

    <Fact>
    Public Sub IlCodiceDiPagamentoScrittoNellaRigaNeMostraTipoEDescrizione()
        Using frm As New FRMQQMAPT()
            Assert.True(frm.Init(database.Menu(), New CLE__CLDP(), DatabaseSytaVan.Ditta))
            frm.Show()
            Attendi()
            frm.tbMap.SelectedTabPage = frm.tbpModalitaPagamento
            frm.tlbNuovo_ItemClick(Nothing, Nothing)
            Dim r As DataRowView = CType(frm.dcMapt_TipPag.Current, DataRowView)
            r("ID_CodicePagamento") = 7
            Assert.Equal({"5", "Bonifico 30 gg fm"}, {CStr(r("ID_TipoPagamento")), CStr(r("xx_descrpagamento"))})
        End Using
    End Sub

    <Fact>
    Public Sub SenzaLeTabelleDiMappaturaLaFinestraSiChiude()
        database.Esegui("DROP TABLE HHNTSPJ_FE_Map_ModalitaPagamento")
        Try
            Using frm As New FRMQQMAPT()
                Assert.True(frm.Init(database.Menu(), New CLE__CLDP(), DatabaseSytaVan.Ditta))
                frm.Show()
                Attendi()
                Assert.False(frm.Visible)
                Assert.Null(frm.dsMapt)
            End Using
        Finally
            TabelleErp.CreaMappatureFE(database)
        End Try
    End Sub

End Class
