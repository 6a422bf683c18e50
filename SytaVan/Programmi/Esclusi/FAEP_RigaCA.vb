''' <summary>
''' Holds one allocation row: codes with descriptions, a percentage and an amount. The constructor
''' derives the row's period start and end from a period code, the document and registration dates
''' and a flag.
''' </summary>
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
    Public DataInizioPeriodo As Date
    Public DataFinePeriodo As Date

    Public Sub New(ByVal PeriodoCompetenza As String, ByVal InizioPeriodoCG As Date, ByVal FinePeriodoCG As Date, ByVal RichiestaDate As String, ByVal DataDoc As Date, ByVal DataReg As Date)
        Try
        Me.RichiestaDate = RichiestaDate

        ' Codes A and B start from the document date's month, with B one month earlier. C, D and
        ' any other code use the registration month, with D one month earlier. Example: code B
        ' with a document in month 3 gives day 1 of month 2.
        Select Case PeriodoCompetenza

                Case "A"
                    DataInizioPeriodo = New Date(DataDoc.Year, DataDoc.Month, 1)
                Case "B"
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
            ' The end is the last day of the start month; for example, a start on day 1 of month 2
            ' in a non-leap year ends on day 28.
            DataFinePeriodo = DataInizioPeriodo.AddMonths(1).AddDays(-1)

            ' Flag "N" replaces the computed month with the single registration day. Otherwise an
            ' empty or Nothing code takes InizioPeriodoCG and FinePeriodoCG instead of the Case
            ' Else result.
            If Me.RichiestaDate = "N" Then
                DataInizioPeriodo = DataReg
                DataFinePeriodo = DataReg

            ElseIf String.IsNullOrEmpty(PeriodoCompetenza) Then
                DataInizioPeriodo = InizioPeriodoCG
                DataFinePeriodo = FinePeriodoCG

            End If

        Catch ex As Exception

        End Try
    End Sub

End Class
