Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Xml.Linq
Imports GestoreFramework
Imports GestoreMessaggi
Imports IntegrazioneSdk
Imports SytaVan
Imports Utility

''' <summary>
''' The active e-invoices console FRMQQCOFE (077, entity CLEQQCOFE 079, data CLDQQCOFE 030) on the add-on's tables of the test database
''' (HHNTSPJ_FE_*, as the import leaves them). Without a licence the Business File hook finds no integration or e-invoicing module: the
''' console opened from the ERP's menu refuses, and every step that goes through Business File (list of the console, simulation and
''' archiving of the XML, sending, notices) refuses too. The tests begin behind those checks. The ERP's documents are read and imported
''' by the ERP add-on's own database objects (Fnc_HHNTSPJ_FE_Conto through T-SQL APPLY, SP_HHNTSPJ_FE_faggiorna), not in the repo.
''' </summary>
<Collection("SytaVan")>
Public Class ConsolleAttiveTests
    Implements IDisposable

    ''' <summary>
    ''' The exact refusal text. Tests compare it for equality with message-box texts and entity
    ''' events, so it must match character for character.
    ''' </summary>
    Public Const Rifiuto As String = "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile"
    ''' <summary>
    ''' Id_DatiGenerali of the imported invoice, in every HHNTSPJ_FE_* row that FatturaImportata
    ''' writes. The dialog tests use it too.
    ''' </summary>
    Public Const IdFattura As Integer = 17
    ''' <summary>
    ''' Key of the parameter record that ParametriFE creates the first time it is needed.
    ''' </summary>
    Private Const Impronta As String = "IMPRCOFE"
    ''' <summary>
    ''' Namespace the generated XML's root element must carry.
    ''' </summary>
    Private Const NS As String = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
    Private ReadOnly tipoMessaggio As ClsStrutture.enumMessaggeType = ClsGestioneMessaggi.TipoMessaggio

    ''' <summary>
    ''' xUnit runs this before every test, so each test starts from the same imported invoice and
    ''' its thread settings are put back in Dispose.
    ''' </summary>
    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        database.EntraDopoIlLogin()
        FatturaImportata(database)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    ''' <summary>
    ''' Invoice A 17/2024 of customer 10010001 as the import leaves it in the console's tables: two lines (the first with an item code
    ''' and a discount, the second subject to withholding), the order with its CIG, the delivery note, the VAT summary and the payment;
    ''' the document kinds, the states of Business File and DocEasy, the release of the ERP with 3-character series.
    ''' </summary>
    Public Shared Sub FatturaImportata(ByVal database As DatabaseSytaVan)
        ' Called before the deletes, which need the tables to exist.
        TabelleErp.CreaConsolleAttiva(database)
        ' Every table a test writes to is emptied, including actions, parameters and orders. Rows
        ' a test adds (actions, inizioFEEstero, ORD-57) therefore never reach the next test.
        For Each t As String In {"HHNTSPJ_FE_TestMag", "HHNTSPJ_FE_DatiGenerali", "HHNTSPJ_FE_DettLinee", "HHNTSPJ_FE_CodiceArticolo", "HHNTSPJ_FE_ScontoMaggRighe",
                                 "HHNTSPJ_FE_DatiRiepilogo", "HHNTSPJ_FE_DatiOrdineAcq", "HHNTSPJ_FE_RifNuLinOrdAcq", "HHNTSPJ_FE_DatiDdt", "HHNTSPJ_FE_DatiDdt_Dett",
                                 "HHNTSPJ_FE_DatiPagamento", "HHNTSPJ_FE_DettPagamento", "HHNTSPJ_FE_Causali", "HHNTSPJ_FE_TabTipork", "HHNTSPJ_FE_TabAzioni",
                                 "HHNTSPJ_FE_StatiProvider", "HHNTSPJ_FE_Parametri", "release", "tabinsg", "FE_Stati"}
            database.Esegui("DELETE FROM " & t)
        Next
        database.Esegui("INSERT INTO [release] (rel_maior) VALUES (20)")
        ' tb_seriemaxlen 3 gives the three-character series bounds "   " and "zzz" that the
        ' filters show.
        database.Esegui("INSERT INTO tabinsg (tb_seriemaxlen, tb_mod_1, tb_mod_12) VALUES (3, 'N', 'N')")
        database.Esegui("INSERT INTO HHNTSPJ_FE_TabTipork (hh_tipork, hh_descr, hh_import, hh_isSelfBilling, hh_isAutofattura) VALUES ('A', 'Fattura immediata', 'S', 'N', 'N'), ('N', 'Nota di credito', 'S', 'N', 'N')")
        ' Three states in [order]. The console lists "(tutti)" and "Importato" first, then these:
        ' five entries in all.
        database.Esegui("INSERT INTO FE_Stati (codice, descr, [order], StatoSdi) VALUES ('ARC', 'Fatt. generata e archiviata', 1, 'N'), ('FIR', 'Firmato', 2, 'N'), ('INV', 'Inviato a SDI', 3, 'S')")
        database.Esegui("INSERT INTO HHNTSPJ_FE_StatiProvider (hh_provider, hh_codicestato, hh_descrizione, hh_ordine) VALUES ('DocEasy', 'ARCH', 'Archiviata in DocEasy', 1), ('DocEasy', 'INV', 'Inviata allo SDI', 2)")

        ' hh_obbl_CIG 'S' makes archiving demand a CIG on every order. hh_Id_BusinessFile 0
        ' matches no record on the other side of a join.
        database.Esegui("INSERT INTO HHNTSPJ_FE_TestMag (hh_Id_DatiGenerali, codditt, hh_tipork, hh_anno, hh_serie, hh_numdoc, hh_tipodoc, hh_xxconto, hh_xxdatdoc, hh_xxtotdoc, hh_Id_BusinessFile, hh_obbl_CIG, hh_xxbollo, hh_bolloindoc) " &
                        "VALUES (@p0, @p1, 'A', 2024, 'A', 17, 'A', 10010001, @p2, 246.00, 0, 'S', 0, 'N')", IdFattura, DatabaseSytaVan.Ditta, New Date(2024, 3, 15))
        ' The '|' in Causale splits it into two Causale elements in the XML: "Vendita materiale"
        ' and "Consegna marzo".
        database.Esegui("INSERT INTO HHNTSPJ_FE_DatiGenerali (Id_DatiGenerali, ClientePrivato, ClienteCodiceDestinatario, ClienteStatoPartitaIva, ClienteNumeroPartitaIva, ClienteCodiceFiscale, " &
                        "ClienteDenominazione, SedeIndirizzo, SedeNumeroCivico, SedeCap, SedeComune, SedeProvincia, SedeNazione, TipoDocumento, Divisa, DataDocumento, NumeroDocumento, " &
                        "ImportoTotaleDocumento, Causale, Art73) VALUES (@p0, 'S', 'ABC1234', 'IT', '09876543210', '09876543210', 'Rossi Srl', 'Via Verdi', '2', '10100', 'Torino', 'TO', 'IT', " &
                        "'TD01', 'EUR', @p1, 'A/17', 246.00, 'Vendita materiale|Consegna marzo', 'NO')", IdFattura, New Date(2024, 3, 15))
        database.Esegui("INSERT INTO HHNTSPJ_FE_DettLinee (Id_DatiGenerali, Id_DettaglioLinee, NumeroLinea, Descrizione, Quantita, UnitaMisura, PrezzoUnitario, PrezzoTotale, AliquotaIva, Ritenuta) " &
                        "VALUES (@p0, 1, '1', 'Tubo acciaio', 10, 'PZ', 11.00, 100.00, 22.00, NULL), (@p0, 2, '2', 'Posa in opera', 1, NULL, 101.64, 101.64, 22.00, 'SI')", IdFattura)
        database.Esegui("INSERT INTO HHNTSPJ_FE_CodiceArticolo (Id_DatiGenerali, Id_DettaglioLinee, CodiceTipo, CodiceValore) VALUES (@p0, 1, 'INTERNO', 'TUB-10')", IdFattura)
        database.Esegui("INSERT INTO HHNTSPJ_FE_ScontoMaggRighe (Id_DatiGenerali, Id_DettaglioLinee, Tipo, Percentuale, Importo) VALUES (@p0, 1, 'SC', NULL, 10.00)", IdFattura)
        ' The summary adds up: 100.00 + 101.64 = 201.64, 22% of it is 44.36, and 201.64 + 44.36 =
        ' 246.00, the invoice total.
        database.Esegui("INSERT INTO HHNTSPJ_FE_DatiRiepilogo (Id_DatiGenerali, AliquotaIva, ImponibileImporto, Imposta, EsigibilitaIVA) VALUES (@p0, 22.00, 201.64, 44.36, 'I')", IdFattura)
        database.Esegui("INSERT INTO HHNTSPJ_FE_DatiOrdineAcq (Id_DatiGenerali, Id_DatiOrdineAcquisto, IdDocumento, Data, CodiceCIG) VALUES (@p0, 1, 'ORD-55', @p1, 'Z1234567AB')", IdFattura, New Date(2024, 2, 20))
        ' Order 1 refers to line '1'. Deleting the order in the CIG dialog removes this row too.
        database.Esegui("INSERT INTO HHNTSPJ_FE_RifNuLinOrdAcq (Id_DatiGenerali, Id_DatiOrdineAcquisto, RiferimentoNumeroLinea) VALUES (@p0, 1, '1')", IdFattura)
        database.Esegui("INSERT INTO HHNTSPJ_FE_DatiDdt (Id_DatiGenerali, Id_DatiDdt, NumeroDDT, DataDDT) VALUES (@p0, 1, '88', @p1)", IdFattura, New Date(2024, 3, 10))
        database.Esegui("INSERT INTO HHNTSPJ_FE_DatiPagamento (Id_DatiGenerali, Id_DatiPagamento, CondizioniPagamento) VALUES (@p0, 1, 'TP02')", IdFattura)
        database.Esegui("INSERT INTO HHNTSPJ_FE_DettPagamento (Id_DatiGenerali, Id_DatiPagamento, ModalitaPagamento, DataScadenzaPagamento, ImportoPagamento, IBAN) " &
                        "VALUES (@p0, 1, 'MP05', @p1, 246.00, 'IT60X0542811101000000123456')", IdFattura, New Date(2024, 4, 30))
    End Sub

    ''' <summary>The console as the ERP's menu opens it: Init refuses (its message box is closed and kept), the form stays as Init left it.</summary>
    Public Shared Function ConsolleRifiutata(ByVal menu As CLE__MENU, ByRef messaggio As String) As FRMQQCOFE
        ' Created directly rather than through the menu, so the test keeps the form after its
        ' refused Init.
        Dim frm As New FRMQQCOFE()
        ' Each message box Init opens is answered with its default button. The texts are joined
        ' with '|', so a single refusal gives exactly Rifiuto.
        Using messaggi As New MessaggiChiusi()
            Assert.False(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
            messaggio = String.Join("|", messaggi.Testi)
        End Using
        Return frm
    End Function

    <Fact>
    Public Sub DalMenuSenzaLicenzaLaConsolleNonSiApre()
        Dim menu As CLE__MENU = database.Menu()
        Using messaggi As New MessaggiChiusi()
            ' Opening from the menu returns False, and exactly one message box, the refusal, was
            ' shown.
            Assert.False(menu.RunChild("SytaVan", "FRMQQCOFE", "", DatabaseSytaVan.Ditta, "", "BNQQCOFE", New CLE__CLDP(), "", True, True))
            Assert.Equal({Rifiuto}, messaggi.Testi)
        End Using
    End Sub

    <Fact>
    Public Sub DietroIlRifiutoLaConsolleMostraIFiltriELaRicercaChiedeBusinessFile()
        Dim menu As CLE__MENU = database.Menu()
        Dim messaggio As String = ""
        Using frm As FRMQQCOFE = ConsolleRifiutata(menu, messaggio)
            Assert.Equal(Rifiuto, messaggio)
            ' the states of the console: those of Business File (what Init_BusinessFile reads through the SDK after its login)
            Dim errore As String = ""
            ' Loads the states Init would have loaded, so cmbStato can list them.
            Assert.True(ClsFE_Stati.GetAllCollectionDataTable(frm.oCleCofe.dttStati, errore), errore)
            frm.oCleCofe._ocleBusF.FormChiamante = frm
            frm.InitControls()
            frm.PulisciFiltri()
            frm.SetStato()

            Assert.Equal({"Fattura immediata", "Nota di credito"}, CType(frm.cmbTipoDoc.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("hh_descr"))).ToArray())
            Assert.Equal(Date.Today.Year.ToString(), frm.edAnno.Text)
            Assert.Equal("   ", frm.edDaSerie.Text)
            Assert.Equal("zzz", frm.edASerie.Text)
            Assert.Equal({"(tutti)", "Importato", "Fatt. generata e archiviata", "Firmato", "Inviato a SDI"},
                         CType(frm.cmbStato.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("val"))).ToArray())
            ' With the filters cleared, the first entry, "(tutti)", is selected.
            Assert.Equal("$$$", frm.cmbStato.SelectedValue)

            ' the search reads the console's documents from Business File first: refused
            Dim eventi As New List(Of String)
            AddHandler frm.oCleCofe.RemoteEvent, Sub(s As Object, ByRef e As NTSEventArgs) eventi.Add(e.Message)
            ' The search fails on the refusal and loads nothing: dsCofe stays Nothing.
            Assert.False(frm.ApriConsole())
            Assert.Contains(Rifiuto, eventi)
            Assert.Null(frm.dsCofe)
        End Using
    End Sub

    ''' <summary>The parameters of the e-invoices of the company (its "impronta": transmitter and supplier) in Business File.</summary>
    Private Shared Function ParametriFE() As ClsFE_Parametri
        ' Created only once. Later calls in the same database find the record and skip the
        ' inserts.
        If ClsFE_Parametri.GetByPk(Impronta) Is Nothing Then
            ' The company is linked to the "impronta" as its default before the parameters are
            ' inserted.
            Call New DB.AS_ImprontaInf_AnagrafiDitte With {.Codice = Impronta, .Descrizione = "Impronta consolle"}.Insert()
            Call New DB.AS_ImprontaInf_DitteBFDitteImpronta With {.CodiceDittaBF = DatabaseSytaVan.Ditta, .CodiceAnagrafeDittaImprInf = Impronta, .Predefinito = "S"}.Insert()
            ' ProgressivoInvio starts at "00007". GestioneProgressivoInvio then gives "00008", the
            ' value the XML test expects.
            Assert.True(New ClsFE_Parametri With {
                .DittaImprontaInf = Impronta, .Tramisttente_IdPaese = "IT", .Tramisttente_IdCodice = "01234567890", .ProgressivoInvio = "00007",
                .Cedente_IdPaese = "IT", .Cedente_IdCodice = "01234567890", .Cedente_Denominazione = "Ditta plug-in Srl", .Cedente_RegimeFiscale = "RF01",
                .Cedente_Indirizzo = "Via Roma", .Cedente_NumeroCivico = "1", .Cedente_Cap = "20100", .Cedente_Comune = "Milano", .Cedente_Provincia = "MI", .Cedente_Nazione = "IT",
                .Cedente_Organiz_Presente = False, .Cedente_Rea_Presente = False, .Cedente_Contatti_Presente = False, .Rappresent_Presente = False, .Terzo_Presente = False}.Insert())
        End If
        ' Read back after inserting, so the caller gets the stored record in both cases.
        Return ClsFE_Parametri.GetByPk(Impronta)
    End Function

    ''' <summary>A step of the SDK that its public calls run after their login (private: called by name); its arguments after the call.</summary>
    Private Shared Function Passo(ByVal sdk As ClsIntegrazioneSdk, ByVal metodo As String, ByVal ParamArray argomenti As Object()) As Object()
        ' Methods are told apart by name and argument count alone. Single throws if there is no
        ' such private method or more than one.
        Dim m As MethodInfo = GetType(ClsIntegrazioneSdk).GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic).Single(Function(x) x.Name = metodo AndAlso x.GetParameters().Length = argomenti.Length)
        ' Every step returns a success flag, and its last argument is the error text shown on
        ' failure. Invoke copies ByRef results back into argomenti, which is why the caller reads
        ' outputs from the returned array.
        Assert.True(CBool(m.Invoke(sdk, argomenti)), metodo & ": " & CStr(argomenti(argomenti.Length - 1)))
        Return argomenti
    End Function

    Private Shared Function Figli(ByVal e As XElement) As String()
        ' Local names in document order, so assertions check the element order the schema
        ' requires.
        Return e.Elements().Select(Function(x) x.Name.LocalName).ToArray()
    End Function

    <Fact>
    Public Sub IlDocumentoImportatoDiventaUnaFatturaPA12NellOrdineDelloSchema()
        Dim menu As CLE__MENU = database.Menu()
        Dim messaggio As String = ""
        Using frm As FRMQQCOFE = ConsolleRifiutata(menu, messaggio)
            Dim cofe As CLEQQCOFE = frm.oCleCofe
            Dim struttura As FattElettrScambio.FatturaElettronicaType = Nothing
            Dim errore As String = ""
            ' Builds the exchange structure from the tables of invoice 17.
            Assert.True(cofe.CreazioneStrutturaDatiFattElettr(IdFattura, struttura, errore), errore)

            ' the simulation (and the archiving) of the XML goes to Business File: refused
            Dim percorso As String = ""
            ' The simulation stops at the licence check, with the module's own error text.
            Assert.False(cofe.SimulazioneGenerazioneFatturaElettronica(struttura, percorso, errore))
            Assert.Equal("Modulo fatturazione elettronica non abilitato", errore)

            ' behind the SDK's login: the FatturaPA 1.2 of the exchange data, with the company's transmitter and supplier
            Directory.CreateDirectory(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App", "Fatt_Elettr"))
            Using sdk As New ClsIntegrazioneSdk()
                Dim parametri As ClsFE_Parametri = ParametriFE()
                ' Arguments are structure, parameters, Nothing and "". After the call, index 2
                ' holds the 1.2 invoice object.
                Dim fattura As FattElettr_1_2.FatturaElettronicaType = CType(Passo(sdk, "CreazioneOggettoFatturazioneElettronica", struttura, parametri, Nothing, "")(2), FattElettr_1_2.FatturaElettronicaType)
                ' "00000" only fills the output slot. Index 2 comes back as the next progressive,
                ' "00008".
                fattura.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio = CStr(Passo(sdk, "GestioneProgressivoInvio", Impronta, parametri, "00000", "")(2))
                ' The XML kind is a private nested enum, so it is found by reflection and its
                ' FINALE member is parsed by name.
                Dim finale As Object = [Enum].Parse(GetType(ClsIntegrazioneSdk).GetNestedType("enumTipoXml", BindingFlags.NonPublic), "FINALE")
                ' The file name is the transmitter code after IT, then "_" and the progressive.
                ' Index 4 returns the written path.
                percorso = CStr(Passo(sdk, "ScriviFileXml", finale, GetType(FattElettr_1_2.FatturaElettronicaType), fattura, "IT01234567890_" & fattura.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio & ".xml", Nothing, "")(4))
            End Using
            ' The file is deleted in Finally, so a failed assertion does not leave it behind.
            Try
                Dim xml As XElement = XDocument.Load(percorso).Root
                Assert.Equal(XName.Get("FatturaElettronica", NS), xml.Name)
                Assert.Equal("FPR12", CStr(xml.Attribute("versione")))
                Assert.Equal({"FatturaElettronicaHeader", "FatturaElettronicaBody"}, Figli(xml))
                Dim testata As XElement = xml.Element("FatturaElettronicaHeader")
                Assert.Equal({"DatiTrasmissione", "CedentePrestatore", "CessionarioCommittente"}, Figli(testata))
                Dim trasmissione As XElement = testata.Element("DatiTrasmissione")
                Assert.Equal({"00008", "ABC1234"}, {CStr(trasmissione.Element("ProgressivoInvio")), CStr(trasmissione.Element("CodiceDestinatario"))})
                Assert.Equal("Ditta plug-in Srl", CStr(testata.Element("CedentePrestatore").Element("DatiAnagrafici").Element("Anagrafica").Element("Denominazione")))
                Dim cessionario As XElement = testata.Element("CessionarioCommittente")
                Assert.Equal({"DatiAnagrafici", "Sede"}, Figli(cessionario))
                Assert.Equal({"IdFiscaleIVA", "CodiceFiscale", "Anagrafica"}, Figli(cessionario.Element("DatiAnagrafici")))

                Dim corpo As XElement = xml.Element("FatturaElettronicaBody")
                Assert.Equal({"DatiGenerali", "DatiBeniServizi", "DatiPagamento"}, Figli(corpo))
                Dim generali As XElement = corpo.Element("DatiGenerali")
                Assert.Equal({"DatiGeneraliDocumento", "DatiOrdineAcquisto", "DatiDDT"}, Figli(generali))
                Dim documento As XElement = generali.Element("DatiGeneraliDocumento")
                Assert.Equal({"TipoDocumento", "Divisa", "Data", "Numero", "ImportoTotaleDocumento", "Causale", "Causale"}, Figli(documento))
                ' Dates are ISO and amounts use a dot with two decimals, even though the thread
                ' culture is it-IT.
                Assert.Equal({"TD01", "EUR", "2024-03-15", "A/17", "246.00", "Vendita materiale", "Consegna marzo"}, documento.Elements().Select(Function(x) x.Value).ToArray())
                Dim ordine As XElement = generali.Element("DatiOrdineAcquisto")
                Assert.Equal({"RiferimentoNumeroLinea", "IdDocumento", "Data", "CodiceCIG"}, Figli(ordine))
                Assert.Equal({"1", "ORD-55", "2024-02-20", "Z1234567AB"}, ordine.Elements().Select(Function(x) x.Value).ToArray())

                Dim beni As XElement = corpo.Element("DatiBeniServizi")
                Assert.Equal({"DettaglioLinee", "DettaglioLinee", "DatiRiepilogo"}, Figli(beni))
                Dim linee As XElement() = beni.Elements("DettaglioLinee").ToArray()
                Assert.Equal({"NumeroLinea", "CodiceArticolo", "Descrizione", "Quantita", "UnitaMisura", "PrezzoUnitario", "ScontoMaggiorazione", "PrezzoTotale", "AliquotaIVA"}, Figli(linee(0)))
                Assert.Equal({"NumeroLinea", "Descrizione", "Quantita", "PrezzoUnitario", "PrezzoTotale", "AliquotaIVA", "Ritenuta"}, Figli(linee(1)))
                Dim riepilogo As XElement = beni.Element("DatiRiepilogo")
                Assert.Equal({"AliquotaIVA", "ImponibileImporto", "Imposta", "EsigibilitaIVA"}, Figli(riepilogo))
                Assert.Equal({"22.00", "201.64", "44.36", "I"}, riepilogo.Elements().Select(Function(x) x.Value).ToArray())
                Dim pagamento As XElement = corpo.Element("DatiPagamento")
                Assert.Equal({"CondizioniPagamento", "DettaglioPagamento"}, Figli(pagamento))
                Assert.Equal({"ModalitaPagamento", "DataScadenzaPagamento", "ImportoPagamento", "IBAN"}, Figli(pagamento.Element("DettaglioPagamento")))
            Finally
                File.Delete(percorso)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub IDocumentiDellErpSiUnisconoAlloStatoInBusinessFileELaSuaTabellaRestaComEra()
        Dim messaggio As String = ""
        Using frm As FRMQQCOFE = ConsolleRifiutata(database.Menu(), messaggio)
            Dim erp As New DataTable(CLEQQCOFE.TESTA)
            erp.Columns.Add("hh_Id_DatiGenerali", GetType(Integer))
            erp.Columns.Add("hh_Id_BusinessFile", GetType(Integer))
            erp.Columns.Add("hh_note_descr", GetType(String))
            ' Invoice 17 points at record 7. Invoice 18's 0 matches no record.
            erp.Rows.Add(IdFattura, 7, "")
            erp.Rows.Add(18, 0, "nota ERP")
            Dim bf As New DataTable()
            bf.Columns.Add("ID_Record", GetType(Integer))
            bf.Columns.Add("xx_stato", GetType(String))
            bf.Columns.Add("xx_note_bf", GetType(String))
            bf.Rows.Add(7, "ARC", "nota BF")

            Dim unite As DataTable = Nothing
            ' A LEFT join keeps both rows. The matched row takes state ARC and the note "nota BF".
            ' The unmatched one gets IMP and keeps "nota ERP", giving the two strings asserted
            ' below.
            Assert.True(frm.oCleCofe.JoinTwoDataTablesOnOneColumn(erp, bf, "hh_Id_BusinessFile", "ID_Record", CLEQQCOFE.EnumJoinType.LEFT, CLEQQCOFE.STATO_TUTTI_COD, "", "", unite))
            Assert.Equal({"ARC nota BF", "IMP nota ERP"}, unite.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("xx_stato")) & " " & CStr(r("hh_note_descr"))).ToArray())
            ' The second table keeps its own three columns after the join.
            Assert.Equal({"ID_Record", "xx_stato", "xx_note_bf"}, bf.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray())
        End Using
    End Sub

    ''' <summary>The console's documents as its list hands them to the actions: id, state, selection, id in Business File, CIG required.</summary>
    Private Shared Function Documenti(ByVal ParamArray righe As Object()()) As DataTable
        ' Columns starting with hh_Id are Integer and the rest String. Each row array gives the
        ' five values in this order.
        Dim dt As New DataTable(CLEQQCOFE.TESTA)
        For Each c As String In {"hh_Id_DatiGenerali", "xx_stato", "xx_selezionato", "hh_Id_BusinessFile", "hh_Obbl_Cig"}
            dt.Columns.Add(c, If(c.StartsWith("hh_Id"), GetType(Integer), GetType(String)))
        Next
        For Each r As Object() In righe
            dt.Rows.Add(r)
        Next
        Return dt
    End Function

    <Fact>
    Public Sub LeAzioniVoglionoUnoStatoSoloEIlCigEAlloSdiVannoSoloIDocumentiArchiviatiOFirmati()
        Dim messaggio As String = ""
        Using frm As FRMQQCOFE = ConsolleRifiutata(database.Menu(), messaggio)
            Dim cofe As CLEQQCOFE = frm.oCleCofe
            cofe._ocleBusF.FormChiamante = frm
            Dim eventi As New List(Of String)
            AddHandler cofe.RemoteEvent, Sub(s As Object, ByRef e As NTSEventArgs) eventi.Add(e.Message)
            ' Invoice 17 imported and not selected. Invoices 18 (ARC) and 19 (FIR) selected, with
            ' 19 linked to record 7.
            Dim dt As DataTable = Documenti({IdFattura, "IMP", "N", 0, "S"}, {18, "ARC", "S", 0, "N"}, {19, "FIR", "S", 7, "N"})
            cofe.dsShared = New DataSet()
            cofe.dsShared.Tables.Add(dt)
            Dim stato As String = "", numero As Integer = 0
            ' Two selected documents in different states are refused, and the count is still
            ' returned. Once 19 is also ARC, the common state comes back.
            Assert.False(cofe.TestPreAzione(stato, numero))
            Assert.Equal(2, numero)
            dt.Rows(2)("xx_stato") = "ARC"
            Assert.True(cofe.TestPreAzione(stato, numero))
            Assert.Equal("ARC", stato)

            ' archiving wants every order of the invoice with its number and, where required, its CIG
            Dim errore As String = ""
            ' Invoice 17 demands a CIG, and ORD-55 has one. Adding ORD-57 with neither CIG nor
            ' date makes the check fail with the message below.
            Assert.True(cofe.TestPreArchivia(dt.Rows(0), errore), errore)
            database.Esegui("INSERT INTO HHNTSPJ_FE_DatiOrdineAcq (Id_DatiGenerali, Id_DatiOrdineAcquisto, IdDocumento) VALUES (@p0, 2, 'ORD-57')", IdFattura)
            Assert.False(cofe.TestPreArchivia(dt.Rows(0), errore))
            Assert.Equal("Nel dettaglio dati ordine non c'è nessuna riga valorizzata oppure ci sono delle righe senza CIG", errore)

            ' the imported state is the console's own; sending hands Business File only the archived documents it knows
            Assert.False(cofe.CambioStato(dt.Rows(0), "ARC"))
            Assert.False(cofe.CambioStato(dt.Rows(1), "IMP"))
            Dim inviate As Integer = -1
            ' Invoices 17 and 18 are not linked (id 0), so nothing is sent: the result is True and
            ' inviate keeps -1. The selected rows include 19, linked to 7, which reaches the
            ' licence check.
            Assert.True(cofe.InvioDocumentiASdi({dt.Rows(0), dt.Rows(1)}, inviate))
            Assert.Equal(-1, inviate)
            Assert.False(cofe.InvioDocumentiASdi(dt.Select("xx_selezionato='S'"), inviate))
            ' The events arrive in call order: the mixed-state refusal, the two state-change
            ' refusals, then the licence refusal from the second send.
            Assert.Equal({"Sono stati selezionati documenti che non hanno lo stesso stato di partenza" & vbCrLf & "Impossibile procedere",
                          "Non è possibile modificare manualmente lo stato di importato", "Lo stato di destinazione non può essere importato", Rifiuto}, eventi)
        End Using
    End Sub

End Class
