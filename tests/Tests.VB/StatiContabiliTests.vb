Imports SytaVan

''' <summary>
''' The accounting states of received e-invoices FRMQQSTCO (040, entity CLEQQSTCO) and their visibility to the ERP's users
''' (entity CLEQQVIUT, data CLDQQVIUT) on the ERP's tables of the test database.
''' </summary>
<Collection("SytaVan")>
Public Class StatiContabiliTests

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly messaggi As New List(Of String)

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        TabelleErp.CreaStatiContabili(database)
        database.Esegui("DELETE FROM HHNTSPJ_FE_StatoContabile")
        database.Esegui("DELETE FROM HHNTSPJ_FE_StatiContabili_Visibilita")
        database.Esegui("INSERT INTO HHNTSPJ_FE_StatoContabile (tb_idstatocontabile, tb_descrizione, tb_fatturaregistrabile, tb_ordinevisualizzazione) VALUES (1, 'Da controllare', 'N', 20), (5, 'Da registrare', 'S', 10)")
    End Sub

    Private Shared Function Righe(ByVal sql As String) As String()
        Return TnetSql.ExecuteReader(sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) CStr(v)))).ToArray()
    End Function

    Private Sub Messaggio(ByVal sender As Object, ByRef e As NTSEventArgs)
        If e.TipoEvento = "" Then messaggi.Add(e.Message)
    End Sub

    <Fact>
    Public Sub UnoStatoNuovoPrendeIlCodiceSuccessivoESiScriveEUnoSiCancella()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Using frm As New FRMQQSTCO()
            ' Opened on state 5 (the code from the parameter's sixth character): an existing state keeps its code
            Assert.True(frm.Init(menu, New CLE__CLDP With {.strParam = "APRI;5"}, DatabaseSytaVan.Ditta))
            frm.Show()
            Attendi()
            Assert.Equal("5", CStr(CType(frm.dcStco.Current, DataRowView)("tb_idstatocontabile")))
            Assert.False(frm.tb_idstatocontabile.Enabled)

            ' The toolbar's buttons are not covered: the control at Salva's place is the toolbar
            Dim barra As ToolStrip = frm.tlbMain.ToolStrip
            Dim punto As Drawing.Point = barra.PointToScreen(barra.Items("tlbSalva").Bounds.Location + New Drawing.Size(3, 3))
            Dim sotto As Control = frm
            Do While sotto.GetChildAtPoint(sotto.PointToClient(punto)) IsNot Nothing
                sotto = sotto.GetChildAtPoint(sotto.PointToClient(punto))
            Loop
            Assert.Same(barra, sotto)

            ' A new state takes the highest code plus one
            frm.tlbNuovo_ItemClick(Nothing, Nothing)
            Dim r As DataRowView = CType(frm.dcStco.Current, DataRowView)
            Assert.Equal(6, CInt(r("tb_idstatocontabile")))
            r("tb_descrizione") = "Sospesa"
            ' "Fattura Registrabile" ticked in the grid (as a click does) is written as S
            Dim cella As DataGridViewCell = frm.grStatiContabili.CurrentRow.Cells("tb_fatturaregistrabile")
            frm.grStatiContabili.CurrentCell = cella
            frm.grStatiContabili.BeginEdit(False)
            CType(cella, IDataGridViewEditingCell).EditingCellFormattedValue = True
            frm.grStatiContabili.EndEdit()
            frm.tlbSalva_ItemClick(Nothing, Nothing)
            Assert.Equal({"1|Da controllare|N", "5|Da registrare|S", "6|Sospesa|S"}, Righe("SELECT tb_idstatocontabile, tb_descrizione, tb_fatturaregistrabile FROM HHNTSPJ_FE_StatoContabile ORDER BY 1"))

            ' A code emptied in the grid is refused: the row stays unsaved (shown once) until it is given a code
            frm.tlbNuovo_ItemClick(Nothing, Nothing)
            CType(frm.dcStco.Current, DataRowView)("tb_descrizione") = "Bloccata"
            Dim griglia As DataGridView = frm.grStatiContabili
            griglia.CurrentCell = griglia.CurrentRow.Cells("tb_idstatocontabile")
            griglia.BeginEdit(True)
            griglia.EditingControl.Text = ""
            Assert.False(frm.Salva())
            Assert.Equal(3, Righe("SELECT tb_idstatocontabile FROM HHNTSPJ_FE_StatoContabile").Length)
            Assert.Equal(frm.dcStco.Count, griglia.Rows.Count)
            griglia.EditingControl.Text = "9"
            Assert.True(frm.Salva())
            Assert.Equal("9|Bloccata", Righe("SELECT tb_idstatocontabile, tb_descrizione FROM HHNTSPJ_FE_StatoContabile ORDER BY 1").Last())

            ' A description changed in the grid is saved when the user goes to another row
            griglia.CurrentCell = griglia.Rows(0).Cells("tb_descrizione")
            griglia.CurrentCell.Value = "Prima"
            griglia.CurrentCell = griglia.Rows(1).Cells("tb_descrizione")
            Assert.Contains(CStr(griglia.Rows(0).Cells("tb_idstatocontabile").Value) & "|Prima", Righe("SELECT tb_idstatocontabile, tb_descrizione FROM HHNTSPJ_FE_StatoContabile"))

            ' A state is deleted at once
            frm.dcStco.Position = 0
            frm.tlbCancella_ItemClick(Nothing, Nothing)
            Assert.Equal({"5", "6", "9"}, Righe("SELECT tb_idstatocontabile FROM HHNTSPJ_FE_StatoContabile ORDER BY 1"))
        End Using
        Assert.Equal("", TestoLog(log))
    End Sub

    <Fact>
    Public Sub LaVisibilitàDiUnoStatoVuoleUnoStatoEUnUtenteInUso()
        database.Esegui("DELETE FROM OPERAT WHERE opnome IN ('mrossi', 'uscito')")
        database.Esegui("INSERT INTO OPERAT (opnome, opinuso) VALUES ('mrossi', 'S'), ('uscito', 'N')")
        Dim menu As CLE__MENU = database.Menu()
        Dim viut As New CLEQQVIUT()
        AddHandler viut.RemoteEvent, AddressOf Messaggio
        Assert.True(viut.Init(menu.App, Nothing, Nothing, "", False, "", ""))
        Dim ds As DataSet = Nothing
        Assert.True(viut.Apri(DatabaseSytaVan.Ditta, ds))

        ' The states to choose from: all of them first, then by their order
        Dim scelte As DataSet = Nothing
        Assert.True(viut.GetDatiCombo(scelte, ""))
        Assert.Equal({"-1|(Tutti gli stati)", "5|Da registrare", "1|Da controllare"}, scelte.Tables("STACON").Rows.Cast(Of DataRow)().Select(Function(c) c("cod") & "|" & c("val")).ToArray())

        viut.Nuovo()
        Dim r As DataRow = ds.Tables("HHNTSPJ_FE_StatiContabili_Visibilita").Rows(0)
        For Each prova As Object() In {New Object() {0, "mrossi", "Inserire un ID stato contabile compreso tra 1 e 9999 oppure -1 per tutti gli stati"},
                                      New Object() {5, " ", "Utente obbligatorio."}, New Object() {5, "uscito", "Utente non esistente"}}
            r("id_statocontabile") = prova(0)
            r("utente") = prova(1)
            Assert.False(viut.Salva(False))
            Assert.Equal(CStr(prova(2)), messaggi.Last())
        Next
        r("utente") = "mrossi"
        Assert.True(viut.Salva(False))
        Assert.Equal({DatabaseSytaVan.Ditta & "|mrossi|5"}, Righe("SELECT ditta, utente, id_statocontabile FROM HHNTSPJ_FE_StatiContabili_Visibilita"))

        ' Read again (with its id), the row is changed to all the states, then deleted
        Assert.True(viut.Apri(DatabaseSytaVan.Ditta, ds))
        ds.Tables("HHNTSPJ_FE_StatiContabili_Visibilita").Rows(0)("id_statocontabile") = -1
        Assert.True(viut.Salva(False))
        Assert.Equal({"mrossi|-1"}, Righe("SELECT utente, id_statocontabile FROM HHNTSPJ_FE_StatiContabili_Visibilita"))
        ds.Tables("HHNTSPJ_FE_StatiContabili_Visibilita").Rows(0).Delete()
        Assert.True(viut.Salva(True))
        Assert.Empty(Righe("SELECT * FROM HHNTSPJ_FE_StatiContabili_Visibilita"))
        Assert.Equal(3, messaggi.Count)
    End Sub

End Class
