' Reads the company's "PA" counter with LegNuma, raises it above the caller's progressive number
' if needed, and writes it back with AggNuma before returning it; RigaCA holds the fields of one
' cost-accounting row.
Partial Public Class CLDHHBUSF
  Inherits CLD__BASE


  Public Overridable Function PrimaNota_NuovoProgCA(strDitta As String, nProgr As Integer) As Integer
    Dim strMsgErr As String = String.Empty

    ' This stays -1 until the counter is read; errors are passed on to the caller.
    Dim nValore As Integer = -1
    Try
      nValore = LegNuma(strDitta, "PA", "", 0, True)
      ' If the stored counter is 5 and nProgr is 7, the result becomes 8; a counter of 9 stays 9.
      If (nValore <= nProgr) Then
        nValore = nProgr + 1
      End If
      AggNuma(strDitta, "PA", "", 0, nValore, False, False, "", Nothing)
    Catch Ex As Exception
      Throw
    End Try

    PrimaNota_NuovoProgCA = nValore
  End Function

End Class


Public Class RigaCA
  Public ContoCA As Integer
  Public DescrContoCA As String
  Public Commessa As Integer
  Public DescrCommessa As String
  Public CodCena As Integer
  Public DescrCena As String
  ''' <summary>
  ''' Starts as a single space, not Nothing.
  ''' </summary>
  Public CodFamiglia As String = " "
  Public DescrFamiglia As String
  Public Perc As Decimal
  Public RichiestaDate As String
End Class
