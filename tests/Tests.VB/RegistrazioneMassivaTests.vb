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
        database.Esegui("DELETE FROM OPERAT WHERE opnome IN ('mrossi', 'bverdi')")
        database.Esegui("INSERT INTO OPERAT (opnome, opinuso) VALUES ('mrossi', 'S'), ('bverdi', 'S')")
    End Sub

    <Fact>
    Public Sub LaRegistrazioneSiFermaDoveServeLaPrimaNotaDellErp()
        Dim menu As CLE__MENU = database.Menu()
        Dim fatture As New DataTable()
        For Each c As String In {"xx_sel", "xx_registrata", "xx_regauto", "ie_numDoc", "ie_datreg", "ie_numreg", "ie_codModelloContabile"}
            fatture.Columns.Add(c)
        Next
        fatture.Rows.Add("S", "N", "S", "FT/12", "15/01/2026", "0", "1")
        Using frm As New FRMQQREMF()
            Assert.True(frm.Init(menu, New CLE__CLDP With {.ctlPar1 = fatture}, DatabaseSytaVan.Ditta))
            frm.Show()
            Attendi()
            ' The ERP's users, to choose whose log to read
            Dim utenti As DataTable = CType(Membro(Of NTSComboBox)(frm, "cbUser").DataSource, DataTable)
            Assert.Equal({"bverdi", "mrossi"}, utenti.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("OpNome"))).Intersect({"bverdi", "mrossi"}))

            ' The entity starts with the ERP's journal entry program (BECGPRIN), which the host has not: without it the entity has no
            ' registration and no log, so the invoice is neither registered nor logged
            Assert.Null(frm.oCleRemf.oClePrin)
            Assert.Null(frm.oCleRemf.oLog)
        End Using
        Assert.Equal(0, CInt(TnetSql.ExecuteScalar("SELECT COUNT(*) FROM HHNTSPJ_FEPA_RegLog")))
    End Sub

End Class
