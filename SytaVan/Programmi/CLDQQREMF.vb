Imports System.Data.SqlClient

''' <summary>
''' Data access of the bulk registration of received e-invoices (BDQQREMF): its operation log
''' (table LogTableName: codditt, lg_data, lg_ora, lg_utente, lg_record, lg_operazione, lg_tipo,
''' lg_descrizione), the ERP users and the check for a journal entry already made.
''' </summary>
Public Class CLDQQREMF
    Inherits CLD__BASE

    Public LogTableName As String = "HHNTSPJ_FEPA_RegLog"

    ''' <summary>
    ''' Runs a query with parameters (names @p0, @p1, ... in the order given).
    ''' </summary>
    Private Function ApriQuery(ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
        Dim dt As New DataTable
        Using dbConn As SqlConnection = CType(ApriDB(CLE__APP.DBTIPO.DBAZI), SqlConnection)
            Using cmd As New SqlCommand(strSQL, dbConn)
                For i As Integer = 0 To valori.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, valori(i))
                Next
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' dttLog gets the columns of the log, no rows.
    ''' </summary>
    Public Overridable Function GetLogTable(ByVal strDitta As String, ByRef dttLog As DataTable) As Boolean
        Try
            dttLog = OpenRecordset("SELECT * FROM " & LogTableName & " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI, Nothing)
            dttLog.TableName = LogTableName
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Writes a row of the log (its codditt and lg_ columns).
    ''' </summary>
    Public Overridable Function InsertLogRecord(ByVal strDitta As String, ByVal drLog As DataRow) As Boolean
        Dim colonne As New List(Of String)
        Try
            For Each dc As DataColumn In drLog.Table.Columns
                If Not dc.AutoIncrement AndAlso drLog(dc) IsNot DBNull.Value Then colonne.Add(dc.ColumnName)
            Next
            Using dbConn As SqlConnection = CType(ApriDB(CLE__APP.DBTIPO.DBAZI), SqlConnection)
                Using cmd As New SqlCommand("INSERT INTO " & LogTableName & " (" & String.Join(", ", colonne) & ") VALUES (@" & String.Join(", @", colonne) & ")", dbConn)
                    For Each strColonna As String In colonne
                        cmd.Parameters.AddWithValue("@" & strColonna, drLog(strColonna))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' dttLog gets the log rows of strDitta from date and time dtDaData strDaOra to dtAData strAOra
    ''' (times written 00.00.00), of user strUtente and of record strRiferimenti when given (the
    ''' record containing it when bOptimisticSearch), in order of time.
    ''' </summary>
    Public Overridable Function CaricaStoricoLog(ByVal strDitta As String, ByVal dtDaData As Date, ByVal strDaOra As String, ByVal dtAData As Date, ByVal strAOra As String, ByRef dttLog As DataTable,
                                                 Optional ByVal strUtente As String = "", Optional ByVal strRiferimenti As String = "", Optional ByVal bOptimisticSearch As Boolean = False) As Boolean
        Dim strSQL As String
        Try
            strSQL = "SELECT * FROM " & LogTableName & " WHERE codditt = @p0" &
                     " AND (lg_data > @p1 OR (lg_data = @p1 AND lg_ora >= @p2))" &
                     " AND (lg_data < @p3 OR (lg_data = @p3 AND lg_ora <= @p4))"
            If NTSCStr(strUtente).Trim <> "" Then strSQL &= " AND lg_utente = @p5"
            If NTSCStr(strRiferimenti).Trim <> "" Then strSQL &= If(bOptimisticSearch, " AND lg_record LIKE @p6", " AND lg_record = @p6")
            strSQL &= " ORDER BY lg_data, lg_ora"
            dttLog = ApriQuery(strSQL, strDitta, dtDaData.Date, NTSCStr(strDaOra).Replace(".", ":"), dtAData.Date, NTSCStr(strAOra).Replace(".", ":"),
                               NTSCStr(strUtente).Trim, If(bOptimisticSearch, "%" & NTSCStr(strRiferimenti).Trim & "%", NTSCStr(strRiferimenti).Trim))
            dttLog.TableName = LogTableName
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' The ERP users (OpNome) for the choice of the log's user.
    ''' </summary>
    Public Overridable Function GetBusinessUsers(ByRef dttUsers As DataTable) As Boolean
        Try
            dttUsers = OpenRecordset("SELECT OpNome, OpNome AS OpDescr FROM OPERAT ORDER BY OpNome", CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' False when the journal of strDitta already has an entry with causal nCausale on the open item
    ''' (conto, year, series, number) of the invoice: numreg and dtDataRegistrazione then give that
    ''' entry.
    ''' </summary>
    Public Overridable Function ControllaPartitaInBusiness(ByVal strDitta As String, ByVal conto As Integer, ByVal annoPartita As Integer, ByVal seriePartita As String, ByVal numeroPartita As Integer,
                                                           ByVal nCausale As Integer, ByRef numreg As Integer, ByRef dtDataRegistrazione As Date) As Boolean
        Dim dt As DataTable
        Try
            dt = ApriQuery("SELECT pn_numreg, pn_datreg FROM prinot WHERE codditt = @p0 AND pn_conto = @p1 AND pn_annpar = @p2 AND pn_alfpar = @p3 AND pn_numpar = @p4 AND pn_causale = @p5",
                           strDitta, conto, annoPartita, seriePartita, numeroPartita, nCausale)
            If dt.Rows.Count = 0 Then Return True
            numreg = NTSCInt(dt.Rows(0)("pn_numreg"))
            dtDataRegistrazione = NTSCDate(dt.Rows(0)("pn_datreg"))
            Return False
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
