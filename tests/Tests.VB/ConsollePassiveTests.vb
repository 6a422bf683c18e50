Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports GestoreFramework
Imports GestoreMessaggi
Imports SytaVan
Imports Utility

''' <summary>
''' The received e-invoices console FRMQQFAEP (046, entity CLEQQFAEP, data CLDQQFAEP) on the ERP's tables of the test database.
''' Without a licence the Business File hook finds no integration module: opened from the ERP's menu (no parameters) the console
''' refuses, and its Load closes it; the tests start behind those checks, where the form is after its Load.
''' </summary>
<Collection("SytaVan")>
Public Class ConsollePassiveTests
    Implements IDisposable

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
    Private ReadOnly tipoMessaggio As ClsStrutture.enumMessaggeType = ClsGestioneMessaggi.TipoMessaggio

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        ' The login state is set before the ERP tables are created and filled.
        database.EntraDopoIlLogin()
        ' xUnit builds a new instance of this class for every test, while the database is shared
        ' across the collection, so these statements reset the tables to the same rows before each
        ' test.
        TabelleErp.CreaConsollePassive(database)
        database.Esegui("DELETE FROM HHNTSPJ_FEPA_Fatture")
        database.Esegui("DELETE FROM anagra")
        database.Esegui("DELETE FROM tabanaz")
        database.Esegui("INSERT INTO tabanaz (codditt, tb_azrags1, tb_azpiva, tb_azcodf) VALUES (@p0, 'Ditta plug-in', '01234567890', '01234567890')", DatabaseSytaVan.Ditta)
        database.Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_descr2, an_tipo, an_pariva) VALUES (@p0, 40010001, 'Fornitore ', 'Rossi', 'F', '11111111111'), (@p0, 40010002, 'Bianchi', NULL, 'F', '22222222222')", DatabaseSytaVan.Ditta)
        Fattura("IT11111111111_0001", "1001", 40010001, "TD01", "15", New Date(2024, 3, 1), 122D, "A")
        Fattura("IT22222222222_0002", "1002", 40010002, "TD04", "7", New Date(2024, 3, 5), -50D, "N")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    Private Sub Fattura(ByVal nome As String, ByVal idSdi As String, ByVal conto As Integer, ByVal tipo As String, ByVal numero As String, ByVal data As Date, ByVal totale As Decimal, ByVal stato As String)
        database.Esegui("INSERT INTO HHNTSPJ_FEPA_Fatture (ie_nome_fattura, ie_id_sdi, codditt, ie_contoBus, ie_tipoDoc, ie_tipoDocBus, ie_numDoc, ie_dataDoc, ie_totale, ie_stato, ie_dataScarico, ie_id_provider) " &
                        "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p7, 'PEC')", nome, idSdi, DatabaseSytaVan.Ditta, conto, tipo, If(tipo = "TD04", "N", "F"), numero, data, totale, stato)
    End Sub

    ''' <summary>The console opened as the ERP opens a program, then as it is after its Load (the hook's checks refused).</summary>
    Private Function ApriConsolle(ByVal menu As CLE__MENU, ByVal param As CLE__CLDP) As FRMQQFAEP
        Dim frm As New FRMQQFAEP()
        Assert.True(frm.Init(menu, param, DatabaseSytaVan.Ditta))
        frm.InitControls()
        Dim errore As String = "", stati As DataTable = Nothing
        ' The form's Load, which is not run here, would fill the accounting-state filter, so the
        ' table of states is built and bound here. "cod" is the value and "val" is the shown text.
        frm.GetDataTableStatiContabili("(qualsiasi)", errore, stati)
        frm.cmbFiltroStatoContabile.DataSource = stati
        frm.cmbFiltroStatoContabile.ValueMember = "cod"
        frm.cmbFiltroStatoContabile.DisplayMember = "val"
        Return frm
    End Function

    <Fact>
    Public Sub DalMenuSenzaLicenzaLaConsolleNonSiApre()
        Dim menu As CLE__MENU = database.Menu()
        ' MessaggiChiusi gathers the texts of the messages raised while it is alive, so the
        ' refusal can be checked without a message box.
        Using frm As New FRMQQFAEP(), messaggi As New MessaggiChiusi()
            ' Without parameters and without a licence, Init fails, and exactly one message is
            ' raised, the one naming the missing modules.
            Assert.False(frm.Init(menu, Nothing, DatabaseSytaVan.Ditta))
            Assert.Equal({"Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile"}, messaggi.Testi)
        End Using
    End Sub

    <Fact>
    Public Sub LaConsolleElencaLeFattureRicevuteEIlFiltroLeRestringe()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Using frm As FRMQQFAEP = ApriConsolle(menu, New CLE__CLDP())
            frm.Apri()
            ' The first load must log nothing before its rows are checked.
            Assert.Equal("", TestoLog(log))
            Dim righe As DataTable = frm.dsFaep.Tables(FRMQQFAEP.NOME_TAB)
            ' Each row is reduced to name and supplier description and then sorted, so the check
            ' does not depend on the order the console returns.
            Assert.Equal({"IT11111111111_0001|Fornitore Rossi", "IT22222222222_0002|Bianchi"}, righe.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ie_nome_fattura")) & "|" & CStr(r("xx_contoBus"))).OrderBy(Function(s) s).ToArray())

            frm.edDaConto.Text = "40010002"
            frm.edAConto.Text = "40010002"
            ' The filter is applied only when the console reloads. With both ends of the account
            ' range at 40010002, only the second invoice stays.
            frm.Apri(True)
            Assert.Equal({"IT22222222222_0002"}, frm.dsFaep.Tables(FRMQQFAEP.NOME_TAB).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ie_nome_fattura"))).ToArray())
        End Using
        Assert.Equal("", TestoLog(log))
    End Sub

    ''' <summary>An invoice saved from the console with no operator assigned keeps no operator (NULL), not the text "Null".</summary>
    <Fact>
    Public Sub UnaFatturaSalvataSenzaOperatoreRestaSenzaOperatore()
        Dim menu As CLE__MENU = database.Menu()
        Using frm As FRMQQFAEP = ApriConsolle(menu, New CLE__CLDP())
            frm.Apri()
            ' Only the notes of one row are changed. The operator column is never touched, so Save
            ' must write it back as it was read, a NULL.
            frm.dsFaep.Tables(FRMQQFAEP.NOME_TAB).Select("ie_nome_fattura = 'IT22222222222_0002'")(0)("ie_noteManuali") = "Da verificare"
            Assert.True(frm.Save())
            Assert.Equal("Da verificare", CStr(TnetSql.ExecuteScalar("SELECT ie_noteManuali FROM HHNTSPJ_FEPA_Fatture WHERE ie_nome_fattura = 'IT22222222222_0002'")))
            Assert.Equal(DBNull.Value, TnetSql.ExecuteScalar("SELECT ie_operatoreAssegnato FROM HHNTSPJ_FEPA_Fatture WHERE ie_nome_fattura = 'IT22222222222_0002'"))
        End Using
    End Sub

    ''' <summary>Without the licence Business File gives no PEC or DocEasy parameters: both imports stop before reading anything.</summary>
    <Fact>
    Public Sub SenzaLicenzaLeImportazioniDaPecEDaDocEasySiFermanoSuiParametri()
        Dim menu As CLE__MENU = database.Menu()
        Using frm As FRMQQFAEP = ApriConsolle(menu, New CLE__CLDP())
            Dim avvisi As String = "", errore As String = ""
            ' The PEC import returns False with an empty error text: it stops quietly on the
            ' missing parameters.
            Assert.False(frm.oCleFaep.Esecuzione(True, True, True, True, Date.Today.AddDays(-30), Date.Today, avvisi, errore))
            Assert.Equal("", errore)
            ' The DocEasy import, in contrast, fails with an error text naming the DocEasy
            ' parameter read.
            Assert.False(frm.oCleFaep.EsecuzioneDocEasy(True, True, True, True, avvisi, errore))
            Assert.Equal("Errore su Lettura parametri DocEasy : " & vbCrLf, errore)
            ' After both failures, the processing flag must not be left set.
            Assert.False(frm.oCleFaep.bInElaborazione)
        End Using
    End Sub

    ''' <summary>Behind the licence (the parameters Business File would give): login to the DocEasy stand-in, the switch to the company's
    ''' VAT number and the list of the invoices received for it; a wrong password is refused at the login.</summary>
    <Fact>
    Public Sub DocEasyElencaLeFattureRicevuteDallaDitta()
        Dim menu As CLE__MENU = database.Menu()
        ' The Using disposes both the form and the web service after the test.
        Using frm As FRMQQFAEP = ApriConsolle(menu, New CLE__CLDP()), api As New WebServices.DocEasyApi("utente", "segreta")
            api.RiceviFattura("IT01234567890", "IT11111111111_A0001.xml", Text.Encoding.UTF8.GetBytes("<fattura/>"))
            api.RiceviFattura("IT99999999999", "IT11111111111_A0002.xml", Text.Encoding.UTF8.GetBytes("<fattura/>"))
            Dim cle As CLEQQFAEP = frm.oCleFaep
            cle.urlApiDocEasy = api.Url : cle.userApiDocEasy = "utente" : cle.pwdApiDocEasy = "sbagliata"
            Dim token As String = "", errore As String = ""
            Assert.False(cle.LoginApiDocEasy(token, errore))
            ' A wrong password makes the login return False, and the error text ends with
            ' ProtocolError.
            Assert.Equal(vbCrLf & "Errore in fase di login DocEasy : ProtocolError", errore)

            cle.pwdApiDocEasy = "segreta" : errore = ""
            Assert.True(cle.LoginApiDocEasy(token, errore), errore)
            ' The switch needs the token from the login just above and selects the company's VAT
            ' number.
            Assert.True(cle.CambioClienteDocEasy(token, errore), errore)
            Dim fatture As List(Of DocumentoPassivoApiModel) = Nothing
            Assert.True(cle.LeggiElencoFatturePassiveDocEasy(token, fatture, CLEQQFAEP.MetodoDocEasy.ELENCO, 0, errore))
            Assert.Equal("", errore)
            Assert.Equal({"IT11111111111_A0001.xml"}, fatture.Select(Function(f) f.NomeFile).ToArray())
        End Using
    End Sub

    ''' <summary>Behind the licence: the buyer's refusal of an invoice received through DocEasy is posted there, and the invoice is marked as notified.</summary>
    <Fact>
    Public Sub LEsitoDelCommittenteSiInviaADocEasy()
        Dim menu As CLE__MENU = database.Menu()
        Using frm As FRMQQFAEP = ApriConsolle(menu, New CLE__CLDP()), api As New WebServices.DocEasyApi("utente", "segreta")
            Dim id As Integer = api.RiceviFattura("IT01234567890", "IT22222222222_0002.xml", Text.Encoding.UTF8.GetBytes("<fattura/>"))
            database.Esegui("UPDATE HHNTSPJ_FEPA_Fatture SET ie_id_provider = 'DOC', ie_id_doc_provider = @p0, ie_stato = 'R', ie_motivo_rif = 'Importo errato', ie_file_name = 'IT22222222222_0002_1.xml' " &
                            "WHERE ie_nome_fattura = 'IT22222222222_0002'", id)
            Dim cle As CLEQQFAEP = frm.oCleFaep
            cle.urlApiDocEasy = api.Url : cle.userApiDocEasy = "utente" : cle.pwdApiDocEasy = "segreta"
            Dim token As String = "", errore As String = "", avvisi As String = ""
            ' With AndAlso, the client switch runs only if the login succeeded. Either failure
            ' leaves its text in errore for the assertion message.
            Assert.True(cle.LoginApiDocEasy(token, errore) AndAlso cle.CambioClienteDocEasy(token, errore), errore)

            Assert.True(cle.InviaNotificheEsitoDocEasy(token, avvisi, errore), errore)
            Assert.Equal("", avvisi)
            ' After a successful send with no warnings, the invoice is marked 'S' in
            ' ie_notificaInviata.
            Assert.Equal("S", CStr(TnetSql.ExecuteScalar("SELECT ie_notificaInviata FROM HHNTSPJ_FEPA_Fatture WHERE ie_nome_fattura = 'IT22222222222_0002'")))
            Dim fatture As List(Of DocumentoPassivoApiModel) = Nothing
            Assert.True(cle.LeggiElencoFatturePassiveDocEasy(token, fatture, CLEQQFAEP.MetodoDocEasy.ELENCO, 0, errore))
            ' Listing the service again shows that the outcome reached it: its only document is
            ' now RIFIUTATO.
            Assert.Equal("RIFIUTATO", fatture.Single().StatoDocumento)
        End Using
    End Sub

    ''' <summary>Behind the licence: the attachments of a received invoice are saved in its folder, each one also when several share a name.</summary>
    <Fact>
    Public Sub GliAllegatiConLoStessoNomeSiSalvanoTutti()
        Dim menu As CLE__MENU = database.Menu()
        Dim cartella As String = Path.Combine(Path.GetTempPath(), "AllegatiPassive")
        Using frm As FRMQQFAEP = ApriConsolle(menu, New CLE__CLDP())
            ' All three attachments share the name ordine.txt but differ in content ("uno", "due",
            ' "tre").
            Dim fattura As New FattElettr_1_2.FatturaElettronicaType With {.FatturaElettronicaBody = {New FattElettr_1_2.FatturaElettronicaBodyType With {
                .Allegati = {"uno", "due", "tre"}.Select(Function(t) New FattElettr_1_2.AllegatiType With {.NomeAttachment = "ordine.txt", .Attachment = Text.Encoding.UTF8.GetBytes(t)}).ToArray()}}}
            Dim errore As String = ""
            Assert.True(frm.oCleFaep.ocleBusf.ScaricaAllegati("IT11111111111_0001", fattura, errore, cartella, False), errore)
            ' The files are saved in a subfolder named after the invoice. Reading and sorting
            ' their contents must give all three texts, so no attachment overwrote another with
            ' the same name.
            Assert.Equal({"due", "tre", "uno"}, Directory.GetFiles(Path.Combine(cartella, "IT11111111111_0001")).Select(Function(f) File.ReadAllText(f)).OrderBy(Function(t) t).ToArray())
        End Using
    End Sub

End Class
