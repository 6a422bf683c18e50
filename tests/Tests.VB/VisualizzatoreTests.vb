Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports GestoreFramework
Imports GestoreMessaggi
Imports SytaVan
Imports Utility

''' <summary>
''' The document viewer FRMQQVIBF with its entity CLEQQVIBF (002) on documents archived by the program's bulk archiving, and its search
''' dialog FRMQQFIDN. Without a licence the viewer's Load closes it (the Business File hook finds no integration module) and the preview
''' of a document cannot be drawn (the SDK's preview needs the integration module and the imaging licence): the tests start behind
''' those checks, where the form is after its Load, and choose a category, move among its documents and search them.
''' </summary>
<Collection("SytaVan")>
Public Class VisualizzatoreTests
    Implements IDisposable

    Private ReadOnly database As DatabaseSytaVan
    ''' <summary>
    ''' Each instance gets its own folder under the system temp path, named with a fresh GUID. The
    ''' archiving sources are written beneath it, and Dispose deletes the whole tree.
    ''' </summary>
    Private ReadOnly cartella As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "Visualizzatore_" & Guid.NewGuid().ToString("N"))).FullName
    ''' <summary>
    ''' Field initializers run before the constructor body, so this holds the culture from before
    ''' the switch to it-IT, and Dispose puts it back.
    ''' </summary>
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
    ''' <summary>
    ''' Read before the constructor sets ToGestore, so Dispose can restore the setting the test run
    ''' had before this class.
    ''' </summary>
    Private ReadOnly tipoMessaggio As ClsStrutture.enumMessaggeType = ClsGestioneMessaggi.TipoMessaggio
    ''' <summary>
    ''' Set once in the constructor and used by every test to choose the category in the viewer and
    ''' in the search dialog.
    ''' </summary>
    Private ReadOnly codCategoria As Integer

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        ' Set before CategoriaConDocumenti runs, because its assertions report failures through
        ' Messaggi, which reads the error list of ClsGestioneMessaggi.
        ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore
        ' The dates below are written day first. For example, "30/06/2024" is read as 30 June
        ' under it-IT and is not a valid month-first date.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT") ' la cultura del programma
        ' Runs before the category is looked up or saved, so CategoriaConDocumenti works on the
        ' logged-in session.
        database.EntraDopoIlLogin()
        ' Each file name gives Cliente, Anno and Data. The tests rely on these three: from
        ' 01/01/2024 to 30/06/2024 only Bianchi (10-02-2024) falls in range. ">=" 01/01/2024
        ' matches Bianchi and Verdi (20-09-2024), and "ian" is contained only in Bianchi.
        codCategoria = CategoriaConDocumenti("Fatture clienti", "Rossi_2023_15-03-2023.txt", "Bianchi_2024_10-02-2024.txt", "Verdi_2024_20-09-2024.txt")
    End Sub

    ''' <summary>
    ''' Only the culture, the message type and the folder are undone. The category, its documents
    ''' and the parameters stay in the shared database, which is why CategoriaConDocumenti first
    ''' looks for an existing category.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio
        Thread.CurrentThread.CurrentCulture = cultura
        ' Recursive, so the sorgenti folder and the archived source files go with it.
        Directory.Delete(cartella, True)
    End Sub

    ''' <summary>
    ''' The category (fields Cliente, Anno and Data), its documents archived from files named Cliente_Anno_Data.txt by the bulk archiving, and the
    ''' category as the parameters' attachments category (shown by the viewer also without the licence's modules).
    ''' </summary>
    Private Function CategoriaConDocumenti(ByVal descrizione As String, ByVal ParamArray files As String()) As Integer
        ' xUnit builds a new instance for each test, so the constructor runs each time. After the
        ' first run the category is found here and its code is returned, with no second archiving
        ' and no repeat of the parameters update. SingleOrDefault throws if two categories share
        ' the description.
        Dim testata As TestaCategoria = ClsCategoria.GetTestateOrderBy("Descrizione").SingleOrDefault(Function(t) t.Descrizione = descrizione)
        If testata IsNot Nothing Then Return testata.Codice.Value

        ' Three fields at positions 1 to 3. Cliente and Anno are type "A", with lengths 40 and 4,
        ' and Data is type "D" with length 10. The mapping below uses the same lengths.
        Dim categoria As New ClsCategoria(Nothing)
        categoria.TestataCAT.Descrizione = descrizione
        categoria.CorpoCAT = New List(Of CorpoCategoria) From {
            New CorpoCategoria(Nothing) With {.Nome = "Cliente", .Descrizione = "Cliente", .Tipo = "A", .Lunghezza = 40, .Posizione = 1, .Visibile = True, .ValDefault = ""},
            New CorpoCategoria(Nothing) With {.Nome = "Anno", .Descrizione = "Anno", .Tipo = "A", .Lunghezza = 4, .Posizione = 2, .Visibile = True, .ValDefault = ""},
            New CorpoCategoria(Nothing) With {.Nome = "Data", .Descrizione = "Data", .Tipo = "D", .Lunghezza = 10, .Posizione = 3, .Visibile = True, .ValDefault = "*"}}
        ' The category is saved with empty lists of file name rules, user visibility and barcode
        ' mappings.
        categoria.RegolaNomeFile = New List(Of ClsRegolaNomeFile)
        categoria.UtenteVisibilita = New List(Of ClsUtenteVisibilita)
        categoria.BarcodeMappatura = New List(Of GestoreFramework.ClsBarcodeMappatura)
        ' If the save fails, the joined error descriptions become the assertion message.
        Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi())
        ' The code is read back by description after the save. Single requires exactly one
        ' category with that description at this point.
        Dim cod As Integer = ClsCategoria.GetTestateOrderBy("Descrizione").Single(Function(t) t.Descrizione = descrizione).Codice.Value

        ' The field objects built above were given no NumCampo. The mapping reads NumCampo.Value,
        ' so the category is reloaded by its code first.
        Assert.True(categoria.ValorizzaClasseCategoriaByCodice(cod))
        ' The file name is split on "_", and items with index 0, 1 and 2 feed Cliente, Anno and
        ' Data. For Rossi_2023_15-03-2023.txt, piece 0 ("Rossi") becomes Cliente, as the tests
        ' assert. XmlSerializer writes INIZIO and LUNGHEZZA only when their Specified flags are
        ' True.
        Dim mappatura As New CATEGORIA_ELAB With {.CODCAT = cod, .SEPARATORE = "_", .ITEMS = {
            New CATEGORIA_ELABITEM With {.INDICE = "0", .ATTRIBUTI = {New CATEGORIA_ELABITEMATTRIBUTO With {.CODCAMPO = categoria.CorpoCAT.Single(Function(c) c.Nome = "Cliente").NumCampo.Value, .INIZIO = 0, .INIZIOSpecified = True, .LUNGHEZZA = 40, .LUNGHEZZASpecified = True, .OBBLIGATORIO = "S"}}},
            New CATEGORIA_ELABITEM With {.INDICE = "1", .ATTRIBUTI = {New CATEGORIA_ELABITEMATTRIBUTO With {.CODCAMPO = categoria.CorpoCAT.Single(Function(c) c.Nome = "Anno").NumCampo.Value, .INIZIO = 0, .INIZIOSpecified = True, .LUNGHEZZA = 4, .LUNGHEZZASpecified = True, .OBBLIGATORIO = "S"}}},
            New CATEGORIA_ELABITEM With {.INDICE = "2", .ATTRIBUTI = {New CATEGORIA_ELABITEMATTRIBUTO With {.CODCAMPO = categoria.CorpoCAT.Single(Function(c) c.Nome = "Data").NumCampo.Value, .INIZIO = 0, .INIZIOSpecified = True, .LUNGHEZZA = 10, .LUNGHEZZASpecified = True, .OBBLIGATORIO = "S"}}}}}
        ' The mapping file sits in the system temp folder, not in cartella, so the Finally below
        ' deletes it even when archiving throws or fails.
        Dim fileMappatura As String = Path.Combine(Path.GetTempPath(), "Mappatura_" & Guid.NewGuid().ToString("N") & ".xml")
        Using scrittore As New StreamWriter(fileMappatura)
            Call New XmlSerializer(GetType(CATEGORIA_ELAB)).Serialize(scrittore, mappatura)
        End Using
        ' Only the three source files go in this folder. Each one's content is "documento "
        ' followed by its name.
        Dim sorgenti As String = Directory.CreateDirectory(Path.Combine(cartella, "sorgenti")).FullName
        For Each f As String In files
            File.WriteAllText(Path.Combine(sorgenti, f), "documento " & f)
        Next
        ' Passed in empty; its content is not read afterwards.
        Dim log As String = ""
        Try
            Assert.True(ClsArchiviazioneMassiva.ArchiviazioneMassiva(sorgenti, fileMappatura, cod, False, False, False, log), Messaggi())
        Finally
            File.Delete(fileMappatura)
        End Try

        ' Done after the archiving, so the attachments category is set only once its documents
        ' exist. The row with key 0 is the one updated.
        Dim parametri As DB.Parametri = DB.Parametri.GetByPk(0)
        parametri.idCategorieAllegati = cod
        parametri.Update()
        Return cod
    End Function

    ''' <summary>
    ''' One description per line; an empty string when the list has no errors.
    ''' </summary>
    Private Shared Function Messaggi() As String
        Return String.Join(Environment.NewLine, ClsGestioneMessaggi.GetListaMessaggiErrore().Select(Function(e) e.Descrizione))
    End Function

    ''' <summary>The viewer opened as the host's menu opens it, then as it is after its Load and first activation.</summary>
    Private Function ApriVisualizzatore(ByVal menu As CLE__MENU) As FRMQQVIBF
        Dim frm As New FRMQQVIBF()
        ' Init must succeed with the menu, an empty CLE__CLDP and the company before the controls
        ' are built.
        Assert.True(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
        frm.InitControls()
        ' Called last, after InitControls has created the controls.
        frm.LoadSdk()
        Return frm
    End Function

    Private Shared Function Cliente(ByVal frm As FRMQQVIBF) As String
        ' Throws if no document is current, or if the document has no Cliente value or more than
        ' one.
        Return frm.oCleVibf.oDocCorrente.ValoriCorpo.Single(Function(v) v.CorpoCat.Nome = "Cliente").Valore
    End Function

    Private Shared Function Posizione(ByVal frm As FRMQQVIBF) As String
        ' The number box and the label are concatenated. For example, "2" and " di 3" give "2 di
        ' 3". The search tests compare the label alone, " di 3".
        Return Membro(Of Control)(frm, "edNumeroDoc").Text & Membro(Of Control)(frm, "lbNumMassDoc").Text
    End Function

    <Fact>
    Public Sub SceltaLaCategoriaSiScorronoISuoiDocumenti()
        Using frm As FRMQQVIBF = ApriVisualizzatore(database.Menu())
            Dim categorie As DataTable = CType(Membro(Of ComboBox)(frm, "cbCategoria").DataSource, DataTable)
            ' "(Nessuna)" comes first. Until a category is chosen, no document is current.
            Assert.Equal({"(Nessuna)", "Fatture clienti"}, categorie.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Descrizione"))).ToArray())
            Assert.Null(frm.oCleVibf.oDocCorrente)

            ' Choosing the category in the combo loads its documents and shows the first.
            Membro(Of ComboBox)(frm, "cbCategoria").SelectedValue = codCategoria
            ' Clients are read from the database in the viewer's list order, so clienti(i) is the
            ' client of the document at position i+1. The order is sorted only for the comparison
            ' below.
            Dim clienti As String() = frm.oCleVibf.lstListaDocumenti.Select(Function(d) ClsDocumento.GetDocumentoById(codCategoria, d.idDocumento, False).ValoriCorpo.Single(Function(v) v.CorpoCat.Nome = "Cliente").Valore).ToArray()
            Assert.Equal({"Bianchi", "Rossi", "Verdi"}, clienti.OrderBy(Function(c) c).ToArray())
            Assert.Equal("1 di 3", Posizione(frm))
            Assert.Equal(clienti(0), Cliente(frm))
            ' i campi del documento, con il loro valore
            Assert.Contains(Membro(Of Control)(frm, "pnAttributes").Controls.Cast(Of Control)(), Function(c) c.Text = clienti(0))

            frm.cmdSuccDoc_Click(frm, EventArgs.Empty)
            Assert.Equal("2 di 3", Posizione(frm))
            Assert.Equal(clienti(1), Cliente(frm))

            ' After moving to the last document, "next" leaves the viewer on "3 di 3" rather than
            ' going past the end.
            frm.cmdUltimoDoc_Click(frm, EventArgs.Empty)
            Assert.Equal("3 di 3", Posizione(frm))
            Assert.Equal(clienti(2), Cliente(frm))
            frm.cmdSuccDoc_Click(frm, EventArgs.Empty)
            Assert.Equal("3 di 3", Posizione(frm))

            frm.cmdPrecDoc_Click(frm, EventArgs.Empty)
            Assert.Equal(clienti(1), Cliente(frm))
            frm.cmdPrimoDoc_Click(frm, EventArgs.Empty)
            Assert.Equal("1 di 3", Posizione(frm))

            ' il numero scritto nella barra porta a quel documento
            Membro(Of Control)(frm, "edNumeroDoc").Text = "3"
            Assert.Equal(clienti(2), Cliente(frm))
            Assert.Equal("3 di 3", Posizione(frm))

            ' l'anteprima è del documento corrente (l'immagine no: serve la licenza)
            Assert.Contains(clienti(2) & "_", Membro(Of NTSPictureBox)(frm, "picAnteprima").ToolTip)

            ' dopo un aggiornamento della barra che lascia lo stesso numero, il numero scritto porta ancora a quel documento
            frm.cmdUltimoDoc_Click(frm, EventArgs.Empty)
            ' The last-document button leaves the box at "3". Writing "1" must still move to the
            ' first document.
            Membro(Of Control)(frm, "edNumeroDoc").Text = "1"
            Assert.Equal(clienti(0), Cliente(frm))
        End Using
    End Sub

    <Fact>
    Public Sub LaRicercaTrovaIDocumentiEIlVisualizzatoreMostraQuelloScelto()
        ' The same menu is passed to both the viewer and the search dialog.
        Dim menu As CLE__MENU = database.Menu()
        Using frm As FRMQQVIBF = ApriVisualizzatore(menu)
            Membro(Of ComboBox)(frm, "cbCategoria").SelectedValue = codCategoria

            ' la ricerca come la apre il visualizzatore (tlbFiltro), con i filtri della categoria
            Dim filtri As New List(Of ClsFiltroGenerico)
            Dim aggiuntivo As New ClsFiltroGenerico
            frm.oCleVibf.ImpostaFiltroDocumenti(codCategoria, filtri)
            frm.oCleVibf.ImpostaFiltroAggiuntivoDocumenti(codCategoria, aggiuntivo)
            ' The filters are built as the viewer builds them for tlbFiltro. ctlPar2 passes the
            ' viewer's current filters, and ctlPar3 and ctlPar4 pass the category's filters.
            Dim cldp As New CLE__CLDP With {.dPar1 = codCategoria, .ctlPar1 = ClsStrutture.enumProvenienzaZoom.qQinternoDelleicone, .ctlPar2 = frm.lstFiltriDocCorrente, .ctlPar3 = filtri, .ctlPar4 = aggiuntivo}
            Using ricerca As New FRMQQFIDN()
                Assert.True(ricerca.Init(menu, cldp, DatabaseSytaVan.Ditta))
                ricerca.Show()
                Attendi()
                ' all'apertura: tutti i documenti della categoria
                Assert.Equal(" di 3", Membro(Of Control)(ricerca, "lbNumMassDoc").Text)

                ' il filtro su Cliente "contiene" "ian" trova Bianchi
                Dim campo As CorpoCategoria = ricerca.lstValoriCorpoDocumento.Single(Function(v) v.CorpoCat.Nome = "Cliente").CorpoCat
                ' The text box is found in pnTop by the name GetNomeFiltro gives for "txt" and the
                ' field. "ian" is contained in Bianchi only.
                Membro(Of Control)(ricerca, "pnTop").Controls(ricerca.oCleVibf.GetNomeFiltro("txt", campo)).Text = "ian"
                ricerca.tlbAggiornaFiltro_ItemClick(ricerca, Nothing)
                Attendi()
                Assert.Equal(" di 1", Membro(Of Control)(ricerca, "lbNumMassDoc").Text)

                ' The single row found is focused before it is chosen.
                Membro(Of NTSGridView)(ricerca, "grdvDocumenti").FocusedRowHandle = 0
                ricerca.cmdSeleziona_Click(ricerca, EventArgs.Empty)
            End Using

            ' il visualizzatore mostra i documenti trovati, con quello scelto
            Dim scelto As Integer = Convert.ToInt32(cldp.dPar5)
            frm.ImpostaRicerca(scelto, CType(cldp.ctlPar5, List(Of ClsFiltroGenerico)), False)
            Assert.Equal("Bianchi", Cliente(frm))
            Assert.Equal("1 di 1", Posizione(frm))
        End Using
    End Sub

    <Fact>
    Public Sub LaDataFinaleNascostaDaUnAltroOperatoreNonLimitaLaRicerca()
        Dim menu As CLE__MENU = database.Menu()
        Using frm As FRMQQVIBF = ApriVisualizzatore(menu)
            Membro(Of ComboBox)(frm, "cbCategoria").SelectedValue = codCategoria
            Dim filtri As New List(Of ClsFiltroGenerico)
            Dim aggiuntivo As New ClsFiltroGenerico
            frm.oCleVibf.ImpostaFiltroDocumenti(codCategoria, filtri)
            frm.oCleVibf.ImpostaFiltroAggiuntivoDocumenti(codCategoria, aggiuntivo)
            Dim cldp As New CLE__CLDP With {.dPar1 = codCategoria, .ctlPar1 = ClsStrutture.enumProvenienzaZoom.qQinternoDelleicone, .ctlPar2 = frm.lstFiltriDocCorrente, .ctlPar3 = filtri, .ctlPar4 = aggiuntivo}
            Using ricerca As New FRMQQFIDN()
                Assert.True(ricerca.Init(menu, cldp, DatabaseSytaVan.Ditta))
                ricerca.Show()
                Attendi()
                Dim campo As CorpoCategoria = ricerca.lstValoriCorpoDocumento.Single(Function(v) v.CorpoCat.Nome = "Data").CorpoCat
                Dim pnTop As Control = Membro(Of Control)(ricerca, "pnTop")

                ' Data "da" 01/01/2024 a 30/06/2024 trova Bianchi
                CType(pnTop.Controls(ricerca.oCleVibf.GetNomeFiltro("cmb", campo)), NTSComboBox).SelectedValue = "da"
                pnTop.Controls(ricerca.oCleVibf.GetNomeFiltro("dt", campo)).Text = "01/01/2024"
                pnTop.Controls(ricerca.oCleVibf.GetNomeFiltro("dtA", campo)).Text = "30/06/2024"
                ricerca.tlbAggiornaFiltro_ItemClick(ricerca, Nothing)
                Attendi()
                Assert.Equal(" di 1", Membro(Of Control)(ricerca, "lbNumMassDoc").Text)

                ' passato a ">=", la seconda data si nasconde e non conta più: Bianchi e Verdi
                CType(pnTop.Controls(ricerca.oCleVibf.GetNomeFiltro("cmb", campo)), NTSComboBox).SelectedValue = ">="
                ricerca.tlbAggiornaFiltro_ItemClick(ricerca, Nothing)
                Attendi()
                Assert.Equal(" di 2", Membro(Of Control)(ricerca, "lbNumMassDoc").Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UnOperatoreSullaDataSenzaDataNonFiltraLaRicerca()
        Dim menu As CLE__MENU = database.Menu()
        Using frm As FRMQQVIBF = ApriVisualizzatore(menu)
            Membro(Of ComboBox)(frm, "cbCategoria").SelectedValue = codCategoria
            Dim filtri As New List(Of ClsFiltroGenerico)
            Dim aggiuntivo As New ClsFiltroGenerico
            frm.oCleVibf.ImpostaFiltroDocumenti(codCategoria, filtri)
            frm.oCleVibf.ImpostaFiltroAggiuntivoDocumenti(codCategoria, aggiuntivo)
            Dim cldp As New CLE__CLDP With {.dPar1 = codCategoria, .ctlPar1 = ClsStrutture.enumProvenienzaZoom.qQinternoDelleicone, .ctlPar2 = frm.lstFiltriDocCorrente, .ctlPar3 = filtri, .ctlPar4 = aggiuntivo}
            Using ricerca As New FRMQQFIDN()
                Assert.True(ricerca.Init(menu, cldp, DatabaseSytaVan.Ditta))
                ricerca.Show()
                Attendi()
                Dim pnTop As Control = Membro(Of Control)(ricerca, "pnTop")
                Dim data As CorpoCategoria = ricerca.lstValoriCorpoDocumento.Single(Function(v) v.CorpoCat.Nome = "Data").CorpoCat
                Dim cliente As CorpoCategoria = ricerca.lstValoriCorpoDocumento.Single(Function(v) v.CorpoCat.Nome = "Cliente").CorpoCat

                ' Data ">=" con la data vuota non filtra: Cliente "contiene" "ian" trova Bianchi
                CType(pnTop.Controls(ricerca.oCleVibf.GetNomeFiltro("cmb", data)), NTSComboBox).SelectedValue = ">="
                pnTop.Controls(ricerca.oCleVibf.GetNomeFiltro("txt", cliente)).Text = "ian"
                ricerca.tlbAggiornaFiltro_ItemClick(ricerca, Nothing)
                Attendi()
                Assert.Equal(" di 1", Membro(Of Control)(ricerca, "lbNumMassDoc").Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub IlFiltroInizialeSullaDataLimitaLaRicerca()
        Dim menu As CLE__MENU = database.Menu()
        Using frm As FRMQQVIBF = ApriVisualizzatore(menu)
            Membro(Of ComboBox)(frm, "cbCategoria").SelectedValue = codCategoria
            Dim filtri As New List(Of ClsFiltroGenerico)
            Dim aggiuntivo As New ClsFiltroGenerico
            frm.oCleVibf.ImpostaFiltroDocumenti(codCategoria, filtri)
            frm.oCleVibf.ImpostaFiltroAggiuntivoDocumenti(codCategoria, aggiuntivo)
            ' i filtri della ricerca di prima, come li passa il visualizzatore: Data ">=" 01/01/2024
            Dim iniziali As New List(Of ClsFiltroGenerico) From {
                New ClsFiltroGenerico With {.NomeFiltro = "Data", .Operatore = ">=", .Valore = "01/01/2024", .Tipo = Tipo.GetTipoGenericByLettera("D")}}
            Dim cldp As New CLE__CLDP With {.dPar1 = codCategoria, .ctlPar1 = ClsStrutture.enumProvenienzaZoom.qQinternoDelleicone, .ctlPar2 = iniziali, .ctlPar3 = filtri, .ctlPar4 = aggiuntivo}
            Using ricerca As New FRMQQFIDN()
                Assert.True(ricerca.Init(menu, cldp, DatabaseSytaVan.Ditta))
                ricerca.Show()
                Attendi()
                ' all'apertura la data iniziale è nella sua casella e la ricerca trova Bianchi e Verdi
                Dim data As CorpoCategoria = ricerca.lstValoriCorpoDocumento.Single(Function(v) v.CorpoCat.Nome = "Data").CorpoCat
                Assert.Equal("01/01/2024", Membro(Of Control)(ricerca, "pnTop").Controls(ricerca.oCleVibf.GetNomeFiltro("dt", data)).Text)
                ' Bianchi (10-02-2024) and Verdi (20-09-2024) are on or after 01/01/2024; Rossi
                ' (15-03-2023) is not.
                Assert.Equal(" di 2", Membro(Of Control)(ricerca, "lbNumMassDoc").Text)
            End Using
        End Using
    End Sub

End Class
