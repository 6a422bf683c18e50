''' <summary>
''' Plain data carrier pairing an authentication token with an application version string.
''' </summary>
Public Class SessionApiModel
	Public Property AuthenticationToken As String
	Public Property ApplicationVersion As String
End Class
