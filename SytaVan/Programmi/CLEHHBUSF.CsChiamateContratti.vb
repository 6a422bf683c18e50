Imports SytaVan.CLN__STD
Imports SytaVan.Utility

Partial Public Class CLEHHBUSF
    Inherits SytaVan.CLE__BASN

    ' Oggetti specifici Handheld

    ''' <summary>
    ''' Effettua il salvataggio nell'archivio chiamate
    ''' </summary>
    ''' <returns>boolean</returns>
    ''' <remarks></remarks>
    ''' <revisionHistory>
    ''' <revision date="02/03/2015">
    ''' <strong>Progetto - Modifiche x Gestione chiamate da TP</strong>
    ''' <em>Nuova Funzione</em>
    ''' </revision>
    ''' </revisionHistory>
    Public Overridable Function CS_GestChiamate_Salvataggio() As Boolean
        Dim informazioniSalvataggioChiamata As ClsBusSalvataggio = Nothing
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oclebusfCoclifor As CLECSGCHI = Nothing
        Dim drCurrentChiamata As DataRow = Nothing

        ' Saving and deletion use the non-interactive variant of the archive-module check. Toolbar
        ' archiving and filing use the interactive one.
        Try

            ' Cast del business object all'oggetto specifico della maschera in cui risiede la funzione
            oclebusfCoclifor = CType(Me.Entity, SytaVan.CLECSGCHI)

            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione
            If Not Me.IsModuloIntegrazioneAbilitato() Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then Return False
            ' OrElse stops before Tables is read when dsShared is Nothing. Only the first row of
            ' NNCHIAM is used as the call being saved.
            If oclebusfCoclifor.dsShared Is Nothing = True OrElse oclebusfCoclifor.dsShared.Tables("NNCHIAM").Rows.Count = 0 Then Return False

            ' Acquisizione record corrente su cui operare, in relazione al loop
            drCurrentChiamata = oclebusfCoclifor.dsShared.Tables("NNCHIAM").Rows(0)
            ' The keys come from the same first row that filing reads. informazioniSalvataggio is
            ' passed ByRef and replaced by the key builder.
            If Not Me.CS_GestChiamate_CreaArrayValoriChiavi(informazioniSalvataggio, drCurrentChiamata) Then Return False

            ' Automatic filing creates its own ClsBusSalvataggio, so its result goes into a
            ' separate variable. Passing informazioniSalvataggio here would replace the keys built
            ' above, and AggiornaDati would then get the filing keys instead of the call keys. The
            ' False message flag means a filing that is not allowed ends the save without telling
            ' the user.
            If Not Me.CS_GestChiamate_FascicolazioneAutomatica(drCurrentChiamata, False, informazioniSalvataggioChiamata, False) Then Return False

            ' These are the call keys from key creation, not the filing keys.
            Me.AggiornaDati("CS_CHIAMATA", informazioniSalvataggio)
            ' Return 
            Return True

        Catch Err As System.Exception

            ' The Catch has no Return, so after GestException the function reaches End Function
            ' and returns False, the Boolean default. Callers see an exception exactly as they see
            ' a failed check.
            Me.GestException(Err)

        End Try

    End Function

    '<revisioni> 02/03/2015
    Public Overridable Function CS_GestChiamate_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean

        Try

            If Not Me.Test_BusinessFile() Then Return False

            If drCorrente Is Nothing = True Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in una chiamata esistente")
                Return False
            End If
            ' Only Added and Modified rows are rejected. An Unchanged row passes, so keys are
            ' built from values that have no pending changes.
            If drCorrente.RowState = DataRowState.Added Or drCorrente.RowState = DataRowState.Modified Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare la chiamata")
                Return False
            End If

            ' Return 
            Return True

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Function

    '<revisioni> 02/03/2015
    Public Overridable Function CS_GestChiamate_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal drCorrente As DataRow) As Boolean

        Dim sCodDitt As String = ""
        Dim nCodChia As Integer = 0
        Dim sCodArticolo As String = ""
        Dim nCodCliFor As Integer = 0
        Dim sCodMatric As String = ""
        Dim nCodComme As Integer = 0
        Dim nCodLead As Integer = 0
        Dim nCodDest As Integer = 0

        Try
            If Not Me.Test_BusinessFile() Then Return False

            ' A missing row ends silently. The user-facing message comes from the test method.
            If drCorrente Is Nothing Then Return False

            sCodDitt = NTSCStr(drCorrente("codditt"))
            nCodChia = NTSCInt(drCorrente("op_codchia"))
            sCodArticolo = NTSCStr(drCorrente("op_codart"))
            nCodCliFor = NTSCInt(drCorrente("op_conto"))
            sCodMatric = NTSCStr(drCorrente("op_matric1"))
            nCodComme = NTSCInt(drCorrente("op_commeca"))
            nCodDest = NTSCInt(drCorrente("op_coddest"))

            ' If no lead can be resolved, key creation stops here. codDest is used only for this
            ' lookup and is not passed on to the key builder. The overload called next repeats the
            ' same lookup with the same arguments.
            If ocldHhBusF.ClientiFornitori_GetLeadAssociato(sCodDitt, nCodCliFor, nCodDest, nCodLead) = False Then Return False

            If Not Me.CS_GestChiamate_CreaArrayValoriChiavi(informazioniSalvataggio, sCodDitt, nCodChia, sCodArticolo, nCodCliFor, sCodMatric, nCodComme, nCodLead, nCodDest) Then Return False

            ' Return 
            Return True

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Function

    '<revisioni> 02/03/2015
    Public Overridable Function CS_GestChiamate_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal codditt As String, ByVal codChia As Integer, ByVal codArticolo As String, ByVal codCliFor As Integer, ByVal codMatric As String, ByVal codComme As Integer, ByVal codLead As Integer, ByVal codDest As Integer) As Boolean

        Try
            If Not Me.Test_BusinessFile() Then Return False

            ' A new instance is assigned before the lead lookup and key creation. Any keys the
            ' caller passed in are discarded. If a later step fails, the caller is left holding
            ' this empty instance, not Nothing.
            informazioniSalvataggio = New ClsBusSalvataggio

            ' This lookup also runs on the path that starts from a data row, where the row
            ' overload has already made the same call. A False from either call stops key
            ' creation.
            If ocldHhBusF.ClientiFornitori_GetLeadAssociato(codditt, codCliFor, codDest, codLead) = False Then Return False

            If Not CLEHHCRAR.CS_GestChiamate_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codChia, codLead,
                                                              codArticolo, codCliFor, codMatric, codComme, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            ' Return 
            Return True

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Function

    '<revisioni> 02/03/2015
    Public Overridable Function CS_GestChiamate_FascicolazioneAutomatica(ByVal drCorrente As DataRow, bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try
            ' This is created before anything can fail. drCorrente is not checked for Nothing, so
            ' a missing row throws inside the Try, goes to GestException, and the function returns
            ' False.
            informazioniFascicolazione = New ClsBusSalvataggio
            Dim codditt As String = NTSCStr(drCorrente("codditt"))
            Dim codChia As Integer = NTSCInt(drCorrente("op_codchia"))
            If Not CLEHHCRAR.CS_GestChiamate_CreazioneChiaviFascicolazione(oApp.Db.Nome, codditt, codChia, informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            ' The same message flag received by this method is passed on. It decides whether a
            ' refusal is shown to the user.
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CS_CHIAMATA", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Return False
            ' bTemporaneo is passed through unchanged, and every caller shown passes False.
            If Not EseguiFascicolazioneAutomatica("CS_CHIAMATA", "", bTemporaneo, informazioniFascicolazione) Then Return False

            Return True

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Function

    '<revisioni> 23/02/2015
    Public Overridable Sub CS_GestChiamate_ATTIVIT_ArchiviazioneDaToolbar()

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oclebusfCoclifor As CLECSGCHI = Nothing

        Try

            ' Cast del business object all'oggetto specifico della maschera in cui abbiamo la funzione.
            oclebusfCoclifor = CType(Me.Entity, SytaVan.CLECSGCHI)

            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione.
            If Not Me.IsModuloIntegrazioneAbilitato() Or Not Me.IsModuloArchiviazioneAbilitato() Then Exit Sub
            ' If ATTIVIT has no rows, Nothing is passed, so the test shows the message about
            ' selecting an activity and nothing is archived.
            If Not CS_GestChiamate_ATTIVIT_TestEventiBusinessFilePossibili(If(oclebusfCoclifor.dsShared.Tables("ATTIVIT").Rows.Count > 0, oclebusfCoclifor.dsShared.Tables("ATTIVIT").Rows(0), Nothing)) Then Exit Sub

            ' Acquisizione record corrente su cui operare, in relazione al loop.
            If Not Me.CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(informazioniSalvataggio, oclebusfCoclifor.dsShared.Tables("ATTIVIT").Rows(0)) Then Exit Sub

            Me.InserimentoDaSdk("CS_ATTIVITA", "", "*", "*", informazioniSalvataggio)

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Sub

    '<revisioni> 23/02/2015
    Public Overridable Sub CS_GestChiamate_ATTIVIT_VisualizzazioneDaToolbar()

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oclebusfCoclifor As CLECSGCHI = Nothing

        Try

            ' Cast del business object all'oggetto specifico della maschera in cui abbiamo la funzione.
            oclebusfCoclifor = CType(Me.Entity, SytaVan.CLECSGCHI)

            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione.
            If Not Me.IsModuloIntegrazioneAbilitato() Then Exit Sub
            If Not CS_GestChiamate_ATTIVIT_TestEventiBusinessFilePossibili(If(oclebusfCoclifor.dsShared.Tables("ATTIVIT").Rows.Count > 0, oclebusfCoclifor.dsShared.Tables("ATTIVIT").Rows(0), Nothing)) Then Exit Sub

            ' Acquisizione record corrente su cui operare, in relazione al loop.
            If Not Me.CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(informazioniSalvataggio, oclebusfCoclifor.dsShared.Tables("ATTIVIT").Rows(0)) Then Exit Sub

            ' Viewing checks only the integration module. Archiving and deletion also require the
            ' archive module to be enabled.
            Me.VisualizzazioneDaSdk("CS_ATTIVITA", "", "*", "*", informazioniSalvataggio)

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Sub

    '<revisioni> 23/02/2015
    Public Overridable Sub CS_GestChiamate_ATTIVIT_Cancellazione(ByVal coditt As String, ByVal codAttp As Integer)

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oclebusfCoclifor As CLECSGCHI = Nothing

        Try

            ' Cast del business object all'oggetto specifico della maschera in cui risiede la funzione.
            oclebusfCoclifor = CType(Me.Entity, SytaVan.CLECSGCHI)

            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione.
            If Not Me.IsModuloIntegrazioneAbilitato() Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then Exit Sub

            ' Acquisizione record corrente su cui operare in relazione al loop.
            If Not Me.CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(informazioniSalvataggio, coditt, codAttp, 0, 0) Then Exit Sub

            ' The caller supplies only the company and activity codes, so the call and lead codes
            ' are passed as 0. Deletion needs no data row and does not run the row-state test.
            Me.CancellaDati("CS_ATTIVITA", informazioniSalvataggio)

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Sub

    '<revisioni> 23/02/2015
    Public Overridable Function CS_GestChiamate_ATTIVIT_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean

        Try

            If Not Me.Test_BusinessFile() Then Return False

            If drCorrente Is Nothing = True Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in una attività esistente")
                Return False
            End If
            ' The same rule applies to activities: a row with unsaved changes cannot be archived
            ' or shown.
            If drCorrente.RowState = DataRowState.Added Or drCorrente.RowState = DataRowState.Modified Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'attività")
                Return False
            End If

            ' Return 
            Return True

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Function

    '<revisioni> 23/02/2015
    Public Overridable Function CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal drCorrente As DataRow) As Boolean

        Dim sCodDitt As String = ""
        Dim nCodAttp As Integer = 0
        Dim nCodChia As Integer = 0
        Dim nCodLead As Integer = 0

        Try

            If Not Me.Test_BusinessFile() Then Return False

            If drCorrente Is Nothing Then Return False

            sCodDitt = NTSCStr(drCorrente("codditt"))
            nCodAttp = NTSCInt(drCorrente("ap_codattp"))
            nCodChia = NTSCInt(drCorrente("ap_codchia"))
            ' Here the lead code is read directly from the activity row. For calls it is looked up
            ' from the customer and destination.
            nCodLead = NTSCInt(drCorrente("ap_codlead"))

            If Not Me.CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(informazioniSalvataggio, sCodDitt, nCodAttp, nCodChia, nCodLead) Then Return False

            ' Return 
            Return True

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Function

    '<revisioni> 23/02/2015
    Public Overridable Function CS_GestChiamate_ATTIVIT_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal codditt As String, ByVal codAttp As Integer, ByVal codChia As Integer, ByVal codLead As Integer) As Boolean

        Try

            If Not Me.Test_BusinessFile() Then Return False

            ' A new instance replaces whatever the caller passed. If key creation then fails, the
            ' caller holds an empty instance rather than its previous keys.
            informazioniSalvataggio = New ClsBusSalvataggio

            If Not CLEHHCRAR.CS_GestChiamate_Att_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codAttp, codChia, codLead, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            ' Return 
            Return True

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Function


    '<revisioni> 02/03/2015
    Public Overridable Sub CS_ProblemiSoluzioni_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione.
            If Not Me.IsModuloIntegrazioneAbilitato() Or Not Me.IsModuloArchiviazioneAbilitato() Then Exit Sub
            If Not CS_ProblemiSoluzioni_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' Acquisizione record corrente su cui operare, in relazione al loop
            If Not CS_ProblemiSoluzioni_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) Then Exit Sub

            Me.InserimentoDaSdk("CS_PROBLEMI", "", "*", "*", informazioniSalvataggio)

        Catch ex As System.Exception

            GestException(ex)

        End Try

    End Sub

    '<revisioni> 02/03/2015
    Public Overridable Sub CS_ProblemiSoluzioni_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione.
            If Not Me.IsModuloIntegrazioneAbilitato() Then Exit Sub
            If Not CS_ProblemiSoluzioni_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' Acquisizione record corrente su cui operare, in relazione al loop
            If Not CS_ProblemiSoluzioni_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) Then Exit Sub

            ' As with activities, viewing requires only the integration module.
            Me.VisualizzazioneDaSdk("CS_PROBLEMI", "", "*", "*", informazioniSalvataggio)

        Catch ex As System.Exception

            GestException(ex)

        End Try

    End Sub

    '<revisioni> 02/03/2015
    Public Overridable Sub CS_ProblemiSoluzioni_Cancellazione(ByVal coditt As String, codProb As Integer)

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione.
            If Not Me.IsModuloIntegrazioneAbilitato() Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then Exit Sub

            ' Acquisizione record corrente su cui operare, in relazione al loop
            If Not CS_ProblemiSoluzioni_CreaArrayValoriChiavi(informazioniSalvataggio, coditt, codProb) Then Exit Sub

            ' Deletion builds keys from the codes alone. There is no row and no row-state test,
            ' unlike the toolbar actions.
            Me.CancellaDati("CS_PROBLEMI", informazioniSalvataggio)

        Catch ex As System.Exception

            GestException(ex)

        End Try

    End Sub

    '<revisioni> 02/03/2015
    Public Overridable Function CS_ProblemiSoluzioni_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean

        Try

            If Not Me.Test_BusinessFile() Then Return False

            If drCorrente Is Nothing = True Then
                ' Reached only when the caller passes no row. The messages here are shown only by
                ' the test methods, never by the key builders.
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in un record esistente")
                Return False
            End If

            ' The same rule applies to problem/solution records: unsaved rows are rejected before
            ' any keys are built.
            If drCorrente.RowState = DataRowState.Added Or drCorrente.RowState = DataRowState.Modified Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il record")
                Return False
            End If

            Return True

        Catch ex As System.Exception

            GestException(ex)

        End Try

    End Function

    '<revisioni> 02/03/2015
    Public Overridable Function CS_ProblemiSoluzioni_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal drCorrente As DataRow) As Boolean

        Dim sCodDitt As String = ""
        Dim nCodProb As Integer = 0

        Try

            If Not Me.Test_BusinessFile() Then Return False

            If drCorrente Is Nothing Then Return False

            sCodDitt = NTSCStr(drCorrente("codditt"))
            nCodProb = NTSCInt(drCorrente("tb_codprob"))

            If Not CS_ProblemiSoluzioni_CreaArrayValoriChiavi(informazioniSalvataggio, sCodDitt, nCodProb) Then Return False

            Return True

        Catch ex As System.Exception

            GestException(ex)

        End Try

    End Function

    '<revisioni> 02/03/2015
    Public Overridable Function CS_ProblemiSoluzioni_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal codditt As String, codProb As Integer) As Boolean

        Try

            If Not Me.Test_BusinessFile() Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio

            If Not CLEHHCRAR.CS_ProblemiSoluzioni_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codProb, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As System.Exception

            GestException(ex)

        End Try

    End Function

    ''' <summary>
    ''' Elaborazione dei contratti da inserire nell'archivio OS
    ''' </summary>
    ''' <remarks>Se viene passato un BusinessFile ATTIVO VIENE ESEGUITA larchiviazione EFFETTIVA NELL'ARCHIVIO OS</remarks>
    ''' <revisionHistory>
    ''' <revision date="26/11/2015">
    ''' <strong>Modifiche x Gestione Contratti e Risorse ediline</strong>
    ''' <em>Inserito tutto il codice mancante</em>
    ''' </revision>
    ''' </revisionHistory>
    Public Overridable Sub CS_GestContratti_ArchiviazioneDaToolbar()

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oclebusfCoclifor As CLECSGSCO = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            ' Cast del business object all'oggetto specifico della maschera in cui abbiamo la funzione
            oclebusfCoclifor = CType(Me.Entity, SytaVan.CLECSGSCO)

            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione
            If Not Me.IsModuloIntegrazioneAbilitato() Or Not Me.IsModuloArchiviazioneAbilitato() Then Exit Sub

            ' Acquisizione record corrente su cui operare, in relazione al loop
            If Not oclebusfCoclifor.dsShared Is Nothing Then drCorrente = oclebusfCoclifor.dsShared.Tables("NNCONTRAS").Rows(0)
            ' drCorrente stays Nothing when dsShared is Nothing. In that case this check shows the
            ' message about selecting a contract instead of throwing. An existing but empty
            ' NNCONTRAS table throws on Rows(0) above, and GestException handles it.
            If Not Me.CS_GestContratti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub
            ' drCorrente being set means dsShared is not Nothing, so NNMOVCTRA can be read from
            ' it.
            If Not CS_GestContratti_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente, oclebusfCoclifor.dsShared.Tables("NNMOVCTRA")) Then Exit Sub
            Me.InserimentoDaSdk("CS_CONTRATTI", "", "*", "*", informazioniSalvataggio)

        Catch Err As System.Exception
            Me.GestException(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Visualizzazione del contratto corrente dall'archivio Ots
    ''' </summary>
    ''' <remarks></remarks>
    ''' <revisionHistory>
    ''' <revision date="26/11/2015">
    ''' <strong>Modifiche x Gestione Contratti e Risorse ediline</strong>
    ''' <em>Inserito tutto il codice mancante</em>
    ''' </revision>
    ''' </revisionHistory>
    Public Overridable Sub CS_GestContratti_VisualizzazioneDaToolbar()

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oclebusfCoclifor As CLECSGSCO = Nothing
        Dim drCorrente As DataRow = Nothing

        ' Cast del business object all'oggetto specifico della maschera in cui risiede la funzione.

        Try
            oclebusfCoclifor = CType(Me.Entity, SytaVan.CLECSGSCO)

            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione.
            If Not Me.IsModuloIntegrazioneAbilitato() Then Exit Sub

            ' Acquisizione record corrente su cui operare, in relazione al loop.
            If Not oclebusfCoclifor.dsShared Is Nothing Then drCorrente = oclebusfCoclifor.dsShared.Tables("NNCONTRAS").Rows(0)
            If Not Me.CS_GestContratti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub
            If Not CS_GestContratti_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente, oclebusfCoclifor.dsShared.Tables("NNMOVCTRA")) Then Exit Sub

            ' Viewing a contract checks only the integration module, while archiving and filing
            ' also check the archive module.
            Me.VisualizzazioneDaSdk("CS_CONTRATTI", "", "*", "*", informazioniSalvataggio)

        Catch Err As System.Exception
            Me.GestException(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Visualizza il fascicolo automatico associato al fascicolo corrente
    ''' </summary>
    ''' <remarks></remarks>
    ''' <revisionHistory>
    ''' <revision date="03/02/2018">
    ''' <strong>Gestione attività 3.3 SDK - Digidoc Mobile OFF</strong>
    ''' </revision>
    ''' </revisionHistory>
    Public Overridable Sub CS_GestContratti_FascicoloAutomaticoDaToolbar()

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oclebusfCoclifor As CLECSGSCO = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            ' Cast del business object all'oggetto specifico della maschera in cui risiede la funzione
            oclebusfCoclifor = CType(Me.Entity, SytaVan.CLECSGSCO)

            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione
            If Not Me.IsModuloIntegrazioneAbilitato() Or Not Me.IsModuloArchiviazioneAbilitato() Then Exit Sub

            ' Acquisizione record corrente su cui operare, in relazione al loop
            If Not oclebusfCoclifor.dsShared Is Nothing Then drCorrente = oclebusfCoclifor.dsShared.Tables("NNCONTRAS").Rows(0)
            If Not Me.CS_GestContratti_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' True asks for a message when filing is not allowed, because this runs from the
            ' toolbar. The save paths pass False.
            If Not CS_GestContratti_FascicolazioneAutomatica(drCorrente, False, informazioniSalvataggio, True) Then Exit Sub

            ' The keys passed here are the filing keys built just above, not the contract save
            ' keys.
            Me.VisualizzaFascicoloAutomatico("CS_CONTRATTI", informazioniSalvataggio)

        Catch Err As System.Exception
            Me.GestException(Err)
        End Try

    End Sub

