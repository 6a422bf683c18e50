''' <summary>
''' Data access of the deletion guards (BDQQNOIN): the links between ERP documents or journal
''' entries and received e-invoices are read and changed as the Business File hook's data layer
''' does (CLDHHBUSF).
''' </summary>
Public Class CLDQQNOIN
    Inherits CLDHHBUSF

    ''' <summary>
    ''' Frees the received invoice (name and SDI id) from the warehouse document being deleted.
    ''' </summary>
    Public Overridable Function DocMag_EliminaLegameConFatturaElettrPassiva(ByVal nomeFatturaElettr As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        Return DocMag_LegameConFatturaElettrPassiva(False, "", 0, "", 0, nomeFatturaElettr, idSdi, strErrore)
    End Function

End Class
