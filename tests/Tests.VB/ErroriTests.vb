Imports SytaVan

''' <summary>
''' The error dialog FRMHHERRORI (011) as the host's menu opens it (Init on the session's menu), with the message given to InitExt:
''' it shows the message under the program's name and copies it to the clipboard.
''' </summary>
<Collection("SytaVan")>
Public Class ErroriTests

    Private ReadOnly database As DatabaseSytaVan

    Public Sub New(ByVal database As DatabaseSytaVan)
        Me.database = database
    End Sub

    <Fact>
    Public Sub IlMessaggioSiVedeESiCopia()
        Dim menu As CLE__MENU = database.Menu()
        Dim messaggio As String = "Errore in fase di salvataggio" & vbCrLf & "Riga 2 del dettaglio"
        Using frm As New FRMHHERRORI()
            Assert.True(frm.Init(menu, New CLE__CLDP(), DatabaseSytaVan.Ditta))
            frm.InitExt(messaggio)
            frm.Show()
            Attendi()

            Assert.Single(frm.Controls.Find("edMessage", True)) ' the form is built once, by Init
            Assert.Equal(menu.App.NomeProcedura, frm.Text)
            Assert.Equal(messaggio, Membro(Of Control)(frm, "edMessage").Text)

            Clipboard.Clear()
            frm.lbCopia_LinkClicked(Membro(Of LinkLabel)(frm, "lbCopia"), New LinkLabelLinkClickedEventArgs(Nothing))
            Assert.Equal(messaggio, Clipboard.GetText())

            frm.cmdChiudi_Click(frm, EventArgs.Empty)
            Attendi()
            Assert.False(frm.Visible)
        End Using
    End Sub

End Class
