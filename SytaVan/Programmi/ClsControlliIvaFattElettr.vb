Option Explicit On

''' <summary>
''' Collects taxable totals per VAT rate from the electronic invoice and from Business, then
''' compares them.
''' </summary>
Public Class ClsControlliIvaFattElettr

  Public listaAliquoteIva As List(Of ControlliIva)

  Public Sub New()
    Me.listaAliquoteIva = New List(Of ControlliIva)
  End Sub

  ''' <summary>
  ''' Aggiunge un importo al totale imponibile per quella aliquota (imponibile fattura elettronica)
  ''' </summary>
  ''' <param name="aliquota">Aliquota iva</param>
  ''' <param name="imponibileFattElettr">Imponibile per quella fattura elettronica</param>
  ''' <param name="imponibileBus">Imponibile per quella riga corrispondente su business</param>
  ''' <remarks></remarks>
  Public Overridable Sub AddImponibile(aliquota As Decimal, imponibileFattElettr As Decimal, imponibileBus As Decimal)
    Dim elem As ControlliIva = Nothing

    ' Rates match by Decimal equality, which ignores scale. So 22 and 22.00 accumulate into the
    ' same single entry.
    For i As Integer = 0 To Me.listaAliquoteIva.Count - 1
      If Me.listaAliquoteIva(i).aliquota = aliquota Then
        Me.listaAliquoteIva(i).imponibileFattElettr += imponibileFattElettr
        Me.listaAliquoteIva(i).imponibileBus += imponibileBus
        Exit Sub
      End If
    Next

    'Non ho trovato l'aliquota
    elem = New ControlliIva
    elem.aliquota = aliquota
    elem.imponibileFattElettr = imponibileFattElettr
    elem.imponibileBus = imponibileBus
    Me.listaAliquoteIva.Add(elem)
  End Sub

  ''' <summary>
  ''' Controlla che per ciascuna aliquota il totale degli imponibili corrisponda con quello della fattura Business
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function CheckCoerenzaAliquote(ByRef strErrori As String) As Boolean
    Return Me.CheckCoerenzaAliquote(0, strErrori)
  End Function

  ''' <summary>
  ''' Controlla che per ciascuna aliquota il totale degli imponibili corrisponda con quello della fattura Business
  ''' </summary>
  ''' <param name="importoBollo">Eventuale bollo virtuale da non considerare come importo sospetto</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function CheckCoerenzaAliquote(ByVal importoBollo As Decimal, ByRef strErrori As String) As Boolean
    For Each impI As ControlliIva In Me.listaAliquoteIva
      If impI.imponibileFattElettr <> impI.imponibileBus Then
        'Considera eventuale bollo virtuale da non considerare come imponibile sospetto
        If impI.aliquota <> 0 OrElse (impI.imponibileFattElettr + importoBollo <> impI.imponibileBus) Then
          ' Messages are appended, each starting with CRLF, and strErrori is not cleared first.
          strErrori &= vbCrLf & "Aliquota " & impI.aliquota.ToString("0.00") & " - imponibile fattura elettronica: " & impI.imponibileFattElettr.ToString("0.00") & " imponibile business " & impI.imponibileBus.ToString("0.00")
        End If
      End If
    Next

    ' Always True, so callers must inspect strErrori to detect mismatches.
    Return True
  End Function

End Class
