Imports SytaVan

''' <summary>
''' The bulk registration of received e-invoices FRMQQREMF (080, entity CLEQQREMF, data CLDQQREMF) as the console opens it, with the
''' invoices to register (ctlPar1), on the ERP's tables of the test database.
''' </summary>
<Collection("SytaVan")>
Public Class RegistrazioneMassivaTests

    Private ReadOnly database As DatabaseSytaVan

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        TabelleErp.CreaRegistrazioneMassiva(database)
        database.Esegui("DELETE FROM HHNTSPJ_FEPA_RegLog")
        database.Esegui("DELETE FROM OPERAT WHERE opnome IN ('mrossi', 'bverdi', @p0)", DatabaseSytaVan.Utente)
        database.Esegui("INSERT INTO OPERAT (opnome, opinuso) VALUES ('mrossi', 'S'), ('bverdi', 'S'), (@p0, 'S')", DatabaseSytaVan.Utente)
    End Sub

    <Fact>
    Public Sub LaRegistrazioneScriveIlSuoRegistroCheLaFinestraElenca()
        Dim menu As CLE__MENU = database.Menu()
        Dim fatture As New DataTable()
        For Each c As String In {"xx_sel", "xx_registrata", "xx_regauto", "ie_numDoc", "ie_datreg", "ie_numreg", "ie_codModelloContabile"}
            fatture.Columns.Add(c)
        Next
        fatture.Rows.Add("S", "S", "S", "FT/11", "15/01/2026", "0", "1")
        fatture.Rows.Add("S", "N", "S", "FT/12", "15/01/2026", "0", "1")
        Using frm As New FRMQQREMF()
            Assert.True(frm.Init(menu, New CLE__CLDP With {.ctlPar1 = fatture}, DatabaseSytaVan.Ditta))
            frm.Show()
            Attendi()
            ' The ERP's users, to choose whose log to read
            Dim utenti As DataTable = CType(Membro(Of NTSComboBox)(frm, "cbUser").DataSource, DataTable)
            Assert.Equal({"bverdi", "mrossi"}, utenti.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("OpNome"))).Intersect({"bverdi", "mrossi"}))

            ' Each invoice is logged: the one already registered is refused, the other stops where the registration needs the ERP
            Dim righe As String() = TnetSql.ExecuteReader("SELECT lg_record, lg_tipo, lg_descrizione FROM HHNTSPJ_FEPA_RegLog ORDER BY lg_id").Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)))).ToArray()
            Assert.Equal("FT/11|E|Documento non registrabile in quanto già registrato in contabilità.", righe(0))
            Assert.Equal(2, righe.Length)
            Assert.StartsWith("FT/12|E|", righe(1))

            ' Today's log of the session's user, read with the screen's command, shows the same rows
            Membro(Of NTSComboBox)(frm, "cbUser").SelectedValue = DatabaseSytaVan.Utente
            frm.cmdCaricaLog.PerformClick()
            Attendi()
            Assert.Equal(righe.Length, frm.grvLog.RowCount)
        End Using
    End Sub

End Class
