Option Strict On
Option Explicit On


Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    Private Shared m_Value As MySettings
    
    Private Shared m_SyncObject As Object = New Object
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Shared ReadOnly Property Value() As MySettings
        Get
            If m_Value Is Nothing Then
                Global.System.Threading.Monitor.Enter(m_SyncObject)
                Try
                    If m_Value Is Nothing Then
                        m_Value = New MySettings()
                    End If
                Finally
                    Global.System.Threading.Monitor.Exit(m_SyncObject)
                End Try
            End If
            Return m_Value
        End Get
    End Property
End Class
