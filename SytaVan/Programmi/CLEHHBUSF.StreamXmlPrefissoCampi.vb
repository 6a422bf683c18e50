Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Reads the XML of an e-invoice into the FatturaElettronicaType of its version (1.1, otherwise
    ''' 1.2). False with msgErrore filled when the XML does not fit the version.
    ''' </summary>
    Public Overridable Function FattElettr_GetObjFattElettrStreamXml(ByVal versione As Utility.ClsVersione.VersioneFatturaElettronica, ByVal streamXml() As Byte,
                                                                   ByRef objFattElettr As Object, ByRef msgErrore As String) As Boolean
        Dim innerXml As String = ""
        Try
            If versione = Utility.ClsVersione.VersioneFatturaElettronica.V1_1 Then
                objFattElettr = ByteArrayToObject(GetType(FattElettr_1_1.FatturaElettronicaType), streamXml, innerXml)
            Else
                objFattElettr = ByteArrayToObject(GetType(FattElettr_1_2.FatturaElettronicaType), streamXml, innerXml)
            End If
            Return True
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Gives the rows of an ERP table (strTabella) the names the indexing keys read: the table becomes
    ''' strTabellaChiavi ("TESTA", "CORPO") and every column with prefix strPrefisso takes
    ''' strPrefissoChiavi instead (td_numord becomes et_numord).
    ''' </summary>
    Public Overridable Function CambiaPrefissoCampiDatatable(ByVal dt As DataTable, ByVal strTabella As String, ByVal strTabellaChiavi As String,
                                                             ByVal strPrefisso As String, ByVal strPrefissoChiavi As String) As Boolean
        Try
            dt.TableName = strTabellaChiavi
            For Each dc As DataColumn In dt.Columns
                If dc.ColumnName.StartsWith(strPrefisso, StringComparison.OrdinalIgnoreCase) Then
                    dc.ColumnName = strPrefissoChiavi & dc.ColumnName.Substring(strPrefisso.Length)
                End If
            Next
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

End Class
