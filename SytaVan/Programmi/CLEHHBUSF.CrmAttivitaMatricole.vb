' Links CRM activities, serial-number records (matricole) and service calls to the SDK-based
' archiving and document-folder services inherited from CLE__BASN. Each toolbar action follows the
' same order: check the module flags, check that the record is saved, build the key list into a
' Utility.ClsBusSalvataggio, then pass it to a base method together with an entity tag such as
' "CRM_ATTIVITA", "CS_MATRICOLA" or "CS_CHIAMATA". The non-interactive save and delete entry
' points skip the saved-record check and use the non-interactive archiving flag instead. Saving
' first creates the automatic folder and calls AggiornaDati only if that succeeds. Exceptions go
' to GestException, after which each Function falls through and returns False.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Windows.Forms

Partial Public Class CLEHHBUSF
	Inherits CLE__BASN


    '******************
    'Attività CRM
    '******************

    Public Overridable Sub CRM_Attivita_ArchiviazioneDaToolbar()
        ' Stays Nothing until CRM_Attivita_CreaArrayValoriChiavi replaces it through its ByRef
        ' parameter.
        Dim informazioniInserimento As Utility.ClsBusSalvataggio = Nothing
        Dim c As CLECRCRAC = Nothing

        Try

            ' Entity is converted to CLECRCRAC by this assignment, so the activity dataset
            ' dsShared and bHasChanges can be reached through c.
            c = Entity

            ' Archiving needs both the integration module and the archiving module; because this
            ' is Or and not OrElse, both properties are evaluated before the decision.
            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Attivita_TestEventiBusinessFilePossibili() Then
                'la gestione dei messaggi delle condizioni non verificate è interna al metodo
                Exit Sub
            End If

            ' Quits without a message when there is no dataset, no tables or no CRACT row; only
            ' row 0 of CRACT is treated as the current activity.
            If c.dsShared Is Nothing OrElse c.dsShared.Tables.Count = 0 OrElse c.dsShared.Tables("CRACT").Rows.Count = 0 Then Exit Sub

            ' Passing False with empty keys tells the key builder to read codditt, ca_codcrac and
            ' ca_codlead from row 0 instead of from the parameters.
            If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniInserimento, False, "", 0, 0, c.dsShared.Tables("CRACT").Rows(0)) Then Exit Sub

            'lancio chiamata blocco invio a sdk
            InserimentoDaSdk("CRM_ATTIVITA", "", "*", "*", informazioniInserimento)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as archiving, but only the integration module is required and the keys go to
    ''' VisualizzazioneDaSdk.
    ''' </summary>
    Public Overridable Sub CRM_Attivita_VisualizzazioneDaToolbar()
        Dim informazioniVisualizzazione As Utility.ClsBusSalvataggio = Nothing
        Dim c As CLECRCRAC = Nothing

        Try

            c = Entity

            If Not IsModuloIntegrazioneAbilitato Then 'se non installato o non abilitato per utente esce
                Exit Sub
            End If

            If Not CRM_Attivita_TestEventiBusinessFilePossibili() Then
                'la gestione dei messaggi delle condizioni non verificate è interna al metodo
                Exit Sub
            End If

            If c.dsShared Is Nothing OrElse c.dsShared.Tables.Count = 0 OrElse c.dsShared.Tables("CRACT").Rows.Count = 0 Then Exit Sub

            If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniVisualizzazione, False, "", 0, 0, c.dsShared.Tables("CRACT").Rows(0)) Then Exit Sub

            'lancio chiamata blocco invio a sdk
            VisualizzazioneDaSdk("CRM_ATTIVITA", "", "*", "*", informazioniVisualizzazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Prints a barcode label for the current activity: the SDK builds the barcode payload from the
    ''' numeric activity code, and the readable label text comes from the overridable hook.
    ''' </summary>
    Public Overridable Sub CRM_Attivita_StampaBarcodeDaToolbar()
        Dim strInfoBarcode As String = ""
        Dim strAppoggio As String = ""
        Dim sMessage As String = ""
        Dim c As CLECRCRAC = Nothing

        Try

            c = Entity
            If Not IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Attivita_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            ' For activity code 42 the label text becomes "Attività num: : 42" before the hook may
            ' change it.
            strAppoggio = "Attività num: : " & NTSCStr(c.dsShared.Tables("CRACT").Rows(0)("ca_codcrac"))

            ' The hook receives the label text by reference and can rewrite it, or stop the print
            ' by returning False.
            If Not CRM_Attivita_IntegraStringaBarcode(c, strAppoggio) Then
                Exit Sub
            End If

            ' The SDK fills strInfoBarcode by reference from the integer code; on failure its
            ' reason in sMessage is shown and nothing is printed.
            If Not objSdk.CosruisciStringaPerBarcode_CRM_Attivita(NTSCInt(c.dsShared.Tables("CRACT").Rows(0)("ca_codcrac")), strInfoBarcode, sMessage) Then
                GestMessaggi("", True, sMessage)
                Exit Sub
            End If

            ' The SDK payload goes as the second argument and the label text, possibly altered by
            ' the hook, as the last.
            StampaBarcode(False, strInfoBarcode, "", strAppoggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True and leaves the string unchanged; because it is Overridable, a derived class can
    ''' edit the label or veto the print.
    ''' </summary>
    Public Overridable Function CRM_Attivita_IntegraStringaBarcode(objEntity As CLECRCRAC, ByRef strInfoBarcode As String) As Boolean

        Try
            Return True

        Catch ex As Exception
            ' After an exception the Function ends without a Return, so it yields False and the
            ' barcode is not printed.
            GestException(ex)
        End Try
    End Function


    ''' <summary>
    ''' Receives the keys as parameters and passes True, so CRM_Attivita_CreaArrayValoriChiavi uses
    ''' them without a data row; there is no saved-record check, so no message is shown.
    ''' </summary>
    Public Overridable Sub CRM_Attivita_Cancellazione(codditt As String, codAttivita As Integer, codLead As Integer)

        Dim informazioniCancellazione As Utility.ClsBusSalvataggio = Nothing

        Try
            'verifica Preconfigurazione archiviazione
            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            ' codLead is needed because the key builder looks up the client linked to that lead.
            If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniCancellazione, True, codditt, codAttivita, codLead) Then Exit Sub

            'lancio chiamata blocco cancellazione a sdk
            CancellaDati("CRM_ATTIVITA", informazioniCancellazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the key list is built, the automatic folder is created and
    ''' AggiornaDati has been called; every other path returns False.
    ''' </summary>
    Public Overridable Function CRM_Attivita_Salvataggio() As Boolean
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim c As CLECRCRAC = Nothing

        Try
            c = Entity

            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Return False
            End If

            'nel caso in cui è attivo il modulo di integrazione il docfascicolo viene aggiornato dal sdk
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            ' Each early Return below still runs the Finally block, which resets the folder-check
            ' flag set just above.
            If c.dsShared Is Nothing OrElse c.dsShared.Tables.Count = 0 OrElse c.dsShared.Tables("CRACT").Rows.Count = 0 Then Return False

            If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, 0, c.dsShared.Tables("CRACT").Rows(0)) Then Return False

            ' The folder step runs before AggiornaDati, as a permanent folder (bTemporaneo False)
            ' and with no message when foldering is not allowed; if it fails, AggiornaDati is
            ' skipped. ca_codcrac is converted implicitly to Integer for the call.
            If Not CRM_Attivita_FascicolazioneAutomatica(c.dsShared.Tables("CRACT").Rows(0)("codditt").ToString(), c.dsShared.Tables("CRACT").Rows(0)("ca_codcrac"), False, informazioniFascicolazione, False) Then Return False

            'lancio chiamata blocco salvataggio a sdk
            AggiornaDati("CRM_ATTIVITA", informazioniSalvataggio)

            Return True

        Catch ex As Exception
            GestException(ex)
        Finally
            ' Runs on every exit, including the Return at the module check and any exception, so
            ' SetDisabilitaControlliDocFascicoli(False) is called whenever objSdk exists.
            If Not objSdk Is Nothing Then

                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
        End Try

        ' Reached only after an exception has been handled by GestException.
        Return False
    End Function


    ''' <summary>
    ''' Gate for every interactive activity action: the business-file test must pass and the
    ''' activity must have no unsaved changes; otherwise a message is shown and False is returned.
    ''' </summary>
    Public Overridable Function CRM_Attivita_TestEventiBusinessFilePossibili() As Boolean

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            'prima di lanciare eventi è necessario verificare che l'attività sia salvata
            If CType(Entity, CLECRCRAC).bHasChanges Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'attività")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds the save, view and delete key list in one of two modes: with bValoriPassatiDaFuori
    ''' True the parameters are used; otherwise codditt, activity and lead are read from drCorrente,
    ''' and False is returned if the row is Nothing.
    ''' </summary>
    Public Overridable Function CRM_Attivita_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                                               ByVal bValoriPassatiDaFuori As Boolean, ByVal codditt As String, ByVal codAttivita As Integer, ByVal codLead As Integer,
                                                                 Optional drCorrente As DataRow = Nothing) As Boolean
        Dim codClieFor As Integer = 0

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' The new object replaces the caller's reference before any later step can fail, so
            ' after a failure the caller holds an empty ClsBusSalvataggio, not Nothing.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio()

            If Not bValoriPassatiDaFuori Then
                'se non sono valori passati da fuori li vado a leggere sul drcorrente
                If drCorrente Is Nothing Then Return False
                ' These three reads overwrite whatever key values the caller passed in this mode.
                codditt = NTSCStr(drCorrente("codditt"))
                codAttivita = NTSCInt(drCorrente("ca_codcrac"))
                codLead = NTSCInt(drCorrente("ca_codlead"))
            End If

            'recupero sempre tutti i dati per il salvataggio (cliente associato etc..)
            Dim blnRisposta = ocldHhBusF.Lead_GetClienteAssociato(codditt, codLead, codClieFor)

            ' codClieFor starts at 0 and is filled by reference from the lead; if the lookup
            ' fails, no keys are built.
            If blnRisposta = False Then Return False

            ' The CLEHHCRAR helper writes the entries into ListaInfoSalvataggio from the database
            ' name, company, activity, lead and client.
            If Not CLEHHCRAR.CRM_Attivita_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codAttivita, codLead, codClieFor, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    'Fascicoli su Attività Crm
    Public Overridable Sub CRM_Attivita_FascicoloAutomaticoDaToolbar(codditt As String, codAttivita As String)
        ' codAttivita arrives as a String and is converted implicitly to Integer when passed on,
        ' so a non-numeric value raises an exception that GestException handles.
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        'codditt è a campo null e codAttivita non può esserlo

        Try
            'nel programma chiamante, quando i dati incompleti o non adeguati vengono eliminati, va eseguito comunque un aggiorna dati
            'tipico esempio è quando non cè la chiave che determina il fascicolo di tipo matricola
            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            ' Unlike saving, this path shows messages (last argument True) when foldering is not
            ' allowed or the activity has unsaved changes.
            If Not CRM_Attivita_TestEventiBusinessFilePossibili() Then Exit Sub

            'richiamo il metodo chiamato sul salvataggio
            If Not CRM_Attivita_FascicolazioneAutomatica(codditt, codAttivita, False, informazioniFascicolazione, True) Then Exit Sub

            ' Opens the folder described by the keys that the foldering step has just filled.
            VisualizzaFascicoloAutomatico("CRM_ATTIVITA", informazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs three steps in order: build the folder keys, check that foldering is allowed, then run
    ''' it; any False stops the chain and the Function returns False.
    ''' </summary>
    Public Overridable Function CRM_Attivita_FascicolazioneAutomatica(codditt As String, codAttivita As Integer, bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try

            informazioniFascicolazione = New Utility.ClsBusSalvataggio()

            If Not CRM_Attivita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(codditt, codAttivita, informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            ' Exit Function returns the default False, the same result as Return False.
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CRM_ATTIVITA", "", "", "", bVisMsgFascicolazioneNonAmmessa) Then Exit Function

            If Not EseguiFascicolazioneAutomatica("CRM_ATTIVITA", "", bTemporaneo, informazioniFascicolazione) Then Exit Function

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds a list holding exactly one principal entry for table "cract", keyed by database name,
    ''' company and activity code.
    ''' </summary>
    Public Overridable Function CRM_Attivita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(codditt As String, codAttivita As Integer, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        Try
            ' Exit Function returns False and leaves the caller's list unchanged.
            If Not Test_BusinessFile() Then Exit Function

            ' A new list replaces the one passed by reference, so any earlier entries are dropped.
            listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

            Dim infoSalvataggio = New Utility.ClsInfoSalvataggio

            infoSalvataggio.bPrincipale = True
            infoSalvataggio.TabellaGestionale = "cract"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)

            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The Integer is converted to String for the Dictionary(Of String, String); code 42 is
            ' stored as "42".
            infoSalvataggio.ListCampiValore.Add("ca_codcrac", codAttivita)

            listaInformazioniFascicolazione.Add(infoSalvataggio)

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    '******************
    'Anag Impianti CRM
    '******************

    Public Overridable Sub CS_AnagMatricole_ArchiviazioneDaToolbar(drCorrente As DataRow)

        ' Serial-number actions take the current row from the caller instead of Entity; a Nothing
        ' row is rejected with a message by the check below.
        Dim informazioniInserimento As Utility.ClsBusSalvataggio = Nothing

        Try

            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not CS_AnagMatricole_TestEventiBusinessFilePossibili(drCorrente) Then
                Exit Sub
            End If

            ' The row-based overload also looks up the lead linked to the row's client and
            ' destination.
            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniInserimento, drCorrente) Then Exit Sub

            InserimentoDaSdk("CS_MATRICOLA", "", "*", "*", informazioniInserimento)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like archiving, but only the integration module is required and the keys go to
    ''' VisualizzazioneDaSdk.
    ''' </summary>
    Public Overridable Sub CS_AnagMatricole_VisualizzazioneDaToolbar(drCorrente As DataRow)
        Dim informazioniVisualizzazione As Utility.ClsBusSalvataggio = Nothing

        Try

            If Not IsModuloIntegrazioneAbilitato Then 'se non installato o non abilitato per utente esce
                Exit Sub
            End If

            If Not CS_AnagMatricole_TestEventiBusinessFilePossibili(drCorrente) Then
                'la gestione dei messaggi delle condizioni non verificate è interna al metodo
                Exit Sub
            End If

            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniVisualizzazione, drCorrente) Then Exit Sub

            VisualizzazioneDaSdk("CS_MATRICOLA", "", "*", "*", informazioniVisualizzazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds and opens the automatic folder for the current serial-number row, showing a message
    ''' when foldering is not allowed.
    ''' </summary>
    Public Overridable Sub CS_AnagMatricole_FascicoloAutomaticoDaToolbar(drCorrente As DataRow)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try

            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not CS_AnagMatricole_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            'richiamo il metodo chiamato sul salvataggio
            If Not CS_AnagMatricole_FascicolazioneAutomatica(drCorrente, False, informazioniFascicolazione, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("CS_MATRICOLA", informazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion uses the value-based key overload with codLead fixed at 0, so no lead lookup is
    ''' made.
    ''' </summary>
    Public Overridable Sub CS_AnagMatricole_Cancellazione(codditt As String, codMatric As String, codArticolo As String, codCliFor As Integer)
        Dim informazioniCancellazione As Utility.ClsBusSalvataggio = Nothing

        Try
            'verifica Preconfigurazione archiviazione
            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniCancellazione, codditt, codMatric, 0, codArticolo, codCliFor) Then Exit Sub

            'lancio chiamata blocco cancellazione a sdk
            CancellaDati("CS_MATRICOLA", informazioniCancellazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same order as the activity save: keys first, then a permanent folder created without
    ''' messages, then AggiornaDati; codLead is passed as 0.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_Salvataggio(codditt As String, codMatric As String, codArticolo As String, codCliFor As Integer) As Boolean

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Return False
            End If

            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codMatric, 0, codArticolo, codCliFor) Then Return False

            If Not CS_AnagMatricole_FascicolazioneAutomatica(codditt, codMatric, codArticolo, False, informazioniFascicolazione, False) Then Return False

            'lancio chiamata blocco refresh verifica e salvataggio a sdk
            AggiornaDati("CS_MATRICOLA", informazioniSalvataggio)

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Accepts a row only when it exists and is neither Added nor Modified; Unchanged, Deleted and
    ''' Detached rows pass.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_TestEventiBusinessFilePossibili(drCorrente As DataRow) As Boolean

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            'prima di lanciare eventi è necessario verificare che drCorrente sia già stato inserito in archivio
            'e che sia posizionato correttamente
            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in una anagrafica già esistente")
                Return False
            End If

            If drCorrente.RowState = DataRowState.Added _
               Or drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'anagrafica matricole")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Reads company, serial number, item, client account and destination from the row, resolves
    ''' the linked lead, then delegates to the value-based overload.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, drCorrente As DataRow) As Boolean
        Dim codditt As String = ""
        Dim codMatric As String = ""
        Dim codLead As Integer = 0
        Dim codArticolo As String = ""
        Dim codCliFor As Integer = 0
        Dim codDest As Integer = 0

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            If drCorrente Is Nothing Then Return False

            codditt = NTSCStr(drCorrente("codditt"))
            codMatric = NTSCStr(drCorrente("rl_matric"))
            codArticolo = NTSCStr(drCorrente("rl_codart"))
            codCliFor = NTSCInt(drCorrente("rl_conto"))
            codDest = NTSCInt(drCorrente("rl_coddest"))

            'recupero tutti i dati per il salvataggio (lead associato etc..)
            Dim blnRisposta = ocldHhBusF.ClientiFornitori_GetLeadAssociato(codditt, codCliFor, codDest, codLead)

            ' codLead stays 0 until ClientiFornitori_GetLeadAssociato fills it; a failed lookup
            ' stops the key building.
            If blnRisposta = False Then Return False


            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codMatric, codLead, codArticolo, codCliFor) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Always allocates a new ClsBusSalvataggio and fills it through the CLEHHCRAR helper from the
    ''' database name and the five key values.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, codditt As String, codMatric As String, codLead As Integer, codArticolo As String, codCliFor As Integer) As Boolean

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio()

            If Not CLEHHCRAR.CS_AnagMatricole_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codMatric, codLead, codArticolo, codCliFor, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    'Fascicoli su Anag Matricole
    Public Overridable Function CS_AnagMatricole_FascicolazioneAutomatica(drCorrente As DataRow, bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        ' Row-based variant: only company, serial number and item are read, because the folder
        ' keys do not use the lead or the client.
        Dim codditt As String
        Dim codMatric As String
        Dim codArticolo As String

        Try

            informazioniFascicolazione = New Utility.ClsBusSalvataggio()

            codditt = NTSCStr(drCorrente("codditt"))
            codMatric = NTSCStr(drCorrente("rl_matric"))
            codArticolo = NTSCStr(drCorrente("rl_codart"))

            If Not CLEHHCRAR.CS_AnagMatricole_CreazioneChiaviFascicolazione(oApp.Db.Nome, codditt, codMatric, codArticolo, informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            ' For serial numbers the fourth argument is "*", where activities pass "".
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CS_MATRICOLA", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Exit Function

            If Not EseguiFascicolazioneAutomatica("CS_MATRICOLA", "", bTemporaneo, informazioniFascicolazione) Then Exit Function

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same folder pipeline as the row-based overload, with the three keys passed directly; the
    ''' save path uses it.
    ''' </summary>
    Public Overridable Function CS_AnagMatricole_FascicolazioneAutomatica(codditt As String, codMatric As String, codArticolo As String, bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try
            informazioniFascicolazione = New Utility.ClsBusSalvataggio()

            If Not CLEHHCRAR.CS_AnagMatricole_CreazioneChiaviFascicolazione(oApp.Db.Nome, codditt, codMatric, codArticolo, informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CS_MATRICOLA", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Exit Function

            If Not EseguiFascicolazioneAutomatica("CS_MATRICOLA", "", bTemporaneo, informazioniFascicolazione) Then Exit Function

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Service-call actions take row 0 of NNCHIAM from the CLECSGCHI entity as the current record.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_ArchiviazioneDaToolbar()

        Dim informazioniInserimento As Utility.ClsBusSalvataggio = Nothing
        Dim c As CLECSGCHI = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            c = Entity

            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If


            ' When dsShared is Nothing, drCorrente stays Nothing and the check below receives
            ' Nothing.
            If Not c.dsShared Is Nothing Then
                drCorrente = CType(c.dsShared.Tables("NNCHIAM").Rows(0), DataRow)
            End If

            If Not CS_GestChiamate_TestEventiBusinessFilePossibili(drCorrente) Then
                'la gestione dei messaggi delle condizioni non verificate è interna al metodo
                Exit Sub
            End If

            If Not CS_GestChiamate_CreaArrayValoriChiavi(informazioniInserimento, drCorrente) Then Exit Sub

            'lancio chiamata blocco invio a sdk
            InserimentoDaSdk("CS_CHIAMATA", "", "*", "*", informazioniInserimento)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only the integration module is required; otherwise the flow matches archiving, with
    ''' VisualizzazioneDaSdk as the target.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_VisualizzazioneDaToolbar()
        Dim informazioniVisualizzazione As Utility.ClsBusSalvataggio = Nothing
        Dim c As CLECSGCHI = Nothing
        Dim drCorrente As DataRow = Nothing

        Try

            c = Entity

            If Not IsModuloIntegrazioneAbilitato Then 'se non installato o non abilitato per utente esce
                Exit Sub
            End If

            If Not c.dsShared Is Nothing Then
                drCorrente = CType(c.dsShared.Tables("NNCHIAM").Rows(0), DataRow)
            End If

            If Not CS_GestChiamate_TestEventiBusinessFilePossibili(drCorrente) Then
                'la gestione dei messaggi delle condizioni non verificate è interna al metodo
                Exit Sub
            End If

            If Not CS_GestChiamate_CreaArrayValoriChiavi(informazioniVisualizzazione, drCorrente) Then Exit Sub

            'lancio chiamata blocco invio a sdk
            VisualizzazioneDaSdk("CS_CHIAMATA", "", "*", "*", informazioniVisualizzazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same row selection as the other service-call actions, followed by the folder pipeline with
    ''' messages enabled and a call to VisualizzaFascicoloAutomatico.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_FascicoloAutomaticoDaToolbar()
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim c As CLECSGCHI = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            c = Entity

            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not c.dsShared Is Nothing Then
                drCorrente = CType(c.dsShared.Tables("NNCHIAM").Rows(0), DataRow)
            End If

            If Not CS_GestChiamate_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            'richiamo il metodo chiamato sul salvataggio
            If Not CS_GestChiamate_FascicolazioneAutomatica(drCorrente, False, informazioniFascicolazione, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("CS_CHIAMATA", informazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Non-interactive deletion: there is no saved-record check, and the keys come straight from
    ''' row 0 of NNCHIAM.
    ''' </summary>
    Public Overridable Sub CS_GestChiamate_Cancellazione()
        Dim informazioniCancellazione As Utility.ClsBusSalvataggio = Nothing
        Dim c As CLECSGCHI = Nothing

        Try
            c = Entity

            'verifica Preconfigurazione archiviazione
            If Not IsModuloIntegrazioneAbilitato Or
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not CS_GestChiamate_CreaArrayValoriChiavi(informazioniCancellazione, c.dsShared.Tables("NNCHIAM").Rows(0)) Then Exit Sub

            'lancio chiamata blocco cancellazione a sdk
            CancellaDati("CS_CHIAMATA", informazioniCancellazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


End Class
