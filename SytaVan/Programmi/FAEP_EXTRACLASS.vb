' Holds the data of a registration model: VAT entries in a string-keyed dictionary, counterpart
' accounts that each own a list of analytic rows, payment due dates, and a list of typed messages.
' Errors and warnings are all kept in ErrorList and read back through ErrorString and
' WarningString, which filter by FAEP_ErrorType; HasErrors and HasWarnings only test whether those
' strings are non-empty. FAEP_RigaCA works out its own start and end period dates when it is
' constructed, and FAEP_ModelloIva builds a text key from its rate, nature and legal reference.
Option Strict Off
Option Explicit On

Public Class FAEP_ModelloRegistrazionePrimaNota

  Public ErrorList As List(Of FAEP_ErrorMessage)

  ''' <summary>
  ''' Rebuilds ErrorString on every read, so each call scans the whole ErrorList. It is True as soon
  ''' as one ERROR_MSG entry exists, even if its message is empty, because a vbCrLf is still
  ''' appended.
  ''' </summary>
  Public ReadOnly Property HasErrors() As Boolean
    Get
      Dim _has As Boolean = False
      If Not String.IsNullOrEmpty(Me.ErrorString) Then
        _has = True
      End If
      Return _has
    End Get
  End Property

  Public ReadOnly Property HasWarnings() As Boolean
    Get
      Dim _has As Boolean = False
      If Not String.IsNullOrEmpty(Me.WarningString) Then
        _has = True
      End If
      Return _has
    End Get
  End Property

  ''' <summary>
  ''' Joins the message of every ERROR_MSG entry, each followed by vbCrLf, so errors "A" and "B"
  ''' give "A" &amp; vbCrLf &amp; "B" &amp; vbCrLf. An empty list returns String.Empty. ErrorList
  ''' must not be Nothing; the constructor creates it.
  ''' </summary>
  Public ReadOnly Property ErrorString() As String
    Get
      Dim _strErr As String = String.Empty
      If ErrorList.Count > 0 Then
        For Each singleError As FAEP_ErrorMessage In ErrorList
          If singleError.Tipo = FAEP_ErrorType.ERROR_MSG Then
            _strErr &= singleError.Messaggio & vbCrLf
          End If
        Next
      End If
      Return _strErr
    End Get
  End Property

  ''' <summary>
  ''' Same scheme as ErrorString, but it keeps only WARNING_MSG entries.
  ''' </summary>
  Public ReadOnly Property WarningString() As String
    Get
      Dim _strWarning As String = String.Empty
      If ErrorList.Count > 0 Then
        For Each singleError As FAEP_ErrorMessage In ErrorList
          If singleError.Tipo = FAEP_ErrorType.WARNING_MSG Then
            _strWarning &= singleError.Messaggio & vbCrLf
          End If
        Next
      End If
      Return _strWarning
    End Get
  End Property

  Public CodiciIva As Dictionary(Of String, FAEP_ModelloIva)
  Public CodiciControp As List(Of FAEP_ModelloContropartita)
  Public Scadenze As List(Of FAEP_Scadenza)
  Public Codice As Integer
  Public Descrizione As String
  Public DescrizioneAggiuntivaReg As String
  Public Causale As Integer
  Public TipoDocFE As String
  Public AutoReg As Boolean
  Public Operatore As String
  Public TipoContropartita As Integer
  Public DataUltimAggiornamento As DateTime
  Public DataInizioValidita As DateTime
  Public DataFineValidita As DateTime
  Public PeriodoCompetenza As String
  Public DataInizioPeriodo As DateTime
  Public DataFinePeriodo As DateTime
  Public NomeFattura As String
  Public IDSdI As String
  Public TotaleDocumento As Decimal
  Public TotaleImponibile As Decimal
  Public TipoDocBus As String
  Public NumeroDocBus As Integer
  Public NumeroDocEsteso As String
  Public SerieDocumento As String
  Public DataDocumento As DateTime
  Public NumeroPartita As String
  Public SeriePartita As String
  Public DataPartita As DateTime
  Public Conto As Integer

  ''' <summary>
  ''' Creates the four collections so callers can add to them at once; the scalar fields keep their
  ''' type defaults.
  ''' </summary>
  Public Sub New()
    Me.CodiciIva = New System.Collections.Generic.Dictionary(Of String, FAEP_ModelloIva)()
    Me.CodiciControp = New System.Collections.Generic.List(Of FAEP_ModelloContropartita)()
    Me.Scadenze = New System.Collections.Generic.List(Of FAEP_Scadenza)()
    Me.ErrorList = New List(Of FAEP_ErrorMessage)()
  End Sub

  Public Sub CheckDoc()
  End Sub

End Class

Public Class FAEP_ModelloContropartita

  Public Codice As Integer

  Public CentroDiCosto As Integer
  Public Famiglia As String
  Public ContoCA As Integer
  Public Commessa As Integer
  Public Percentuale As Decimal
  Public Importo As Decimal
  Public RichiestaDate As String
  Public TipoAcquisto As String
  Public InizioPeriodo As DateTime
  Public FinePeriodo As DateTime
  Public FlagCA As Boolean
  Public RigheCA As List(Of FAEP_RigaCA)

  ''' <summary>
  ''' RigheCA starts as an empty list; the other fields keep their defaults until the caller fills
  ''' them.
  ''' </summary>
  Public Sub New()
    RigheCA = New System.Collections.Generic.List(Of FAEP_RigaCA)()
  End Sub

End Class

Public Class FAEP_RigaCA
  Public ContoCA As Integer
  Public DescrContoCA As String
  Public Commessa As Integer
  Public DescrCommessa As String
  Public CodCena As Integer
  Public DescrCena As String
  Public CodFamiglia As String
  Public DescrFamiglia As String
  Public Perc As Decimal
  Public RichiestaDate As String
  Public Importo As Decimal
  Public DataInizioPeriodo As DateTime
  Public DataFinePeriodo As DateTime

  ''' <summary>
  ''' The period always covers one calendar month unless RichiestaDate or an empty PeriodoCompetenza
  ''' overrides it below.
  ''' </summary>
  Public Sub New(PeriodoCompetenza As String, InizioPeriodoCG As DateTime, FinePeriodoCG As DateTime, RichiestaDate As String, DataDoc As DateTime, DataReg As DateTime)
    Try
      Me.RichiestaDate = RichiestaDate
      ' A gives the first of DataDoc's month and B the first of the month before it; C gives the
      ' first of DataReg's month and D the first of the month before it. Any other code, including
      ' an empty one, falls back to the first of DataReg's month.
      Select Case PeriodoCompetenza
        Case "A"
          DataInizioPeriodo = New Date(DataDoc.Year, DataDoc.Month, 1)
        Case "B"
          ' AddMonths clamps the day, so day 31 of a month becomes the last day of the previous
          ' month. The next line then resets the day to 1.
          DataInizioPeriodo = DataDoc.AddMonths(-1)
          DataInizioPeriodo = New Date(DataInizioPeriodo.Year, DataInizioPeriodo.Month, 1)
        Case "C"
          DataInizioPeriodo = New Date(DataReg.Year, DataReg.Month, 1)
        Case "D"
          DataInizioPeriodo = DataReg.AddMonths(-1)
          DataInizioPeriodo = New Date(DataInizioPeriodo.Year, DataInizioPeriodo.Month, 1)
        Case Else
          DataInizioPeriodo = New Date(DataReg.Year, DataReg.Month, 1)
      End Select
      ' Adding one month to the 1st and subtracting one day gives the last day of that month: day
      ' 30 for a 30-day month, and day 28 or 29 for February.
      DataFinePeriodo = DataInizioPeriodo.AddMonths(1).AddDays(-1)

      ' The comparison is case-sensitive. "N" replaces both ends with DataReg itself. Otherwise an
      ' empty or Nothing PeriodoCompetenza takes the caller's InizioPeriodoCG and FinePeriodoCG
      ' unchanged, and this discards the Select result.
      If Me.RichiestaDate = "N" Then
        DataInizioPeriodo = DataReg
        DataFinePeriodo = DataReg
      Else
        If String.IsNullOrEmpty(PeriodoCompetenza) Then
          DataInizioPeriodo = InizioPeriodoCG
          DataFinePeriodo = FinePeriodoCG
        End If
      End If

    Catch ex As Exception

    End Try
  End Sub

End Class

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
      ' Aliquota 22 with Natura "N2" and no reference gives "022.00N2". An empty Natura pads to
      ' two spaces, and a trailing run is trimmed away. The decimal separator follows the current
      ' culture. Natura must not be Nothing, or PadRight throws.
      Return (Me.Aliquota.ToString("000.00") & Me.Natura.PadRight(2) & Me.RiferimentoNormativo).ToUpper.Trim
    End Get
  End Property

  Public Sub New()

  End Sub

End Class

Public Class FAEP_Scadenza
  Public Data As DateTime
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

  Public Sub New()

  End Sub

End Class

Public Enum FAEP_ErrorType
  ERROR_MSG=0
  WARNING_MSG=1
End Enum

''' <summary>
''' Tipo and Messaggio are set only through the constructor; ErrorString and WarningString group
''' entries by Tipo.
''' </summary>
Public Class FAEP_ErrorMessage
  Public Tipo As FAEP_ErrorType
  Public Messaggio As String

  Public Sub New(aTipo As FAEP_ErrorType, aMessaggio As String)
    Me.Tipo = aTipo
    Me.Messaggio = aMessaggio
  End Sub

End Class
