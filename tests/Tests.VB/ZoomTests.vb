Imports SytaVan

''' <summary>
''' The lookup FRMHHZOOM (042, entity CLEHHZOOM 019, data layer CLDHHZOOM 052) on a table of the ERP: at first it lists every row of
''' its query, a description (with * and ? as wildcards, or contained when optimistic) narrows the list, and the chosen row goes
''' back to the caller as its values joined by "|".
''' </summary>
<Collection("SytaVan")>
Public Class ZoomTests

    Private ReadOnly database As DatabaseSytaVan

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        database.Esegui("CREATE TABLE IF NOT EXISTS tabpaga (codditt VARCHAR(12), tb_codpaga SMALLINT, tb_despaga VARCHAR(40))")
        database.Esegui("DELETE FROM tabpaga")
        database.Esegui("INSERT INTO tabpaga (codditt, tb_codpaga, tb_despaga) VALUES (@p0, 1, 'Bonifico 30 gg'), (@p0, 2, 'Rimessa diretta'), (@p0, 3, 'Bonifico 60 gg')", DatabaseSytaVan.Ditta)
    End Sub

    Private Shared Function Righe(ByVal frm As FRMHHZOOM) As String()
        Return frm.dsHltb.Tables("ZOOMTABPAGA").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("descrizioneNts"))).ToArray()
    End Function

    <Fact>
    Public Sub LaDescrizioneRestringeLElencoELaRigaSceltaTornaAlChiamante()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Dim param As New CLE__PATB()
        Using frm As New FRMHHZOOM()
            Assert.True(frm.Init(menu, "ZOOMTABPAGA", param, "select tb_codpaga as codicents, tb_despaga as descrizioneNts from tabpaga", "", _
                                 "Codice pagamento", "Descrizione", "tb_despaga", "Zoom pagamenti", DatabaseSytaVan.Ditta))
            frm.Show()
            Attendi()
            Assert.Equal("Zoom pagamenti", frm.Text)
            Assert.Equal({"Bonifico 30 gg", "Rimessa diretta", "Bonifico 60 gg"}, Righe(frm))

            Membro(Of Control)(frm, "edDescr").Text = "bonifico*"
            frm.cmdRicerca_Click(frm, EventArgs.Empty)
            Attendi()
            Assert.Equal({"Bonifico 30 gg", "Bonifico 60 gg"}, Righe(frm))

            Membro(Of CheckBox)(frm, "ckOttimistico").Checked = True
            Membro(Of Control)(frm, "edDescr").Text = "diretta"
            frm.cmdRicerca_Click(frm, EventArgs.Empty)
            Attendi()
            Assert.Equal("*diretta*", Membro(Of Control)(frm, "edDescr").Text)
            Assert.Equal({"Rimessa diretta"}, Righe(frm))
            ' Each search shows the columns once
            Assert.Equal(2, Membro(Of NTSGrid)(frm, "grZoom").Columns.Count)

            Membro(Of Control)(frm, "edDescr").Text = "*60*"
            frm.cmdRicerca_Click(frm, EventArgs.Empty)
            Attendi()
            Membro(Of NTSGridView)(frm, "grvZoom").FocusedRowHandle = 0
            frm.cmdSeleziona_Click(frm, EventArgs.Empty)
            Assert.Equal("3|Bonifico 60 gg", param.strOut)
        End Using
        Assert.Equal("", TestoLog(log))
    End Sub

End Class
