' Connects the agent screen to the document-management integration for one agent record: toolbar
' archiving, viewing, automatic filing, barcode printing, and the save and delete hooks. Each
' entry point first checks that the integration module is enabled, and for writes also the
' archiving module. Most then run Agenti_TestEventiBusinessFilePossibili on the current row and
' build the key list through Agenti_CreaArrayValoriChiavi. They pass that list, with the area name
' "AGENTI", to a base routine. Exceptions go to GestException, so callers see an early exit or
' False instead of an exception. The file also holds the electronic-invoice sending routine
' FattElettr_Console_InvioProvider.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " Definizioni variabili globali"
#End Region

#Region " Definizioni eventi di business (da richiamare nell'evento che scatta prima di fare la propria operazione)"

    ''' <summary>
    ''' Requires both the integration module and the interactive archiving check
    ''' (IsModuloArchiviazioneAbilitato), while the save and delete hooks use the non-interactive
    ''' variant. The two filter arguments that RDA documents fill with type and series are "*" here.
    ''' </summary>
    Public Overridable Sub Agenti_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            'Se non è attivo BF esco
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not Me.Agenti_TestEventiBusinessFilePossibili(drCorrente) Then
                Exit Sub
            End If

            If Not Me.Agenti_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, drCorrente) Then
                Exit Sub
            End If

            Call InserimentoDaSdk("AGENTI", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Save hook. When bDelete is True it does nothing after the module check. Otherwise it runs
    ''' automatic filing as non-temporary and with the 'not allowed' message suppressed, and it
    ''' discards both the result and the filled key object.
    ''' </summary>
    Public Overridable Sub Agenti_Salvataggio(ByVal drCorrente As DataRow, ByVal bDelete As Boolean)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            'Se non è attivo BF o archiviazione esco
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not bDelete Then
                'Verifico se si possono porre gli eventi dopo il salvataggio
                If Not Me.Agenti_TestEventiBusinessFilePossibili(drCorrente) Then
                    Exit Sub
                End If

                'Eseguo la fascicolazione automatica se richiesta
                Call Me.Agenti_FascicolazioneAutomatica(drCorrente, False, informazioniFascicolazione, False)
            End If

        Catch ex As Exception
            Me.GestException(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Builds the keys for the row, asks FascicolazioneAutomaticaPossibile whether automatic filing
    ''' is set up for "AGENTI", then performs it. informazioniFascicolazione is ByRef so callers
    ''' such as the view routine can reuse the keys. After a caught exception the function ends
    ''' without a Return and so yields False.
    ''' </summary>
    Public Overridable Function Agenti_FascicolazioneAutomatica(ByVal drCorrente As DataRow, _
                                                                ByVal bTemporaneo As Boolean, _
                                                                ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, _
                                                                ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try

            ' This instance is replaced again inside Agenti_CreaArrayValoriChiavi, which allocates
            ' its own object through the ByRef parameter.
            informazioniFascicolazione = New Utility.ClsBusSalvataggio
            If Not Me.Agenti_CreaArrayValoriChiavi(informazioniFascicolazione, False, "", 0, drCorrente) Then Return False

            'Se la fascicoalzione automatica non è possibile esco
            If Not Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "AGENTI", "", "", "", bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            'Eseguo la fascicolazione automatica
            If Not Me.EseguiFascicolazioneAutomatica("AGENTI", "", bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try


    End Function

    ''' <summary>
    ''' Shows the agent's automatic folder. It first performs automatic filing with the message flag
    ''' True, so if the configuration forbids filing the user is told and nothing is shown.
    ''' </summary>
    Public Overridable Sub Agenti_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try

            'Se non è attivo BF esco
            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not Me.Agenti_TestEventiBusinessFilePossibili(drCorrente) Then
                Exit Sub
            End If

            If Not Me.Agenti_FascicolazioneAutomatica(drCorrente, False, informazioniFascicolazione, True) Then
                Exit Sub
            End If

            Call Me.VisualizzaFascicoloAutomatico("AGENTI", informazioniFascicolazione)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Viewing requires only the integration module, not the archiving one.
    ''' </summary>
    Public Overridable Sub Agenti_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            'Se non è attivo BF esco
            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not Me.Agenti_TestEventiBusinessFilePossibili(drCorrente) Then
                Exit Sub
            End If

            If Not Me.Agenti_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, drCorrente) Then
                Exit Sub
            End If

            Call Me.VisualizzazioneDaSdk("AGENTI", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Sub

    Public Overridable Sub Agenti_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)
        Dim stringaPerBarcode As String = ""
        Dim strInfoBarcode As String = ""
        Dim strErrore As String = ""

        Try
            'Se non è attivo BF esco
            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not Me.Agenti_TestEventiBusinessFilePossibili(drCorrente) Then
                Exit Sub
            End If

            ' Example: tb_descage "Rossi" gives "Agente: Rossi", and a null description gives
            ' "Agente: ".
            strInfoBarcode = "Agente: " & NTSCStr(IIf(drCorrente.IsNull("tb_descage"), "", drCorrente("tb_descage")))
            ' An override of Agenti_IntegraStringaBarcode can still change the caption, and a
            ' False from it stops the print.
            If Not Me.Agenti_IntegraStringaBarcode(drCorrente, strInfoBarcode) Then Exit Sub

            ' The SDK builds the barcode content from the integer agent code alone. On failure its
            ' error text is shown and nothing is printed.
            If Not objSdk.CosruisciStringaPerBarcode_Agenti(NTSCInt(drCorrente("tb_codcage")), _
                                                            stringaPerBarcode, _
                                                            strErrore) Then
                Me.GestMessaggi("", True, strErrore)
                Exit Sub
            End If

            Call Me.StampaBarcode(False, stringaPerBarcode, "", strInfoBarcode)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Extension point that returns True and leaves strInfoBarcode unchanged. Because the caption
    ''' is ByRef, an override can rewrite it, and returning False cancels the barcode print.
    ''' </summary>
    Public Overridable Function Agenti_IntegraStringaBarcode(ByVal drCorrente As DataRow, _
                                                             ByRef strInfoBarcode As String) As Boolean
        Try
            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Delete hook driven by an explicit company and agent code instead of a row. It passes
    ''' bValoriPassatiDaFuori True so no DataRow is read, and the row checks of
    ''' Agenti_TestEventiBusinessFilePossibili are not applied.
    ''' </summary>
    Public Overridable Sub Agenti_Cancellazione(ByVal codditt As String, _
                                                ByVal codAgente As Integer)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            'Se non è attivo BF esco
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not Me.Agenti_CreaArrayValoriChiavi(informazioniSalvataggio, True, codditt, codAgente) Then
                Exit Sub
            End If

            Call Me.CancellaDati("AGENTI", informazioniSalvataggio)

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Sub

#End Region

#Region " Definizione funzioni di interfaccia (da richiamare nell'evento che scatta dopo l'operazione fatta personalmente)"
    ''' <summary>
    ''' Gate for row-based operations. The Entity must be a CLEPRCAGE whose shared dataset holds a
    ''' non-empty TABCAGE table. The Tables.Count test comes first so the TABCAGE lookup is not
    ''' reached on an empty dataset. A row still in Added state is refused, and the user is asked to
    ''' save the agent first.
    ''' </summary>
    Public Overridable Function Agenti_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean
        Dim cliente As CLEPRCAGE = Nothing

        Try

            'Se non è attivo BF esco
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            cliente = Me.Entity
            If cliente.dsShared Is Nothing OrElse cliente.dsShared.Tables.Count = 0 OrElse cliente.dsShared.Tables.Item("TABCAGE").Rows.Count = 0 Then
                Me.GestMessaggi("", False, "Occorre selezionare una agente")
                Return False
            End If

            If drCorrente.RowState = DataRowState.Added Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'agente")
                Return False
            End If

            Agenti_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sends the electronic invoices whose ids are in listaIdBusinessFile through the SDK, using
    ''' the current database and user names; objSdk is created first. If the integration is inactive
    ''' it returns True without sending. A missing integration or e-invoicing module returns False
    ''' with a message. byBatch only decides whether the error and the final message are shown;
    ''' numFattureInviate and strErrori come back from the SDK.
    ''' </summary>
    Public Overridable Function FattElettr_Console_InvioProvider(ByVal strDittaBus As String, _
                                                                  ByVal listaIdBusinessFile As List(Of Integer), _
                                                                  ByVal byBatch As Boolean, _
                                                                  ByRef strErrori As String, _
                                                                  ByRef numFattureInviate As Integer) As Boolean
        Try

            'Se non è attivo BF esco
            If Not Me.Test_BusinessFile() Then Return True

            'controllo inizializzazione oggetti testcheckus (clsIntegrazioneSdk)
            If Not Me.IstanziaOggettoSdk() Then Return False

            'se il modulo integrazione con Business oppure quello per la fatturazione elettronica non è presente esco e avviso 
            'l'utente
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloFatturazioneElettronicaAbilitato Then

                Me.GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                FattElettr_Console_InvioProvider = False
                Exit Function
            End If
            'INVIO LE FATTURE SELEZIONATE dal dataset tbfatt

            If Not Me.objSdk.SDK_FE_InvioFattureProvider(oApp.Db.Nome, _
                                                                    strDittaBus, _
                                                                    oApp.User.Nome, _
                                                                    listaIdBusinessFile, _
                                                                    numFattureInviate, _
                                                                    strErrori) Then

                If byBatch Then
                    Me.GestMessaggi("", True, strErrori)
                End If
                Return False
            End If

            If byBatch Then Me.GestMessaggi("MSG_INFO", True, "Elaborazione terminata")

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function


    ''' <summary>
    ''' Fills a fresh ClsBusSalvataggio with the keys for one agent. When bValoriPassatiDaFuori is
    ''' False, company and agent code are read from drCorrente (codditt, tb_codcage) and the passed
    ''' values are ignored. When it is True, the passed values are used and drCorrente may be
    ''' Nothing. Once the checks pass, a new object replaces whatever the caller passed, and
    ''' CLEHHCRAR.Agenti_CreazioneChiaviSalvataggio fills its ListaInfoSalvataggio for the current
    ''' database.
    ''' </summary>
    Public Overridable Function Agenti_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, _
                                                             ByVal bValoriPassatiDaFuori As Boolean, _
                                                             ByVal codditt As String, _
                                                             ByVal codAgente As Integer, _
                                                             Optional ByVal drCorrente As DataRow = Nothing) As Boolean
        Try

            'Se non è attivo BF esco
            If Not Me.Test_BusinessFile() Then Return False

            If Not bValoriPassatiDaFuori Then
                If drCorrente Is Nothing Then
                    Return False
                End If
            End If

            If Not bValoriPassatiDaFuori Then
                codditt = NTSCStr(drCorrente("codditt"))
                ' The code is read as text and stored into the Integer parameter by implicit
                ' conversion.
                codAgente = NTSCStr(drCorrente("tb_codcage"))
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            If Not CLEHHCRAR.Agenti_CreazioneChiaviSalvataggio(oApp.Db.Nome, _
                                               codditt, _
                                               codAgente, _
                                               informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function
#End Region

End Class
