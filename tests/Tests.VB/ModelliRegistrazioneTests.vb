Imports System.Globalization
Imports System.Threading
Imports SytaVan

''' <summary>
''' The registration models of received e-invoices FRMQQMRFP (089, entity CLEQQMRFP 086, data CLDQQMRFP 049) on the ERP's tables of
''' the test database: a company without models opens on a new one, numbered by the counter MF; its VAT rows, counterparts and
''' suppliers take their descriptions and defaults from the ERP's codes; Salva writes the model and its rows, and refuses a model
''' the automatic registration cannot use; a model is duplicated with its rows (supplier defaults cleared) and deleted with them.
''' </summary>
<Collection("SytaVan")>
Public Class ModelliRegistrazioneTests
    Implements IDisposable

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        TabelleErp.CreaModelliRegistrazione(database)
        For Each t As String In {"HHNTSPJ_FEPA_ModelliRegistrazione", "HHNTSPJ_FEPA_MODELLI_IVA", "HHNTSPJ_FEPA_MODELLI_CONTROP", "HHNTSPJ_FEPA_ModelliFornitori"}
            database.Esegui("DELETE FROM " & t)
        Next
        ' Without models the company's counter MF starts again (the host keeps it in the database)
        Call New CLD__BASE With {.oApp = database.Menu().App}.AggNuma(DatabaseSytaVan.Ditta, "MF", " ", 0, 0, True, True, "")
        database.Esegui("DELETE FROM tabcauc WHERE tb_codcauc IN (10, 20)")
        database.Esegui("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_flriten, tb_tipmov) VALUES (10, 'Fattura acquisto', 'N', ' '), (20, 'Fattura con ritenuta', 'S', ' ')")
        database.Esegui("DELETE FROM tabciva WHERE tb_codciva = 22")
        database.Esegui("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq, tb_tipacq, tb_rilanacq) VALUES (22, 'Iva 22%', 22, ' ', 'S')")
        database.Esegui("DELETE FROM tabtacq")
        database.Esegui("INSERT INTO tabtacq (tb_codtacq, tb_destacq) VALUES ('N', 'Normale'), ('B', 'Beni ammortizzabili')")
        database.Esegui("DELETE FROM anagra WHERE codditt = @p0 AND an_conto IN (40010001, 60010001)", DatabaseSytaVan.Ditta)
        database.Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, 40010001, 'Fornitore Rossi', 'F'), (@p0, 60010001, 'Consulenze', 'S')", DatabaseSytaVan.Ditta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    Private Function Apri(ByVal menu As CLE__MENU) As FRMQQMRFP
        Dim frm As New FRMQQMRFP()
        Assert.True(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
        frm.Show()
        Attendi()
        Return frm
    End Function

    ''' <summary>A new row of a grid's table, its values given as a user types them (column by column).</summary>
    Private Shared Function Riga(ByVal dt As DataTable, ByVal ParamArray valori As Object()) As DataRow
        Dim r As DataRow = dt.NewRow()
        dt.Rows.Add(r)
        For i As Integer = 0 To valori.Length - 1 Step 2
            r(CStr(valori(i))) = valori(i + 1)
        Next
        Return r
    End Function

    ''' <summary>A header field typed by the user: its value, written into the model when the field is left.</summary>
    Private Shared Sub Scrivi(ByVal frm As Form, ByVal nome As String, ByVal valore As Object)
        Dim c As Control = Membro(Of Control)(frm, nome)
        If TypeOf c Is NTSComboBox Then
            CType(c, NTSComboBox).SelectedValue = valore
        ElseIf TypeOf c Is NTSCheckBox Then
            CType(c, NTSCheckBox).Checked = CBool(valore)
        Else
            c.Text = CStr(valore)
        End If
        For Each b As Binding In c.DataBindings
            b.WriteValue()
        Next
    End Sub

    ''' <summary>
    ''' Model 1: counterpart 60010001 at 100% (typed in its grid, in the row a click below the rows adds), VAT 22 (typed in its grid), supplier
    ''' 40010001 as default, automatic registration with causal 10.
    ''' </summary>
    Private Sub Compila(ByVal frm As FRMQQMRFP, ByVal nCausale As Integer)
        Scrivi(frm, "edtb_descrmodello", "Consulenze")
        Scrivi(frm, "edtb_causale", nCausale)
        Scrivi(frm, "edtb_tipodocbus", "F")
        Scrivi(frm, "edtb_tipocontrop", 2)
        Scrivi(frm, "edtb_regauto", True)
        Attendi()
        ' The VAT row is typed in its grid, which is then left for the counterparts' tab
        frm.grIva.Focus()
        frm.grvIva.NTSNuovo("")
        CType(frm.dcIva.Current, DataRowView)("mi_codiva") = 22
        CType(frm.dcIva.Current, DataRowView)("mi_rifnormativo") = "Art. 17"
        frm.tsGriglie.SelectedTab = frm.tabContropartite
        frm.grContro.Focus()
        frm.grvContro.NTSNuovo("")
        For Each cella As String() In {New String() {"mc_codcontocontr", "60010001"}, New String() {"mc_percentuale", "100"}}
            frm.grContro.CurrentCell = frm.grContro.CurrentRow.Cells(cella(0))
            Assert.True(frm.grContro.BeginEdit(True))
            frm.grContro.EditingControl.Text = cella(1)
            Assert.True(frm.grContro.EndEdit())
        Next
        frm.dcControp.EndEdit()
        Riga(frm.dsMrfp.Tables(frm.oCleMrfp.strTabFornitori), "mf_codconto", 40010001, "mf_default", "S")
    End Sub

    Private Function Conta(ByVal tabella As String, ByVal colonna As String, ByVal nModello As Integer) As Integer
        Return CInt(TnetSql.ExecuteScalar("SELECT COUNT(*) FROM " & tabella & " WHERE " & colonna & " = " & nModello))
    End Function

    <Fact>
    Public Sub UnModelloSiSalvaConLeSueRigheERifiutaCiòCheLaRegistrazioneAutomaticaNonUsa()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Using frm As FRMQQMRFP = Apri(menu)
            ' No model: the form opens on a new one, number 1 of the counter
            Assert.Equal(1, frm.dsMrfp.Tables(frm.oCleMrfp.strTabModelli).Rows.Count)
            Assert.Equal("1", Membro(Of Control)(frm, "edtb_codmodello").Text)
            Assert.True(frm.tlbSalva.Enabled AndAlso frm.tlbRipristina.Enabled AndAlso frm.tsGriglie.Enabled)

            ' A causal that enters the withholdings cannot be registered automatically: nothing is written
            Compila(frm, 20)
            Dim iva As DataRow = frm.dsMrfp.Tables(frm.oCleMrfp.strTabIva).Rows(0)
            Assert.Equal({"Iva 22%", "22", "N", "S", "1", "1"}, {CStr(iva("xx_desciva")), CStr(CInt(iva("mi_aliqiva"))), CStr(iva("mi_tipacq")), CStr(iva("mi_flcee")), CStr(iva("mi_codmodello")), frm.grvIva.GetRowCellDisplayText(0, frm.mi_riga)})
            frm.tlbSalva_ItemClick(Nothing, Nothing)
            Assert.Equal(0, Conta("HHNTSPJ_FEPA_ModelliRegistrazione", "tb_codmodello", 1))

            ' Counterparts must make 100%
            Scrivi(frm, "edtb_causale", 10)
            frm.dsMrfp.Tables(frm.oCleMrfp.strTabContropartite).Rows(0)("mc_percentuale") = 60
            frm.tlbSalva_ItemClick(Nothing, Nothing)
            Assert.Equal(0, Conta("HHNTSPJ_FEPA_ModelliRegistrazione", "tb_codmodello", 1))

            frm.dsMrfp.Tables(frm.oCleMrfp.strTabContropartite).Rows(0)("mc_percentuale") = 100
            frm.tlbSalva_ItemClick(Nothing, Nothing)
        End Using
        Assert.Equal("", TestoLog(log))

        Dim salvato As DataTable = TnetSql.ExecuteReader("SELECT codditt, tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto, tb_operat FROM HHNTSPJ_FEPA_ModelliRegistrazione WHERE tb_codmodello = 1")
        Assert.Equal({DatabaseSytaVan.Ditta, "Consulenze", "10", "F", "S", DatabaseSytaVan.Utente}, salvato.Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray())
        Assert.Equal(1, Conta("HHNTSPJ_FEPA_MODELLI_IVA", "mi_codmodello", 1))
        Assert.Equal(1, Conta("HHNTSPJ_FEPA_MODELLI_CONTROP", "mc_codmodello", 1))
        Assert.Equal(1, Conta("HHNTSPJ_FEPA_ModelliFornitori", "mf_codmodello", 1))

        ' Opened again, the form shows the model with its rows and their descriptions
        Using frm As FRMQQMRFP = Apri(database.Menu())
            Assert.Equal("Consulenze", Membro(Of Control)(frm, "edtb_descrmodello").Text)
            Assert.Equal("Fornitore Rossi", CStr(frm.dsMrfp.Tables(frm.oCleMrfp.strTabFornitori).Rows(0)("xx_conto")))
            Assert.Equal("Consulenze", CStr(frm.dsMrfp.Tables(frm.oCleMrfp.strTabContropartite).Rows(0)("xx_descontrop")))
        End Using
    End Sub

    <Fact>
    Public Sub UnModelloSiDuplicaConLeSueRigheESiCancella()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Using frm As FRMQQMRFP = Apri(menu)
            Compila(frm, 10)
            frm.tlbSalva_ItemClick(Nothing, Nothing)
            Assert.Equal(1, Conta("HHNTSPJ_FEPA_ModelliRegistrazione", "tb_codmodello", 1))

            frm.DuplicaModello()
            Attendi()
            Assert.Equal(2, frm.dsMrfp.Tables(frm.oCleMrfp.strTabModelli).Rows.Count)
            Assert.Equal("2", Membro(Of Control)(frm, "edtb_codmodello").Text)
            Assert.Equal({1, 1, 1}, {Conta("HHNTSPJ_FEPA_MODELLI_IVA", "mi_codmodello", 2), Conta("HHNTSPJ_FEPA_MODELLI_CONTROP", "mc_codmodello", 2), Conta("HHNTSPJ_FEPA_ModelliFornitori", "mf_codmodello", 2)})
            Assert.Equal("N", CStr(TnetSql.ExecuteScalar("SELECT mf_default FROM HHNTSPJ_FEPA_ModelliFornitori WHERE mf_codmodello = 2")))

            ' The duplicate is deleted with its rows
            frm.tlbCancella_ItemClick(Nothing, Nothing)
            Attendi()
            Assert.Equal(1, frm.dsMrfp.Tables(frm.oCleMrfp.strTabModelli).Rows.Count)

            ' The search narrows the list to the models whose description contains the text
            Membro(Of Control)(frm, "edLista").Text = "consul"
            frm.FiltraModelli()
            Assert.Equal(1, frm.dcModelli.Count)
        End Using
        Assert.Equal("", TestoLog(log))
        Assert.Equal({1, 0, 0, 0, 0}, {Conta("HHNTSPJ_FEPA_ModelliRegistrazione", "tb_codmodello", 1), Conta("HHNTSPJ_FEPA_ModelliRegistrazione", "tb_codmodello", 2),
                                       Conta("HHNTSPJ_FEPA_MODELLI_IVA", "mi_codmodello", 2), Conta("HHNTSPJ_FEPA_MODELLI_CONTROP", "mc_codmodello", 2), Conta("HHNTSPJ_FEPA_ModelliFornitori", "mf_codmodello", 2)})
    End Sub

    <Fact>
    Public Sub UnModelloTrovatoConLaRicercaMostraLeSueRighe()
        database.Esegui("INSERT INTO HHNTSPJ_FEPA_ModelliRegistrazione (codditt, tb_codmodello, tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto) VALUES (@p0, 1, 'Consulenze', 10, 'F', 'N'), (@p0, 2, 'Affitti', 10, 'F', 'N')", DatabaseSytaVan.Ditta)
        database.Esegui("INSERT INTO HHNTSPJ_FEPA_MODELLI_CONTROP (codditt, mc_codmodello, mc_riga, mc_codcontocontr, mc_percentuale) VALUES (@p0, 1, 1, 60010001, 100), (@p0, 2, 1, 60010001, 40), (@p0, 2, 2, 60010001, 60)", DatabaseSytaVan.Ditta)
        Using frm As FRMQQMRFP = Apri(database.Menu())
            ' The list narrowed to the second model: its counterparts are loaded, not those of the table's first row
            Membro(Of Control)(frm, "edLista").Text = "affitti"
            frm.FiltraModelli()
            Assert.Equal("Affitti", Membro(Of Control)(frm, "edtb_descrmodello").Text)
            Assert.Equal({"2|40", "2|60"}, frm.dsMrfp.Tables(frm.oCleMrfp.strTabContropartite).Rows.Cast(Of DataRow)().Select(Function(r) r("mc_codmodello") & "|" & CInt(r("mc_percentuale"))).ToArray())
        End Using
    End Sub

End Class
