Imports System.Data.SqlClient

''' <summary>
''' Data access of the e-invoice mapping tables (BDQQMAPT): each TabellaInMap is a table
''' HHNTSPJ_FE_Map_* (the FatturaPA payment modes of received invoices: HHNTSPJ_FEPA_Map_ModalitaPagamento,
''' as the registration reads them) read into a DataTable of the same name (the codes of the text-keyed tables as
''' codice_xxx, the ERP descriptions of payments and VAT codes as xx_ columns) and written back by
''' its key; the FatturaPA values to choose from are in the tables HHNTSPJ_FE_Map_D_*.
''' </summary>
Public Class CLDQQMAPT
    Inherits CLD__BASE

    ''' <summary>
    ''' A mapping table: its name in the database, its columns (name in the DataSet, name in the
    ''' database; the key first) and the table of the FatturaPA values of its mapped column.
    ''' </summary>
    Private Class Mappa
        Public Tabella As String
        Public Colonne As String(,)
        Public NumChiavi As Integer
        Public Decodifica As String
        Public Join As String = ""
    End Class

    Private Shared ReadOnly Mappe As New Dictionary(Of TabellaInMap, Mappa) From {
        {TabellaInMap.ModalitaPagamento, New Mappa With {.Tabella = "HHNTSPJ_FE_Map_ModalitaPagamento", .NumChiavi = 2, .Decodifica = "HHNTSPJ_FE_Map_D_ModalitaPagamento",
            .Colonne = {{"ID_TipoPagamento", "ID_TipoPagamento"}, {"ID_CodicePagamento", "ID_CodicePagamento"}, {"ModalitaPagamento", "ModalitaPagamento"}},
            .Join = ", (SELECT MAX(p.tb_despaga) FROM tabpaga p WHERE p.tb_codpaga = m.ID_CodicePagamento) AS xx_descrpagamento"}},
        {TabellaInMap.ModalitaPagamentoFP, New Mappa With {.Tabella = "HHNTSPJ_FEPA_Map_ModalitaPagamento", .NumChiavi = 1, .Decodifica = "HHNTSPJ_FE_Map_D_SottotipiPagamento",
            .Colonne = {{"ModalitaPagamentoFP", "ModalitaPagamentoFP"}, {"ID_TipoPagamentoFP", "ID_TipoPagamentoFP"}, {"ID_SottotipoPagamentoFP", "ID_SottotipoPagamentoFP"}}}},
        {TabellaInMap.Natura, New Mappa With {.Tabella = "HHNTSPJ_FE_Map_Natura", .NumChiavi = 1, .Decodifica = "HHNTSPJ_FE_Map_D_Natura",
            .Colonne = {{"ID_CodiceIva", "ID_CodiceIva"}, {"Natura", "Natura"}},
            .Join = ", (SELECT MAX(c.tb_desciva) FROM tabciva c WHERE c.tb_codciva = m.ID_CodiceIva) AS xx_descrcodiceiva"}},
        {TabellaInMap.CausalePagamento, New Mappa With {.Tabella = "HHNTSPJ_FE_Map_CausaliPagamento", .NumChiavi = 1, .Decodifica = "HHNTSPJ_FE_Map_D_CausaliPagamento",
            .Colonne = {{"codice_causpag", "Codice"}, {"CausalePagamento", "CausalePagamento"}}}},
        {TabellaInMap.CondizionePagamento, New Mappa With {.Tabella = "HHNTSPJ_FE_Map_CondizioniPagamento", .NumChiavi = 1, .Decodifica = "HHNTSPJ_FE_Map_D_CondizioniPagamento",
            .Colonne = {{"codice_condpag", "Codice"}, {"CondizionePagamento", "CondizionePagamento"}}}},
        {TabellaInMap.TipoCassa, New Mappa With {.Tabella = "HHNTSPJ_FE_Map_TipiCassa", .NumChiavi = 1, .Decodifica = "HHNTSPJ_FE_Map_D_TipiCassa",
            .Colonne = {{"codice_tipcass", "Codice"}, {"TipoCassa", "TipoCassa"}}}},
        {TabellaInMap.TipoRitenuta, New Mappa With {.Tabella = "HHNTSPJ_FE_Map_TipiRitenuta", .NumChiavi = 1, .Decodifica = "HHNTSPJ_FE_Map_D_TipiRitenuta",
            .Colonne = {{"codice_tiprit", "Codice"}, {"TipoRitenuta", "TipoRitenuta"}}}},
        {TabellaInMap.TipoDocumento, New Mappa With {.Tabella = "HHNTSPJ_FE_Map_TipiDocumento", .NumChiavi = 1, .Decodifica = "HHNTSPJ_FE_Map_D_TipiDocumento",
            .Colonne = {{"codice_tipdoc", "Codice"}, {"TipoDocumento", "TipoDocumento"}}}},
        {TabellaInMap.Carattere, New Mappa With {.Tabella = "HHNTSPJ_FE_Map_Caratteri", .NumChiavi = 1, .Decodifica = "",
            .Colonne = {{"Carattere", "Carattere"}, {"ID_Char", "ID_Char"}, {"Sostituzione", "Sostituzione"}}}}
    }

    ''' <summary>
    ''' Reads every mapping table into ds (one DataTable per TabellaInMap, named after it).
    ''' </summary>
    Public Overridable Function GetData(ByRef ds As DataSet) As Boolean
        Dim strSQL As String
        Try
            If ds Is Nothing Then ds = New DataSet
            For Each kv As KeyValuePair(Of TabellaInMap, Mappa) In Mappe
                strSQL = ""
                For i As Integer = 0 To kv.Value.Colonne.GetLength(0) - 1
                    strSQL &= If(i = 0, "", ", ") & "m." & kv.Value.Colonne(i, 1) & " AS " & kv.Value.Colonne(i, 0)
                Next
                OpenRecordset("SELECT " & strSQL & kv.Value.Join & " FROM " & kv.Value.Tabella & " m", CLE__APP.DBTIPO.DBAZI, kv.Key.ToString, ds)
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' The FatturaPA values a column of mapping table strTabella (a TabellaInMap name) can take, as
    ''' cod (the value) and val (its description).
    ''' </summary>
    Public Overridable Function GetData(ByVal strTabella As String, ByRef dtTable As DataTable) As Boolean
        Dim oMappa As Mappa = Mappe(DirectCast(System.Enum.Parse(GetType(TabellaInMap), strTabella), TabellaInMap))
        Try
            dtTable = OpenRecordset("SELECT * FROM " & oMappa.Decodifica, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' The first column is the value, the second its description.
            dtTable.Columns(0).ColumnName = "cod"
            dtTable.Columns(1).ColumnName = "val"
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Writes the added, changed and deleted rows of table nomeTabella of ds into its mapping table.
    ''' </summary>
    Public Overridable Function SalvaDati(ByVal ds As DataSet, ByVal nomeTabella As TabellaInMap) As Boolean
        Dim oMappa As Mappa = Mappe(nomeTabella)
        Dim dbConn As SqlConnection = Nothing
        Dim nCol As Integer = oMappa.Colonne.GetLength(0)
        Try
            dbConn = CType(ApriDB(CLE__APP.DBTIPO.DBAZI), SqlConnection)
            ApriTrans(dbConn)
            For Each dr As DataRow In ds.Tables(nomeTabella.ToString).Rows
                If dr.RowState = DataRowState.Unchanged Then Continue For
                Using cmd As New SqlCommand("", dbConn, CType(traDb, SqlTransaction))
                    Dim lstSet As New List(Of String)
                    Dim lstChiave As New List(Of String)
                    For i As Integer = 0 To nCol - 1
                        If dr.RowState <> DataRowState.Deleted Then
                            lstSet.Add(oMappa.Colonne(i, 1))
                            cmd.Parameters.AddWithValue("@v" & i, dr(oMappa.Colonne(i, 0)))
                        End If
                        If i < oMappa.NumChiavi AndAlso dr.RowState <> DataRowState.Added Then
                            lstChiave.Add(oMappa.Colonne(i, 1) & " = @k" & i)
                            cmd.Parameters.AddWithValue("@k" & i, dr(oMappa.Colonne(i, 0), DataRowVersion.Original))
                        End If
                    Next
                    Select Case dr.RowState
                        Case DataRowState.Added
                            cmd.CommandText = "INSERT INTO " & oMappa.Tabella & " (" & String.Join(", ", lstSet) & ") VALUES (" &
                                              String.Join(", ", Enumerable.Range(0, nCol).Select(Function(i) "@v" & i)) & ")"
                        Case DataRowState.Modified
                            cmd.CommandText = "UPDATE " & oMappa.Tabella & " SET " & String.Join(", ", lstSet.Select(Function(c, i) c & " = @v" & i)) &
                                              " WHERE " & String.Join(" AND ", lstChiave)
                        Case DataRowState.Deleted
                            cmd.CommandText = "DELETE FROM " & oMappa.Tabella & " WHERE " & String.Join(" AND ", lstChiave)
                    End Select
                    cmd.ExecuteNonQuery()
                End Using
            Next
            ChiudiTrans()
            ds.Tables(nomeTabella.ToString).AcceptChanges()
            Return True
        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function Test_TableExist(ByVal sTab As String, ByVal bArcproc As Boolean) As Boolean
        Dim dt As New DataTable
        Try
            Return GetTableStructure(sTab, bArcproc, dt, Nothing)
        Catch
            Return False
        End Try
    End Function

End Class
