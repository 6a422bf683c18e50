''' <summary>
''' Holds the rate, nature, taxable amount, amount and related fields for one line; Key joins rate,
''' nature and reference into one string.
''' </summary>
Public Class FAEP_ModelloIva
    Public Codice As Integer
    Public Aliquota As Decimal
    Public TipAcq As String
    Public FlCee As String
    Public Natura As String
    Public Imponibile As Decimal
    Public Importo As Decimal
    Public Esigibilita As String
    Public RiferimentoNormativo As String
    Public ReadOnly Property Key() As String
        Get
            ' Example: Aliquota 22, Natura "N2" and an empty reference give "022.00N2", with the
            ' separator taken from the current culture. Padding Natura to two characters keeps the
            ' reference at a fixed position. Trim then drops any trailing blanks, and a Natura of
            ' Nothing makes PadRight throw.
            Return (Aliquota.ToString("000.00") + Natura.PadRight(2) + RiferimentoNormativo).ToUpper().Trim()
        End Get
    End Property
End Class
