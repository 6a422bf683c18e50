''' <summary>
''' Pairs a severity, either error or warning, with message text; the constructor sets both fields
''' at once.
''' </summary>
Public Enum FAEP_ErrorType
    ERROR_MSG
    WARNING_MSG
End Enum

Public Class FAEP_ErrorMessage


    Public Tipo As FAEP_ErrorType
    Public Messaggio As String

    Public Sub New(ByVal aTipo As FAEP_ErrorType, ByVal aMessaggio As String)
        Tipo = aTipo
        Messaggio = aMessaggio
    End Sub

End Class
