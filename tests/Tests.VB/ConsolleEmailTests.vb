Imports SytaVan

''' <summary>
''' The add-on NTSQQCMAI (064) of the ERP's e-mail console: when the console's entity has the Business File hook, it adds to the console's
''' toolbar the buttons to archive and to view the mail in Business File, if the integration and the mail archiving modules are licensed.
''' The console is the ERP's own program (not in the host): its entity here holds only the hook, as the console's entity gives it. Without
''' a licence no button is added.
''' </summary>
<Collection("SytaVan")>
Public Class ConsolleEmailTests

    ''' <summary>The entity of the ERP's e-mail console with its Business File hook.</summary>
    Public Class ConsolleErp
        Inherits CLEXXCMAI
        Public ocleBusF As CLEHHBUSF

        Public Function IsOggettoBusfEsistente() As Boolean
            Return ocleBusF IsNot Nothing
        End Function
    End Class

    Private ReadOnly database As DatabaseSytaVan

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
    End Sub

    Private Shared Function Pulsanti(ByVal frm As NTSQQCMAI) As String()
        Return frm.tlbMain.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink)().Select(Function(l) l.Item.Name).ToArray()
    End Function

    <Fact>
    Public Sub SenzaLicenzaLaConsolleNonHaIPulsantiDiBusinessFile()
        Dim menu As CLE__MENU = database.Menu()
        Dim log As String = NuovoLogErrori(menu.App)
        Dim entity As New ConsolleErp()
        Assert.True(entity.Init(menu.App, Nothing, Nothing, "", False, "", ""))
        Using frm As New NTSQQCMAI With {.oApp = menu.App, .oMenu = menu, .DittaCorrente = DatabaseSytaVan.Ditta, .oCleCmai = entity}
            Dim info As New NTSBarButtonItem With {.Name = "tlbInfoDate", .Caption = "Info"}
            frm.tlbMain.AddItem(info)

            ' una consolle senza il hook resta com'è
            frm.InitControls()
            Assert.Null(frm.objBusF)
            Assert.Equal({"tlbInfoDate"}, Pulsanti(frm))

            ' con il hook (come lo crea l'entità della consolle) i moduli si controllano: senza licenza nessun pulsante
            Dim hook As Object = Nothing, errore As String = ""
            Assert.True(CLN__STD.NTSIstanziaDll(menu.App.ServerDir, menu.App.NetDir, "BEXXCMAI", "BEHHBUSF", hook, errore), errore)
            entity.ocleBusF = CType(hook, CLEHHBUSF)
            entity.ocleBusF.Init(menu.App, Nothing, Nothing, "", False, "", "")
            entity.ocleBusF.Entity = entity
            frm.InitControls()
            Assert.Same(entity.ocleBusF, frm.objBusF)
            Assert.False(entity.ocleBusF.IsModuloIntegrazioneAbilitato)
            Assert.Equal({"tlbInfoDate"}, Pulsanti(frm))
        End Using
        Assert.Equal("", TestoLog(log))
    End Sub

End Class
