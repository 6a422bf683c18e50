''' <summary>
''' Carries an outcome flag and a description as two public properties.
''' </summary>
Public Class SdINotificaEsitoCommittenteApiModel
	Public Property Esito As Boolean
	Public Property Descrizione As String
End Class
