''' <summary>
''' Entity of the accounting states of received e-invoices (BEQQSTCO): the rows of
''' HHNTSPJ_FE_StatoContabile of the company, read, changed and saved as a table entity.
''' </summary>
Public Class CLEQQSTCO
    Inherits CLE__BASE

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' The form opens the entity without a table name: the entity has one table.
        If strTabella = "" Then strTabella = "HHNTSPJ_FE_StatoContabile"
        Return MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    End Function

End Class