#Region "Progetto - Modifiche x Gestione Contratti e Risorse ediline"
    ''' <summary>
    ''' Cancellazione dei dati relativi al contratto nell'archivio OS
    ''' </summary>
    ''' <remarks>E' attiva SOLO SE L'UTENTE HA CONFERMATO LA CANCELLAZIONE DEL CONTRATTO</remarks>
    ''' <revisionHistory>
    ''' <revision date="24/11/2015">
    ''' <strong>Progetto - Modifiche x Gestione Contratti e Risorse ediline</strong>
    ''' <em>Funzione nuova</em>
    ''' </revision>
    ''' </revisionHistory>
    Public Overridable Sub CS_GestContratti_Cancellazione()

        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oclebusfCoclifor As CLECSGSCO = Nothing
        Dim drCorrente As DataRow = Nothing

        Try
            ' Cast del business object all'oggetto specifico della maschera in cui risiede la funzione
            oclebusfCoclifor = CType(Me.Entity, SytaVan.CLECSGSCO)

            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione
            If Not Me.IsModuloIntegrazioneAbilitato() Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then Exit Sub

            ' INUTILE SE NON C'E' IL DATASET SECONDARIO
            If oclebusfCoclifor.dsShared Is Nothing = True OrElse oclebusfCoclifor.dsShared.Tables("NNCONTRAS").Rows.Count = 0 Then Exit Sub

            ' Acquisizione record corrente su cui operare, in relazione al loop
            drCorrente = oclebusfCoclifor.dsShared.Tables("NNCONTRAS").Rows(0)
            ' The dataset and row-count check just above guarantees drCorrente is not Nothing
            ' here.
            If Not CS_GestContratti_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente, oclebusfCoclifor.dsShared.Tables("NNMOVCTRA")) Then Exit Sub

            Me.CancellaDati("CS_CONTRATTI", informazioniSalvataggio)

        Catch Err As System.Exception
            Me.GestException(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Salvataggio dei dati correlati all'acquisizione dell'Fdl nell'archivio OS
    ''' </summary>
    ''' <remarks></remarks>
    ''' <revisionHistory>
    ''' <revision date="24/11/2015">
    ''' <strong>Progetto - Modifiche x Gestione Contratti e Risorse ediline</strong>
    ''' <em>Funzione nuova</em>
    ''' </revision>
    ''' </revisionHistory>
    Public Overridable Function CS_GestContratti_Salvataggio() As Boolean

        Dim informazioniDiSalvataggioContratti As Utility.ClsBusSalvataggio = Nothing
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim oCLECSGSCO As SytaVan.CLECSGSCO = Nothing
        Dim drCurrentContratti As DataRow = Nothing

        Try
            ' Cast del business object all'oggetto specifico della maschera in cui risiede la funzione
            oCLECSGSCO = CType(Me.Entity, SytaVan.CLECSGSCO)

            ' Test di inizializzazione: controlla la presenza delle informazioni di base per attivare la funzione
            If Not Me.IsModuloIntegrazioneAbilitato() Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() Then Return False
            ' OrElse avoids reading Tables on a Nothing dataset. Without rows there is nothing to
            ' save, and the function returns False.
            If oCLECSGSCO.dsShared Is Nothing = True OrElse oCLECSGSCO.dsShared.Tables("NNCONTRAS").Rows.Count = 0 Then Return False

            ' Acquisizione record corrente su cui operare, in relazione al loop
            drCurrentContratti = oCLECSGSCO.dsShared.Tables("NNCONTRAS").Rows(0)
            ' Contract keys combine the header row with the distinct articles from the NNMOVCTRA
            ' lines.
            If Not CS_GestContratti_CreaArrayValoriChiavi(informazioniDiSalvataggioContratti, drCurrentContratti, oCLECSGSCO.dsShared.Tables("NNMOVCTRA")) Then Return False

            ' Automatic archiving uses the same contract keys that AggiornaDati receives
            ' afterwards.
            If Not CS_GestContratti_ArchiviazioneAutomatica(drCurrentContratti, informazioniDiSalvataggioContratti) Then Return False

            ' As in the call save, the filing result goes into a separate variable. This keeps the
            ' contract keys built above intact for AggiornaDati. Any False in these three steps
            ' returns before AggiornaDati, so the archive is updated only when key creation,
            ' automatic archiving and filing all succeed.
            If Not CS_GestContratti_FascicolazioneAutomatica(drCurrentContratti, False, informazioniSalvataggio, False) Then Return False

            Me.AggiornaDati("CS_CONTRATTI", informazioniDiSalvataggioContratti)
            ' Return 
            Return True

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Function

    ''' <summary>
    ''' Only a missing row stops the operation here. The call, activity and problem tests also
    ''' reject Added and Modified rows, but this one lets an unsaved contract row pass.
    ''' </summary>
    Public Overridable Function CS_GestContratti_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean

        Try

            If Not Me.Test_BusinessFile() Then Return False

            If drCorrente Is Nothing = True Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in un contratto esistente")
                Return False
            End If

            ' Return 
            Return True

        Catch Err As System.Exception

            ' The Catch falls through to End Function, so an exception returns False.
            Me.GestException(Err)

        End Try

    End Function

    ''' <summary>
    ''' Metodo che memorizza la stringa con l'array dei valori delle chiavi della riga corrente
    ''' </summary>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <param name="drCorrente"></param>
    ''' <param name="dtNnmovctra">dt con le righe contratto e articoli</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <revisionHistory>
    ''' <revision date="26/11/2015">
    ''' <strong>Modifiche x Gestione Contratti e Risorse ediline</strong>
    ''' <em>Inserito tutto il codice mancante</em>
    ''' </revision>
    ''' </revisionHistory>
    Public Overridable Function CS_GestContratti_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                                                       ByVal drCorrente As DataRow,
                                                                       ByVal dtNnmovctra As DataTable) As Boolean

        Dim sColonneDistinct() As String = Nothing, dtArticoliDistinct As DataTable
        Dim sCodDitt As String = ""
        Dim nNumContr As Integer = 0
        Dim nCodCliFor As Integer = 0
        Dim nCodComme As Integer = 0

        Try
            ' Test di inizializzazione
            If Not Me.Test_BusinessFile() Then Return False

            ' This returns False without a message. The test methods show the message for a
            ' missing row before this is reached.
            If drCorrente Is Nothing Then Return False

            sCodDitt = NTSCStr(drCorrente("codditt"))
            nNumContr = NTSCInt(drCorrente("nnc_numcontr"))
            nCodCliFor = NTSCInt(drCorrente("nnc_conto"))
            nCodComme = NTSCInt(drCorrente("nnc_commeca"))

            ' Elenco distinto degli articoli presenti nelle righe del contratto
            sColonneDistinct = New String() {"nnr_codart"}
            ' Contract lines can repeat an article, so only the distinct nnr_codart values are
            ' passed on. For example, lines with articles A, B, A give a two-row table holding A
            ' and B, and each article reaches the key builder once.
            dtArticoliDistinct = GetDistinctDataTable(dtNnmovctra, sColonneDistinct)

            If Not CS_GestContratti_CreaArrayValoriChiavi(informazioniSalvataggio, sCodDitt, nNumContr, nCodCliFor, dtArticoliDistinct, nCodComme) Then Return False

            ' Return 
            Return True

        Catch Err As System.Exception

            Me.GestException(Err)

        End Try

    End Function

    ''' <summary>
    ''' Metodo che memorizza la stringa con l'array dei valori delle chiavi della riga corrente
    ''' </summary>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <param name="codditt"></param>
    ''' <returns></returns>
    ''' <remarks>riusa funzione CS_GestContratti_CreazioneChiaviSalvataggio </remarks>
    ''' <revisionHistory>
    ''' <revision date="26/11/2015">
    ''' <strong>Modifiche x Gestione Contratti e Risorse ediline</strong>
    ''' <em>Inserito tutto il codice mancante</em>
    ''' </revision>
    ''' </revisionHistory>
    Public Overridable Function CS_GestContratti_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                                                       ByVal codditt As String,
                                                                       ByVal numContr As Integer,
                                                                       ByVal codCliFor As Integer,
                                                                       ByVal dtDistinctArticoli As DataTable,
                                                                       ByVal codComme As Integer) As Boolean

        Try

            ' Test di inizializzazione
            If Not Me.Test_BusinessFile() Then Return False

            ' istanzio la variabile che conterrà la stringa dei valori delle chiavi della riga corrente
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            ' Chiamata che si occupa della creazione delle chiavi della riga corrente
            If Not CLEHHCRAR.CS_GestContratti_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, numContr, codCliFor,
                                                              dtDistinctArticoli, codComme, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            ' Return 
            Return True

        Catch Err As System.Exception

            ' An exception from the key builder returns False, because the function's Boolean
            ' default is returned after GestException.
            Me.GestException(Err)

        End Try

    End Function

#End Region

End Class
