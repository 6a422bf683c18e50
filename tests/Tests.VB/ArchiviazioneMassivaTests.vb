Imports System.IO
Imports System.Xml.Serialization
Imports SytaVan

''' <summary>
''' The bulk archiving FRMHHAMAS (081) with its entity CLEHHAMAS (058) and data layer CLDHHAMAS (088): it selects the ERP's documents of a
''' kind by date, series, number and last update (from the form or, in batch, from the XML parameter file) and archives each through the
''' ERP's document program. Without a licence the form's Load closes it (no integration module); behind that check the selection is
''' made, and the archiving stops where the ERP's own document program is needed: the host has none.
''' </summary>
<Collection("SytaVan")>
Public Class ArchiviazioneMassivaTests

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly messaggi As New List(Of String)

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        CreaTestmag(database)
        database.Esegui("DELETE FROM testmag WHERE codditt = @p0", DatabaseSytaVan.Ditta)
        database.Esegui("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_ultagg) VALUES " &
                        "(@p0, 'L', 2024, 'A', 15, '2024-03-01', '2024-03-02'), (@p0, 'L', 2024, 'A', 16, '2024-04-10', '2024-04-10'), " &
                        "(@p0, 'L', 2024, 'B', 3, '2024-03-12', '2024-03-12'), (@p0, 'A', 2024, 'A', 17, '2024-03-05', '2024-03-05'), " &
                        "(@p0, 'L', 2024, 'A', 18, '2024-03-20', '2024-03-21')", DatabaseSytaVan.Ditta)
    End Sub

    Private Function Apri(ByVal menu As CLE__MENU) As FRMHHAMAS
        Dim frm As New FRMHHAMAS()
        Assert.True(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
        AddHandler frm.oClehhAmas.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) messaggi.Add(e.Message)
        Return frm
    End Function

    <Fact>
    Public Sub SenzaLicenzaLaFinestraSiChiude()
        Using frm As FRMHHAMAS = Apri(database.Menu())
            frm.Show()
            Attendi()
            Assert.False(frm.Visible)
            Assert.Contains("Modulo integrazione con Business non presenti in BusinessFile", messaggi)
        End Using
    End Sub

    <Fact>
    Public Sub LElaborazioneSceglieIDocumentiESiFermaAlProgrammaDeiDocumentiDellErp()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Using frm As FRMHHAMAS = Apri(menu)
            frm.InitControls() ' la finestra dopo il suo Load
            Assert.Equal(8, CType(Membro(Of ComboBox)(frm, "cmbTipo").DataSource, DataTable).Rows.Count) ' i tipi degli impegni e ordini
            Membro(Of ComboBox)(frm, "cmbOggetto").SelectedValue = "D"
            Assert.Equal(19, CType(Membro(Of ComboBox)(frm, "cmbTipo").DataSource, DataTable).Rows.Count)
            Membro(Of ComboBox)(frm, "cmbTipo").SelectedValue = "L"
            Assert.Equal("Fattura Imm. ricevuta", Membro(Of ComboBox)(frm, "cmbTipo").Text)

            ' i documenti del tipo, nell'intervallo di date, serie e numeri, aggiornati dopo la data
            Dim dt As DataTable = Nothing
            Dim scelta As New CLDHHAMAS.structFiltri With {.codditt = DatabaseSytaVan.Ditta, .tipork = "L", .daData = New Date(2024, 3, 1), .aData = New Date(2024, 3, 31),
                                                           .daSerie = "A", .aSerie = "A", .daNumero = 0, .aNumero = 999999999, .daDataAggiornamento = New Date(1900, 1, 1)}
            Assert.True(frm.oClehhAmas.oCldhhAmas.GetDocumentiMagazzino(scelta, dt))
            Assert.Equal({15, 18}, dt.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("tm_numdoc"))).ToArray())
            scelta.daDataAggiornamento = New Date(2024, 3, 10)
            Assert.True(frm.oClehhAmas.oCldhhAmas.GetDocumentiMagazzino(scelta, dt))
            Assert.Equal({18}, dt.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("tm_numdoc"))).ToArray())

            ' un intervallo di date rovesciato non si elabora
            Membro(Of Control)(frm, "edDaData").Text = "31/03/2024"
            Membro(Of Control)(frm, "edAData").Text = "01/03/2024"
            Assert.False(frm.Elabora())
            Assert.Empty(messaggi)

            ' l'archiviazione dei documenti scelti vuole il programma dei documenti dell'ERP: l'host non lo ha
            Membro(Of Control)(frm, "edDaData").Text = "01/03/2024"
            Membro(Of Control)(frm, "edAData").Text = "31/03/2024"
            Assert.False(frm.Elabora())
            Assert.Equal("ERRORE in fase di creazione Entity veboll:" & vbCrLf & "|Classe CLEVEBOLL (BEVEBOLL) non trovata|", messaggi.Last())
        End Using
        Assert.Equal("", TestoLog(log))
    End Sub

    <Fact>
    Public Sub InBatchIFiltriVengonoDalFileDeiParametri()
        Dim menu As CLE__MENU = database.Menu()
        Dim file As String = Path.Combine(Path.GetTempPath(), "Amas_" & Guid.NewGuid().ToString("N") & ".xml")
        Dim parametri As New PARAMETRI_ELABORAZIONE With {.CODOGGETTO = "DOC_MAG", .TIPO = "L", .DA_DATA = "01/03/2024", .A_DATA = "31/03/2024",
                                                          .DA_SERIE = "A", .A_SERIE = "A", .DA_NUMDOC = 0, .A_NUMDOC = 100, .DA_DATA_AGGIORNAMENTO = ""}
        Dim scrivi = Sub()
                         Using scrittore As New StreamWriter(file)
                             Call New XmlSerializer(GetType(PARAMETRI_ELABORAZIONE)).Serialize(scrittore, parametri)
                         End Using
                     End Sub
        scrivi()
        menu.App.AvvioProgrammaParametri = file
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Try
            Using frm As FRMHHAMAS = Apri(menu)
                Dim scelta As New CLDHHAMAS.structFiltri With {.codditt = DatabaseSytaVan.Ditta}
                Dim oggetto As String = "", tipo As String = ""
                Assert.True(frm.oClehhAmas.GetFiltroByFileBatch(scelta, oggetto, tipo))
                Assert.Equal("D|Fattura Imm. ricevuta|L|A-A|0-100", oggetto & "|" & tipo & "|" & scelta.tipork & "|" & scelta.daSerie & "-" & scelta.aSerie & "|" & scelta.daNumero & "-" & scelta.aNumero)
                Assert.Equal((New Date(2024, 3, 1), New Date(2024, 3, 31), New Date(1900, 1, 1)), (scelta.daData, scelta.aData, scelta.daDataAggiornamento))

                ' il batch del programma si ferma dove serve il programma dei documenti dell'ERP, e la data di elaborazione resta quella di prima
                Assert.True(frm.StartBatch())
                Assert.StartsWith("ERRORE in fase di creazione Entity veboll:", messaggi.Last())
                Assert.Contains("<DA_DATA_AGGIORNAMENTO />", IO.File.ReadAllText(file))

                ' una data che non è una data
                parametri.A_DATA = "32/03/2024"
                scrivi()
                Assert.False(frm.oClehhAmas.GetFiltroByFileBatch(scelta, oggetto, tipo))
                Assert.Equal("Data a non correttamente valorizzata", messaggi.Last())
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub InBatchINumeriDeiDocumentiOltre255SiLeggonoDalFileDeiParametri()
        Dim menu As CLE__MENU = database.Menu()
        Dim file As String = Path.Combine(Path.GetTempPath(), "Amas_" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.WriteAllText(file, "<?xml version=""1.0"" encoding=""utf-8""?><PARAMETRI_ELABORAZIONE><CODOGGETTO>DOC_MAG</CODOGGETTO><TIPO>L</TIPO>" &
                             "<DA_NUMDOC>300</DA_NUMDOC><A_NUMDOC>400</A_NUMDOC><DA_SERIE>A</DA_SERIE><A_SERIE>A</A_SERIE>" &
                             "<DA_DATA>01/03/2024</DA_DATA><A_DATA>31/03/2024</A_DATA><DA_DATA_AGGIORNAMENTO /></PARAMETRI_ELABORAZIONE>")
        menu.App.AvvioProgrammaParametri = file
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Try
            Using frm As FRMHHAMAS = Apri(menu)
                Dim scelta As New CLDHHAMAS.structFiltri With {.codditt = DatabaseSytaVan.Ditta}
                Dim oggetto As String = "", tipo As String = ""
                Assert.True(frm.oClehhAmas.GetFiltroByFileBatch(scelta, oggetto, tipo))
                Assert.Equal("300-400", scelta.daNumero & "-" & scelta.aNumero)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
            IO.File.Delete(file)
        End Try
    End Sub

End Class
