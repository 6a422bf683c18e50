Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports SytaVan

''' <summary>
''' The comparison of a received e-invoice with its journal entry FRMQQVEFE (034, entity CLEQQVEFE): the ERP's journal entry program
''' opens it through the Business File hook (CLEHHBUSF.CallVEFE) with the entry's data set, number and date, the invoice's name and
''' SDI id; the form puts the VAT summary of the invoice in the lot imported in HHNTSPJ_FEPA_Lotti next to the entry's purchase VAT
''' lines. Without a licence the hook's checks close the form at its Load: the test starts where CallVEFE refreshes an open form.
''' </summary>
<Collection("SytaVan")>
Public Class ConfrontoXmlFETests
    Implements IDisposable

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        database.EntraDopoIlLogin()
        TabelleErp.CreaConsollePassive(database)
        database.Esegui("DELETE FROM HHNTSPJ_FEPA_Lotti")
        database.Esegui("DELETE FROM HHNTSPJ_FEPA_Fatture")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    Private Shared Function Corpo(ByVal numero As String, ByVal ParamArray riepilogo As Decimal()) As FattElettr_1_2.FatturaElettronicaBodyType
        Dim righe As New List(Of FattElettr_1_2.DatiRiepilogoType)
        For i As Integer = 0 To riepilogo.Length - 1 Step 3
            righe.Add(New FattElettr_1_2.DatiRiepilogoType With {.AliquotaIVA = riepilogo(i), .ImponibileImporto = riepilogo(i + 1), .Imposta = riepilogo(i + 2)})
        Next
        Return New FattElettr_1_2.FatturaElettronicaBodyType With {
            .DatiGenerali = New FattElettr_1_2.DatiGeneraliType With {.DatiGeneraliDocumento = New FattElettr_1_2.DatiGeneraliDocumentoType With {.Numero = numero, .Data = New Date(2024, 3, 1)}},
            .DatiBeniServizi = New FattElettr_1_2.DatiBeniServiziType With {.DatiRiepilogo = righe.ToArray()}}
    End Function

    Private Shared Function Righe(ByVal dt As DataTable, ByVal ParamArray colonne As String()) As String()
        Return dt.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", colonne.Select(Function(c) CStr(If(IsDBNull(r(c)), "", r(c)))))).ToArray()
    End Function

    <Fact>
    Public Sub IlRiepilogoIvaDellXmlSiConfrontaConLaRegistrazione()
        ' A lot of two invoices: the second (position 2) is the one booked; its 22% appears in two summary lines
        Dim lotto As New FattElettr_1_2.FatturaElettronicaType With {.FatturaElettronicaBody = {Corpo("A1", 22D, 999D, 219.78D), Corpo("A2", 22D, 100D, 22D, 10D, 50D, 5D, 22D, 10D, 2.2D)}}
        Dim xml As New MemoryStream()
        Call New XmlSerializer(GetType(FattElettr_1_2.FatturaElettronicaType)).Serialize(xml, lotto)
        database.Esegui("INSERT INTO HHNTSPJ_FEPA_Lotti (lo_nome_fattura, lo_idSdi, lo_file_name, lo_fatt_firm) VALUES ('IT11111111111_LOTTO', '7654321', 'IT11111111111_LOTTO.xml', @p0)", xml.ToArray())
        database.Esegui("INSERT INTO HHNTSPJ_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_lotto_posizFatt) VALUES (@p0, 'IT11111111111_A2', '7654321', 2)", DatabaseSytaVan.Ditta)

        ' The entry's VAT lines: 22% as in the invoice, 10% booked less, 4% only in the entry; a sales line is not compared
        Dim registrazione As New DataSet()
        Dim moviva As DataTable = registrazione.Tables.Add("MOVIVA")
        moviva.Columns.Add("mi_tregiva", GetType(String)) : moviva.Columns.Add("mi_aliqiva", GetType(Decimal))
        moviva.Columns.Add("mi_imponib", GetType(Decimal)) : moviva.Columns.Add("mi_importo", GetType(Decimal))
        moviva.Rows.Add("A", 22D, 110D, 24.2D) : moviva.Rows.Add("A", 10D, 40D, 4D) : moviva.Rows.Add("A", 4D, 5D, 0.2D) : moviva.Rows.Add("V", 22D, 1000D, 220D)

        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Using frm As New FRMQQVEFE()
            Dim param As New CLE__CLDP With {.strParam = "BNCGPRIN", .ctlPar1 = registrazione, .strPar1 = "125", .ctlPar2 = New Date(2024, 3, 4),
                                             .strPar2 = "IT11111111111_A2", .strPar3 = "7654321"}
            Assert.True(frm.Init(menu, param, DatabaseSytaVan.Ditta))
            frm.SetParam(param)
            frm.SetGrid()
            Dim iva As DataTable = CType(Membro(Of DevExpress.XtraGrid.GridControl)(frm, "grdIva").DataSource, DataTable)
            Assert.Equal({"22%|110|24,2|110|24,2", "10%|50|5|40|4", "4%|0|0|5|0,2", "TOTALI|160|29,2|155|28,4"},
                         Righe(iva, "hh_aliquotaiva", "hh_xmlimponibile", "hh_xmliva", "hh_busimponibile", "hh_busiva"))
            Dim vista As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView = Membro(Of DevExpress.XtraGrid.Views.BandedGrid.BandedGridView)(frm, "grvIva")
            Assert.Equal({"5,00", "0,80"}, {vista.Columns("hh_busimponibile").SummaryItem.DisplayFormat, vista.Columns("hh_busiva").SummaryItem.DisplayFormat})
            Dim testata As DataTable = CType(Membro(Of DevExpress.XtraGrid.GridControl)(frm, "grdTestata").DataSource, DataTable)
            Assert.Equal({"N. Doc|A2|125", "Data doc.|01/03/2024 00:00:00|04/03/2024 00:00:00"}, Righe(testata, "hh_dato", "hh_xmldato", "hh_busdato"))

            ' An entry without VAT lines has no booking to compare: totals only, no header, no message
            Dim messaggi As New List(Of String)
            AddHandler frm.oCleVefe.RemoteEvent, Sub(s As Object, ByRef e As NTSEventArgs) messaggi.Add(e.Message)
            frm.SetParam(New CLE__CLDP With {.strParam = "BNCGPRIN", .ctlPar1 = New DataSet(), .strPar2 = "IT11111111111_A2", .strPar3 = "7654321"})
            frm.SetGrid()
            iva = CType(Membro(Of DevExpress.XtraGrid.GridControl)(frm, "grdIva").DataSource, DataTable)
            Assert.Equal({"TOTALI|0|0|0|0"}, Righe(iva, "hh_aliquotaiva", "hh_xmlimponibile", "hh_xmliva", "hh_busimponibile", "hh_busiva"))
            Assert.Equal(0, CType(Membro(Of DevExpress.XtraGrid.GridControl)(frm, "grdTestata").DataSource, DataTable).Rows.Count)
            Assert.Empty(messaggi)
        End Using
        Assert.Equal("", TestoLog(log))
    End Sub

End Class
