Imports System.Reflection

''' <summary>The forms of the plug-ins in the tests: their designer members (Friend) read by name, events given time to run.</summary>
Public Module Finestre

    ''' <summary>A member of the form's designer (control, grid view, bar item) by its name.</summary>
    Public Function Membro(Of T)(ByVal frm As Form, ByVal nome As String) As T
        Dim p As PropertyInfo = frm.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase)
        If p IsNot Nothing Then Return CType(p.GetValue(frm, Nothing), T)
        Dim f As FieldInfo = frm.GetType().GetField(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase)
        Assert.NotNull(f)
        Return CType(f.GetValue(frm), T)
    End Function

    ''' <summary>Lets the form handle its pending events (Load, Shown, bindings).</summary>
    Public Sub Attendi()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>A log of errors of the session (CLE__APP.ErrorLogFile) new for the test; its text at the end.</summary>
    Public Function NuovoLogErrori(ByVal oApp As SytaVan.CLE__APP) As String
        oApp.ErrorLogFile = IO.Path.Combine(IO.Path.GetTempPath(), "SytaVan_errori_" & Guid.NewGuid().ToString("N") & ".log")
        Return oApp.ErrorLogFile
    End Function

    Public Function TestoLog(ByVal file As String) As String
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

End Module
