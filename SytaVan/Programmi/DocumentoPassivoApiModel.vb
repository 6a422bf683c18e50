''' <summary>
''' Holds one document record as plain auto-properties with no logic: identity, party names and tax
''' codes, number, dates, amount, status, file name and path, batch flag, position, and the file
''' content as bytes.
''' </summary>
Public Class DocumentoPassivoApiModel
	Public Property ID As Integer
	Public Property TipoFattura As String
	Public Property Nome As String
	Public Property Cognome As String
	Public Property Denominazione As String
	Public Property CodiceFiscale As String
	Public Property PartitaIva As String
	Public Property Numero As String
	Public Property Data As DateTime
	Public Property DataRicezione As DateTime
	Public Property EsitoCommittente As String
	Public Property Importo As Double
	Public Property NomeFile As String
	Public Property StatoDocumento As String
	Public Property PathFile As String
	Public Property IsInLotto As Boolean
	Public Property Posizione As Integer
	Public Property DocumentoFile As Byte()
End Class

''' <summary>
''' Carries an error's message and call stack as plain text.
''' </summary>
Public Class ApiErroreRisposta
	Public Property Messaggio As String
	Public Property CallStack As String
End Class
