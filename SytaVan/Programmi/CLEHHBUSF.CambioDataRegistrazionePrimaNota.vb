' Keeps document-management links in step when a prima nota registration changes date or number.
' The association keys are first rewritten from the old reference to the new one. If the
' registration exists under its new reference, the passive e-invoice link is then moved, and the
' category records are refreshed from the registration's causale and register.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " Definizioni variabili globali"
#End Region

#Region " Definizioni eventi di business (da richiamare nell'evento che scatta prima di fare la propria operazione)"
#End Region

#Region " Definizione funzioni di interfaccia (da richiamare nell'evento che scatta dopo l'operazione fatta personalmente)"

    ''' <summary>
    ''' Returns False when the integration or non-interactive archiving module is off, or when a key
    ''' step fails. The key builder receives new date, new number, old number, old date in that
    ''' order, which differs from this method's parameter order.
    ''' </summary>
    Public Overridable Function CambiamentoDataRegistrazionePrimaNota(ByVal codditt As String, _
        ByVal oldDataRegPN As Date, _
        ByVal newDataRegPN As Date, _
        ByVal oldNumRegPN As Integer, _
        ByVal newNumRegPN As Integer) As Boolean

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim dtPrimaNota As DataTable = Nothing
        ' Starting values for the register number and series passed to
        ' PrimaNota_CercaInfoRegistro; whatever they hold afterwards feeds the category update
        ' below.
        Dim numRegistro As String = "0"
        Dim serieRegistro As String = " "

        Try
            'Se non è attivo BF esco
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Return False
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            If Not Me.Generico_CambioRiferimentiPrimaNota_CreaArrayValoriChiavi(informazioniSalvataggio.ListaInfoSalvataggio, _
                                                                               codditt, _
                                                                               newDataRegPN, _
                                                                               newNumRegPN, _
                                                                               oldNumRegPN, _
                                                                               oldDataRegPN) Then

                Return False
            End If

            If Not CambiaChiaviAssociazione("PRIMA_NOTA", informazioniSalvataggio) Then
                Return False
            End If

            ' The registration is reread under its new date and number. If no row comes back, the
            ' key change stands and the method still returns True without the e-invoice and
            ' category updates.
            dtPrimaNota = ocldHhBusF.PrimaNota_InfoPrimaNota(codditt, newDataRegPN, newNumRegPN)

            If Not dtPrimaNota Is Nothing AndAlso dtPrimaNota.Rows.Count > 0 Then

                'devo prendermi la categoria da associare per i documenti in arrivo (provenienti da finanziarie)
                'questa informazione sta nel registro
                'se al documento associato era stato associato un registro iva con quella categoria restituisce numRegistro
                If Not PrimaNota_CercaInfoRegistro(codditt, newDataRegPN, newNumRegPN, numRegistro, serieRegistro) Then Return False

                ' A second key object is built for the new reference alone, because the first one
                ' was built from both old and new values for the key change.
                informazioniSalvataggio = New Utility.ClsBusSalvataggio
                If Not Me.Generico_AggiornamentoRecordDaModificaRiferimentiPrimaNota_CreaArrayValoriChiavi(informazioniSalvataggio.ListaInfoSalvataggio, _
                                                                                                            codditt, _
                                                                                                            newDataRegPN, _
                                                                                                            newNumRegPN) Then
                    Return False
                End If

                ' The results of this call and of the category update are not checked, so they do
                ' not affect the True returned.
                Call ocldHhBusF.PrimaNota_AggiornaLegameConFatturaElettrPassiva(codditt, oldDataRegPN, oldNumRegPN, _
                                                                                                       newDataRegPN, newNumRegPN, _
                                                                                                       "")
                Call AggiornaRecordCategorieDaModificaRiferimentiPrimaNota("PRIMA_NOTA", informazioniSalvataggio, _
                                                                               NTSCStr(dtPrimaNota.Rows(0)("pn_causale")), _
                                                                               serieRegistro, _
                                                                              numRegistro)
            End If

            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function
#End Region

End Class
