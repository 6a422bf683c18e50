' Provides the two checks used before commessa operations with the document-management
' integration: whether the current row may take part, and the key list for one commessa.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " Definizioni variabili globali"
#End Region

#Region " Definizioni eventi di business (da richiamare nell'evento che scatta prima di fare la propria operazione)"

    ''' <summary>
    ''' Follows the agent check, but the caller supplies the table name, so the Entity (a CLECICOMM)
    ''' must hold a table of that name with at least one row. A row in Added state is refused with a
    ''' request to save the commessa first.
    ''' </summary>
    Public Overridable Function Commesse_TestEventiBusinessFilePossibili(ByVal nomeTabella As String, ByVal drCorrente As DataRow) As Boolean
        Dim cliente As CLECICOMM = Nothing

        Try

            'Se non è attivo BF esco
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            cliente = Me.Entity
            If cliente.dsShared Is Nothing OrElse cliente.dsShared.Tables.Count = 0 OrElse cliente.dsShared.Tables.Item(nomeTabella).Rows.Count = 0 Then
                Me.GestMessaggi("", False, "Occorre selezionare una commessa")
                Return False
            End If

            If drCorrente.RowState = DataRowState.Added Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare la commessa")
                Return False
            End If

            Commesse_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function
#End Region

#Region " Definizione funzioni di interfaccia (da richiamare nell'evento che scatta dopo l'operazione fatta personalmente)"
    ''' <summary>
    ''' The key object is allocated before company and commessa code are read from the row (codditt,
    ''' co_comme). When bValoriPassatiDaFuori is True, the passed values are used and drCorrente may
    ''' be Nothing. Any failure, or a caught exception, yields False.
    ''' </summary>
    Public Overridable Function Commesse_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal bValoriPassatiDaFuori As Boolean, ByVal codditt As String, ByVal codCommessa As Integer, Optional ByVal drCorrente As DataRow = Nothing) As Boolean
        Try

            'Se non è attivo BF esco
            If Not Me.Test_BusinessFile() Then Return False

            If Not bValoriPassatiDaFuori Then
                If drCorrente Is Nothing Then
                    Return False
                End If
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            If Not bValoriPassatiDaFuori Then
                codditt = NTSCStr(drCorrente("codditt"))
                codCommessa = NTSCStr(drCorrente("co_comme"))
            End If

            If Not CLEHHCRAR.Commesse_CreazioneChiaviSalvataggio(oApp.Db.Nome, _
                               codditt, _
                               codCommessa, _
                               informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function
#End Region

End Class
