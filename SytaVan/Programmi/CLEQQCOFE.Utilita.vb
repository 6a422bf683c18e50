Imports System.IO
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports Microsoft.VisualBasic
Imports System.Data.OleDb

Imports System.Linq.Enumerable
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices

Partial Public Class CLEQQCOFE
    Inherits CLE__BASE


#Region "Dichiarazione Variabili"


    'Cablatura delle gestioni presenti in configcolonne

#End Region

#Region "Metodi"

    Public Overridable Function ConvertStringToFormatoRegimeFiscaleType(ByVal s As String, ByRef o As FattElettrScambio.RegimeFiscaleType) As Boolean
        Try
            For i As Integer = 0 To System.Enum.GetValues(GetType(FattElettrScambio.RegimeFiscaleType)).Length - 1
                ' The match is exact and case-sensitive on the enum member name; with no match o
                ' keeps its incoming value and the result is False.
                If System.Enum.GetValues(GetType(FattElettrScambio.RegimeFiscaleType)).Cast(Of FattElettrScambio.RegimeFiscaleType).ToList()(i).ToString = s Then
                    o = System.Enum.GetValues(GetType(FattElettrScambio.RegimeFiscaleType)).Cast(Of FattElettrScambio.RegimeFiscaleType).ToList()(i)
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overridable Function DownloadAllegati(ByVal dittaBus As String,
                                                 ByVal tipork As String,
                                                 ByVal anno As Integer,
                                                 ByVal serie As String,
                                                 ByVal numdoc As Integer,
                                                 ByVal pathCopiaFile As String,
                                                 ByRef listaFileGenerati As List(Of String),
                                                 ByRef strErrori As String) As Boolean
        Try

            If Not ObjBusf.FattElettr_DownloadDocumentiArchiviati(dittaBus, tipork, anno, serie, numdoc, pathCopiaFile, listaFileGenerati, strErrori) Then Return False

            Return True


        Catch ex As Exception
            ' Falls through to the implicit False return, with the exception text in strErrore.
            strErrori = ex.ToString
        End Try
    End Function

    Public Overridable Function GetDbVer(ByRef sDbVer As String,
                                         ByRef sDbProg As String) As Boolean
        Try

            GetDbVer = oCldCofe.GetDbVer(sDbVer, sDbProg)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function
    Public Overridable Function IsStringaNulla(ByVal dr As DataRow, ByVal nomeCampo As String) As Boolean
        Try
            ' A missing column throws and is rethrown as NTSException; DBNull and whitespace-only
            ' values both count as empty.
            If dr.IsNull(nomeCampo) OrElse
                NTSCStr(dr.Item(nomeCampo)).Trim = "" Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function

    Public Overridable Function PopolaAllegati(ByVal drRow As DataRow, ByRef strErrore As String) As Boolean
        Dim listaNomiFilePdf As New List(Of String)
        Dim presenzaAllegati As Boolean = False

        Try
            'estrazione allegati SE ASSENTI SU BUSINESS FILE
            If Not oCldCofe.AggiuntaAllegatiAFatturaElettronica(NTSCStr(drRow("codditt")), NTSCStr(drRow("hh_tipork")), NTSCInt(drRow("hh_anno")), NTSCStr(drRow("hh_serie")), NTSCInt(drRow("hh_numdoc")), bModuloCOGEAttivo, presenzaAllegati) Then Return False
            ' When the first call reports no attachments the method succeeds at once, so
            ' bPresenzaAllegatiObbligatoria is checked only when presenzaAllegati is True.
            If Not presenzaAllegati Then Return True

            'estrazione allegati SE PRESENTI SU BUSINESS FILE 
            If Not DownloadAllegati(NTSCStr(drRow("codditt")), NTSCStr(drRow("hh_tipork")), NTSCInt(drRow("hh_anno")), NTSCStr(drRow("hh_serie")), NTSCInt(drRow("hh_numdoc")), oApp.AscDir, listaNomiFilePdf, strErrore) Then Return False

            'Caso in cui il cliente vuole gli allegati, N.B. ma non c'è, quindi mi fermo
            If bPresenzaAllegatiObbligatoria And (listaNomiFilePdf Is Nothing OrElse listaNomiFilePdf.Count = 0) Then
                strErrore = "Il cliente necessita della presenza di allegati in fattura elettronica" & vbCrLf & "Non ci sono allegati disponibili"
                Return False
            End If

            'caricamento allegati
            If Not oCldCofe.PopolaTabellaAllegati(NTSCInt(drRow("hh_Id_DatiGenerali")), listaNomiFilePdf, strErrore) Then Return False

            Return True
        Catch ex As Exception
            ' No Return here, so the function gives back the default False with the exception text
            ' in strErrore.
            strErrore = ex.ToString
        Finally
            'cancello i file temporanei creati per leggere gli allegati in base64
            Try
                ' Finally runs on every exit, early returns included, so the files downloaded into
                ' oApp.AscDir are always deleted. Errors while deleting are swallowed so they
                ' cannot replace the result or strErrore.
                For Each shortName As String In listaNomiFilePdf
                    CancellaFile(shortName)
                Next
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Ottiene la serie più bassa come valore
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function SerieValDaSerie() As String
        Dim strSQL As String = ""

        Dim dt As New DataTable

        'Determino la lunghezza del campo serie
        Dim SerieLen As Integer = 1

        Try
            'Determino la release usata
            strSQL = "SELECT TOP 1 Rel_Maior FROM Release"

            ' An empty Release or TabInsg table makes Rows(0) throw, which ends in the Catch
            ' below.
            Dim iVerMaior As Integer = NTSCInt(ocldBase.OpenRecordset(strSQL).Rows(0).Item("Rel_Maior"))

            'Rel 2.0 trasporta più campi, la lunghezza serie è nella tabinsg
            If iVerMaior >= 20 Then
                'Determino la lunghezza del campo serie
                strSQL = "SELECT TOP 1 tb_seriemaxlen FROM TabInsg"

                SerieLen = NTSCInt(ocldBase.OpenRecordset(strSQL).Rows(0).Item("tb_seriemaxlen"))

            End If


            ' The series bound is the series length repeated, for example tb_seriemaxlen = 3 gives
            ' "   ". Releases below 20 always give length 1.
            Return New String(" "c, SerieLen)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            Return Chr(32)
        End Try

    End Function

    ''' <summary>
    ''' Ottiene la serie più elevata come valore
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function SerieValASerie() As String
        Dim strSQL As String = ""

        Dim dt As New DataTable

        'Determino la lunghezza del campo serie
        Dim SerieLen As Integer = 1

        Try
            'Determino la release usata
            strSQL = "SELECT TOP 1 Rel_Maior FROM Release"

            Dim iVerMaior As Integer = NTSCInt(ocldBase.OpenRecordset(strSQL).Rows(0).Item("Rel_Maior"))

            'Rel 2.0 trasporta più campi, la lunghezza serie è nella tabinsg
            If iVerMaior >= 20 Then
                'Determino la lunghezza del campo serie
                strSQL = "SELECT TOP 1 tb_seriemaxlen FROM TabInsg"

                SerieLen = NTSCInt(ocldBase.OpenRecordset(strSQL).Rows(0).Item("tb_seriemaxlen"))

            End If


            ' Upper bound built the same way, for example length 3 gives "zzz".
            Return New String("z"c, SerieLen)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            ' On error both series bounds fall back to a single space, this upper bound included.
            Return Chr(32)
        End Try
    End Function

    ''' <summary>
    ''' determina (in lavorazione fatture elettroniche) la lunghezza del campo serie
    ''' </summary>
    ''' <returns>Lunghezza del campo serie</returns>
    ''' <remarks></remarks>
    Public Overridable Function SerieMaxLen() As Integer
        Dim strSQL As String = ""

        Dim dt As New DataTable

        'Determino la lunghezza del campo serie
        Dim SerieLen As Integer = 1

        Try
            'Determino la release usata
            strSQL = "SELECT TOP 1 Rel_Maior FROM Release"

            dt = ocldBase.OpenRecordset(strSQL)

            Dim iVerMaior As Integer = NTSCInt(dt.Rows(0).Item("Rel_Maior"))

            'Rel 2.0 trasporta più campi, la lunghezza serie è nella tabinsg
            If iVerMaior >= 20 Then
                'Determino la lunghezza del campo serie
                strSQL = "SELECT TOP 1 tb_seriemaxlen FROM TabInsg"

                dt = ocldBase.OpenRecordset(strSQL)
                SerieLen = NTSCInt(dt.Rows(0).Item("tb_seriemaxlen"))

            End If
            dt.Clear()

            Return SerieLen

        Catch ex As Exception
            ' If the error is not rethrown the function returns 0, not the default length 1.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Function

    ''' <summary>
    ''' Consente di ottenere un datatable di right per poter eseguire il join (anche quando passato a null) 
    ''' </summary>
    ''' <param name="dtLeft">Datatable sinistro (in questo caso quello con più dati in un rapporto uno a molti)</param>
    ''' <param name="dtRight">Datatable destro (in questo caso quello con la chiave replicata)</param>
    ''' <param name="colLeft">Colonna di left su cui fare la join</param>
    ''' <param name="colRight">Colonna di right su cui fare la join</param>
    ''' <param name="codFiltroStato">Codice del filtro sullo stato da applicare nella select</param>
    ''' <param name="dtJoined">Datatable di risultato</param>
    ''' <returns></returns>
    Public Overridable Function JoinTwoDataTablesOnOneColumn(ByVal dtLeft As DataTable,
                                                         ByVal dtRight As DataTable,
                                                         ByVal colLeft As String,
                                                         ByVal colRight As String,
                                                         ByVal joinType As EnumJoinType,
                                                         ByVal codFiltroStato As String,
                                                         ByVal statoDocEasy As String,
                                                         ByVal statoPec As String,
                                                         ByRef dtJoined As DataTable) As Boolean

        Dim dttStati As New DataTable
        Dim bRinominata As Boolean = False
        Dim colRightAlias As String

        Try
            GetStatiInvioProvider(EnumProviderInvio.Tutti, dttStati)

            If dtLeft Is Nothing Or dtRight Is Nothing Then
                ThrowRemoteEvent(New NTSEventArgs("", "Uno dei 2 datatable su cui fare la join è vuoto"))
                Return False
            End If

            'Preparo le colonne
            For Each col As DataColumn In dtRight.Columns
                'Setto il valore di default delle colonne se nullo -> if properties.isnullable then...
                Select Case col.ColumnName
                    ' These defaults fill the blank right-hand row that GetValuesDatarow builds
                    ' for unmatched left rows in a LEFT join: xx_stato becomes IMP, strings "",
                    ' numbers 0, dates 1/1/1900. Any other column type aborts the whole join, so a
                    ' new right-hand column type needs a case here.
                    Case "xx_stato"
                        col.DefaultValue = STATO_IMPORTATO_COD
                    Case Else
                        Select Case col.DataType
                            Case Type.GetType("System.String")
                                col.DefaultValue = ""
                            Case Type.GetType("System.Int32")
                                col.DefaultValue = 0
                            Case Type.GetType("System.Int64")
                                col.DefaultValue = 0
                            Case Type.GetType("System.Boolean")
                                col.DefaultValue = False
                            Case Type.GetType("System.DateTime")
                                col.DefaultValue = #1/1/1900#
                            Case Type.GetType("System.Decimal")
                                col.DefaultValue = 0.0
                            Case Else
                                ThrowRemoteEvent(New NTSEventArgs("", "Nel datatable di destra c'è una colonna con un tipo non censito: " & col.DataType.ToString))
                                Return False
                        End Select
                End Select
            Next

            'Se nel datatable di destra e in quello di sinistra è presente una colonna con lo stesso nome rinonimo quella di destra
            colRightAlias = colRight & "_2"
            ' This renames the column inside the caller's dtRight table, not a copy; the original
            ' name is set back before returning.
            If dtRight.Columns.Contains(colRight) Then dtRight.Columns.Item(colRight).ColumnName = colRightAlias : bRinominata = True

            'Clono il datatable dtLeft, il risultato deve avere la stessa struttura
            Dim dt3 As DataTable = dtLeft.Clone

            'Aggiungo al clone tutte le colonne di dtRight, compresa la colonna right alias (rimossa alla fine)
            dt3.Columns.AddRange((From dc As DataColumn In dtRight.Columns
                                  Select New DataColumn(dc.ColumnName, dc.DataType, dc.Expression, dc.ColumnMapping)).ToArray)

            'Controllo che sia presente la colonna in entrambi i datatable
            If dtLeft.Columns.Contains(colLeft) = False Or dtRight.Columns.Contains(colRight) = False And dtRight.Columns.Contains(colRightAlias) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", "Uno dei 2 datatable non possiede i campi dichiarati chiave"))
                Return False
            End If

            'Tipi di Join possibili
            Dim dr As IEnumerable(Of Object())

            Select Case joinType
                Case EnumJoinType.INNER
                    ' Keys are compared as boxed objects, so both key columns must share the same
                    ' .NET type: an Int32 1 never equals an Int64 1. Rows whose key is DBNull have
                    ' a null key and never match; INNER drops them, LEFT keeps them with default
                    ' values.
                    dr = From rowLeft In dtLeft
                         Join rowRight In dtRight
                         On rowLeft.Field(Of Object)(colLeft) Equals rowRight.Field(Of Object)(colRightAlias)
                         Select rowLeft.ItemArray.Concat(rowRight.ItemArray).ToArray

                Case EnumJoinType.LEFT
                    dr = From rowLeft In dtLeft
                         Group Join rowRight In dtRight
                         On rowLeft.Field(Of Object)(colLeft) Equals rowRight.Field(Of Object)(colRightAlias)
                         Into Group
                         From subRight In Group.DefaultIfEmpty()
                         Select rowLeft.ItemArray.Concat(GetValuesDatarow(subRight, dtRight)).ToArray

                ' Any other join type returns False without raising an event.
                Case Else
                    Return False
            End Select

            For Each row As Object() In dr
                dt3.Rows.Add(row)


                Dim intBusinessFile As Integer

                ' The right key of an unmatched row defaults to 0, so 0 marks a row with no
                ' BusinessFile; only matched rows get hh_note_descr overwritten with xx_note_bf.
                ' Both columns must exist in dt3.
                intBusinessFile = NTSCInt(dt3.Rows(dt3.Rows.Count - 1).Item(colRightAlias))

                If intBusinessFile <> 0 Then
                    'ripulisco il codice della nota
                    dt3.Rows(dt3.Rows.Count - 1).Item("hh_note_descr") = dt3.Rows(dt3.Rows.Count - 1).Item("xx_note_bf")
                End If

            Next

            'Filtro il row state di stato base
            If codFiltroStato <> STATO_TUTTI_COD Then
                ' CopyToDataTable throws on an empty sequence, hence the Any check; Clone keeps
                ' the schema with no rows. "$$$" (STATO_TUTTI_COD) skips this filter.
                Dim drStato As EnumerableRowCollection(Of DataRow) = (From row As DataRow In dt3 Where row.Field(Of String)("xx_stato") = codFiltroStato)
                If drStato.Any Then
                    dt3 = drStato.CopyToDataTable
                Else
                    dt3 = dt3.Clone
                End If
            End If

            'Filtro il row state di stato ricavato da documento EasyDocweb
            If statoDocEasy <> "" Then
                Dim drStatoDocEasy As EnumerableRowCollection(Of DataRow) = (From row As DataRow In dt3 Where row.Field(Of String)("xx_easyDocweb_StatoDescr") = statoDocEasy)
                If drStatoDocEasy.Any Then
                    dt3 = drStatoDocEasy.CopyToDataTable
                Else
                    dt3 = dt3.Clone
                End If
            End If

            'Filtro il row state del protocollo di trasmissione dalla sdi
            If statoPec <> "" Then
                Dim drStatoPec As EnumerableRowCollection(Of DataRow) = (From row As DataRow In dt3 Where row.Field(Of String)("xx_PecEsito_Codice") = statoPec)
                If drStatoPec.Any Then
                    dt3 = drStatoPec.CopyToDataTable
                Else
                    dt3 = dt3.Clone
                End If
            End If

            ' dtRight belongs to the caller, so its key column gets its original name back before
            ' returning.
            dtRight.Columns.Item(colRightAlias).ColumnName = colRight
            bRinominata = False
            dt3.Columns.Remove(colRightAlias)


            dtJoined = dt3
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        Finally
            If bRinominata Then dtRight.Columns.Item(colRightAlias).ColumnName = colRight
        End Try
    End Function


    Public Overridable Function GetValuesDatarow(ByVal subRight As DataRow, ByVal dtRight As DataTable) As Object()
        ' NewRow takes the column DefaultValue set in JoinTwoDataTablesOnOneColumn, so an
        ' unmatched left row gets a right half of defaults rather than DBNull.
        If subRight Is Nothing Then Return dtRight.NewRow.ItemArray
        Return subRight.ItemArray
    End Function

    Public Overridable Function GetValoriSchedaFirmaByDigitalSign(ByRef strProprietario As String, ByRef strCodiceFiscale As String,
                                                                  ByRef strNazionalita As String, ByRef strOrganizzazione As String) As Boolean
        Try
            If Not ObjBusf.GetValoriSchedaFirmaByDigitalSign(strDittaCorrente, strProprietario, strCodiceFiscale,
                                                                    strNazionalita, strOrganizzazione) Then
                Return False
            End If


            Return True
        Catch ex As Exception
            ' If the error is not rethrown the function returns False after the event, same for
            ' LoginFirmaDigitale.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try
    End Function

    Public Overridable Function LoginFirmaDigitale(ByVal pwd As String) As Boolean
        Try
            If Not ObjBusf.LoginFirmaDigitale(strDittaCorrente, pwd) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Function

    Public Overridable Sub VisualizzaFatturaConXslt(ByVal drRow As DataRow)
        VisualizzaFatturaConXslt(drRow, False)
    End Sub

    Public Overridable Sub VisualizzaFatturaConXslt(ByVal drRow As DataRow, ByVal newLayout As Boolean)
        Dim strPath As String = ""

        Try

            ' A row still in the IMP state has no generated e-invoice to render. The LEFT join
            ' gives this state to rows with no right-hand match. The comparison ignores case.
            If NTSCStr(drRow("xx_stato")).ToUpper = STATO_IMPORTATO_COD.ToUpper Then
                ThrowRemoteEvent(New NTSEventArgs("", "La fattura elettronica non è ancora stata generata"))
                Exit Sub
            End If

            If NTSCInt(NTSCInt(drRow("hh_Id_BusinessFile"))) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", "ID BusinessFile della fattura non trovato"))
                Exit Sub
            End If

            ' A False result from the render call ends the method without any message.
            If Not ObjBusf.FattElettr_Console_VisualizzaConXslt(strDittaCorrente, NTSCInt(drRow("hh_Id_BusinessFile")), strPath, newLayout) Then Exit Sub

            ' Checked separately because the render call can succeed without the file existing at
            ' strPath.
            If Not File.Exists(strPath) Then
                ThrowRemoteEvent(New NTSEventArgs("", "Generazione file stampa fattura elettronica non riuscito"))
                Exit Sub
            End If


            ' When IsSbc() is true the path is sent out as the EVENTO_APERTURA_FILE_SBC event
            ' instead of being opened here with the program associated to its extension.
            If IsSbc() Then
                ThrowRemoteEvent(New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, strPath))
            Else
                System.Diagnostics.Process.Start(strPath)
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
        End Try

    End Sub


#End Region

End Class
