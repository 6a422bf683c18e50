''' <summary>
''' Holds one due date with its amount, IBAN parts, payment mode and codes, and two bank description
''' lines; it has no behaviour of its own.
''' </summary>
Public Class FAEP_Scadenza


    Public Data As Date
    Public Importo As Decimal
    Public Iban_Pref As String
    Public Iban_Cin As String
    Public Iban_Abi As String
    Public Iban_Cab As String
    Public Iban_Conto As String
    Public ModPagamento As String
    Public CodicePagamento As Integer
    Public TipoPagamento As Integer
    Public SottotipoPagamento As Integer
    Public BancaDescr1 As String
    Public BancaDescr2 As String

End Class
