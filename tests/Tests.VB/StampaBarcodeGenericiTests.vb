Imports SytaVan

''' <summary>
''' The generic barcode print FRMHHSTBG with its entity CLEHHSTBG (043): it prints the number of barcodes asked for, each a new code of the
''' Business File SDK (NTSP# and the next generic progressive), through the Business File hook's print on the ERP's report engine.
''' Without a licence the form's Load closes it and the print is refused (no integration module). Behind that check the codes are built
''' and the print reaches the ERP's report engine (Crystal Reports), which the host does not have: it gives no report job, so nothing is
''' printed and the test stops there.
''' </summary>
<Collection("SytaVan")>
Public Class StampaBarcodeGenericiTests

    Private ReadOnly database As DatabaseSytaVan
    Private ReadOnly messaggi As New List(Of String)

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
        Dim parametri As DB.Barcode_Parametri = DB.Barcode_Parametri.GetByPk(1)
        If parametri Is Nothing Then
            Call New DB.Barcode_Parametri With {.id = 1, .PercentualeTolleranza = 90, .GestisciBarcodeGenerici = "S", .GestisciBarcodeSpecifici = "N", .ProgressivoBarcodeGenerico = 41}.Insert()
        Else
            parametri.ProgressivoBarcodeGenerico = 41
            parametri.Update()
        End If
    End Sub

    Private Function Apri(ByVal menu As CLE__MENU) As FRMHHSTBG
        Dim frm As New FRMHHSTBG With {.strNomeFile = "BNHHSTBG"} ' il programma come lo apre il menu
        Assert.True(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
        AddHandler frm.oClehhStbg.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) messaggi.Add(e.Message)
        Return frm
    End Function

    Private Shared Function Progressivo() As Integer
        Return DB.Barcode_Parametri.GetByPk(1).ProgressivoBarcodeGenerico.Value
    End Function

    <Fact>
    Public Sub SenzaLicenzaLaFinestraSiChiudeELaStampaNonParte()
        Using frm As FRMHHSTBG = Apri(database.Menu())
            frm.Show()
            Attendi()
            Assert.False(frm.Visible)
            Assert.Contains("Modulo integrazione con Business non presenti in BusinessFile", messaggi)

            Membro(Of Control)(frm, "edNumBarcodeDaStampare").Text = "2"
            frm.cmdConferma_Click(frm, EventArgs.Empty) ' la stampa confermata
            Assert.Equal(41, Progressivo()) ' nessun codice consumato
        End Using
    End Sub

    <Fact>
    Public Sub IlCodiceGenericoVaAlMotoreDiStampaDellErp()
        Using frm As FRMHHSTBG = Apri(database.Menu())
            ' dietro il controllo della licenza, il corpo della stampa: ogni barcode un nuovo codice, stampato dal hook
            For Each atteso As String In {"NTSP#000000042", "NTSP#000000043"}
                Dim codice As String = "", errori As String = ""
                Assert.True(GestoreFramework.ClsBarcodeUtility.CosruisciStringaPerBarcode_Generica(codice, errori), errori)
                Assert.Equal(atteso, codice)
                ' il motore di stampa dell'host non dà lavori: nulla si stampa
                Assert.True(frm.oClehhStbg.ocleBusF.StampaBarcode(True, codice))
            Next
            Assert.Equal(43, Progressivo())
            Assert.Empty(messaggi)
        End Using
    End Sub

End Class
