Imports System.Reflection

''' <summary>
''' The message boxes a form shows with MsgBox (not through the session, so Batch does not hide them): while this object lives, every
''' message box that opens is answered with its default button, and its text kept.
''' </summary>
Public Class MessaggiChiusi
    Implements IDisposable

    Private WithEvents timer As New Timer With {.Interval = 50}
    Public ReadOnly Testi As New List(Of String)

    Public Sub New()
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name <> "MessageBoxForm" Then Continue For
            Testi.Add(CStr(Campo(f, "msgbox_text")))
            Dim bottoni As Button() = CType(Campo(f, "buttons"), Button())
            Dim predefinito As Integer = CInt(Campo(f, "msgbox_default")) \ 256
            If bottoni IsNot Nothing AndAlso predefinito < bottoni.Length AndAlso bottoni(predefinito) IsNot Nothing Then
                bottoni(predefinito).PerformClick()
            Else
                f.Close()
            End If
        Next
    End Sub

    Private Shared Function Campo(ByVal f As Form, ByVal nome As String) As Object
        Return f.GetType().GetField(nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub

End Class
