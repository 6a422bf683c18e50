' Builds key sets that identify articles, orders, order rows and opportunity/customer pairs for a
' document-management integration, then hands them to base-class SDK routines for archiving,
' viewing, file search, deletion, barcode printing and automatic dossier creation. Most public
' entry points follow the same order: exit unless the needed module flags are on, optionally check
' that business-file events are possible (business files enabled and the entity already saved),
' build a ClsBusSalvataggio through a CreaArrayValoriChiavi method, then call the SDK routine with
' a fixed area code such as "ANAGRAFE_MAG", "ORDINI" or "ORDINI_RIGHE". Article methods take the
' company and article codes as arguments, while order methods read the current Entity cast to
' CLEORGSOR and the first row of its dsShared "TESTA" table for document type and series. Every
' method catches exceptions and passes them to GestException, so a Boolean function that fails
' this way returns its default False and a Sub simply ends.
Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Dichiarazioni"

#End Region

#Region "Clienti-Fornitori"

#Region "Metodi per associazione tardiva"

    ''' <summary>
    ''' Crea array valori chiave per associazione tardiva direttamente da Lead/Opportunità (a seguito inserimento dell'opportunità)
    ''' </summary>
    ''' <param name="listaInformazioniSalvataggio"></param>
    ''' <param name="codditt"></param>
    ''' <param name="opportunita"></param>
    ''' <param name="codCliente"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Opportunita( _
        ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), _
        ByVal codditt As String, _
        ByVal opportunita As DataRow, _
        ByVal codCliente As Integer) As Boolean
        ' One variable is reused for both entries: after the first is added to the list, it is
        ' pointed at a fresh object, so the list keeps two distinct entries.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Try
            ' When business files are off, the method returns False before assigning the ByRef
            ' list, so the caller keeps whatever list it passed in.
            If Not (Test_BusinessFile()) Then Return False
            'Lista informazioni salvataggio
            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
            'Opportunita
            infoSalvataggio = New Utility.ClsInfoSalvataggio
            ' The opportunity entry is flagged as principal and the customer entry below is not,
            ' so the list always holds exactly one principal entry when this returns True.
            infoSalvataggio.bPrincipale = True
            ' Each entry names the management table it maps to; the dictionary that follows holds
            ' that table's key fields as field name to string value pairs.
            infoSalvataggio.TabellaGestionale = "opportun"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ' Every entry carries the database name taken from oApp.Db and the company code, so
            ' the two entries identify records within the same company database.
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The opportunity code is read from the supplied row and converted with NTSCStr,
            ' because the dictionary only stores strings.
            infoSalvataggio.ListCampiValore.Add("op_codoppo", CLN__STD.NTSCStr(opportunita("op_codoppo")))
            listaInformazioniSalvataggio.Add(infoSalvataggio)
            'Cliente
            infoSalvataggio = New Utility.ClsInfoSalvataggio
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The integer customer code is stored through NTSCStr under an_conto, so a customer
            ' code of 1001 becomes the string value for that key.
            infoSalvataggio.ListCampiValore.Add("an_conto", CLN__STD.NTSCStr(codCliente))
            listaInformazioniSalvataggio.Add(infoSalvataggio)
            ' On success the list holds two entries in a fixed order: index 0 for the opportunity
            ' and index 1 for the customer.
            Return True
        Catch ex As Exception
            ' An exception after the list was created leaves the caller with a new, partly filled
            ' list while the function returns the default False.
            GestException(ex)
        End Try
    End Function

#End Region

#End Region

#Region "Gestione Mago Articoli"

    ''' <summary>
    ''' Archiviazione anagrafica articolo
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArt"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Articoli_ArchiviazioneDaToolbar(ByVal codditt As String, _
                                                        ByVal codArt As String)
        ' The two-argument overload always runs the business-file event check by passing True.
        Articoli_ArchiviazioneDaToolbar(codditt, codArt, True)
    End Sub

    ''' <summary>
    ''' Callers that have already validated the entity can pass False to skip the check and avoid a
    ''' repeated message.
    ''' </summary>
    Public Overridable Sub Articoli_ArchiviazioneDaToolbar(ByVal codditt As String, _
                                                        ByVal codArt As String, _
                                                        ByVal bTestEventiBusinessFilePossibili As Boolean)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            ' Both flags must be on: with integration enabled and archiving disabled, Not True Or
            ' Not False gives False Or True, which is True, so the Sub exits without a message.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Controlli eventi business file, che successivamente verrà comunque abilitato.
            If bTestEventiBusinessFilePossibili Then
                ' This check shows a message and stops when business files are off or the article
                ' has not yet been saved.
                If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub
            End If

            'Creo array valori chiave
            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            'Da configurazione SDK, faccio integrazione inserimento.
            InserimentoDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Visualizzazione anagrafica articolo
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArt"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Articoli_VisualizzazioneDaToolbar(ByVal codditt As String, _
                                                        ByVal codArt As String)
        Articoli_VisualizzazioneDaToolbar(codditt, codArt, True)
    End Sub

    Public Overridable Sub Articoli_VisualizzazioneDaToolbar(ByVal codditt As String, _
                                                        ByVal codArt As String, _
                                                        ByVal bTestEventiBusinessFilePossibili As Boolean)
        ' Stays Nothing until Articoli_CreaArrayValoriChiavi assigns it through ByRef; the SDK
        ' call is reached only after that succeeds.
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            ' Viewing needs only the integration module; unlike archiving, it does not also
            ' require the archiving module.
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Controlli eventi business file, che successivamente verrà comunque abilitato.
            If bTestEventiBusinessFilePossibili Then
                ' Same check as in archiving, skipped when the caller passes False.
                If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub
            End If

            'Creo array valori chiave
            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            'Da configurazione SDK, faccio integrazione visualizzazione.
            VisualizzazioneDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            ' Any failure in key creation or in the SDK view call ends here, and nothing is shown
            ' except what GestException does.
            GestException(ex)
        End Try
    End Sub

#Region "Barcode"

    ''' <summary>
    ''' Stampa barcode anagrafica articolo
    ''' </summary>
    ''' <param name="codArt"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Articoli_StampaBarcodeDaToolbar(ByVal codArt As String)
        ' Filled by the SDK call below through its ByRef argument, then passed to StampaBarcode.
        Dim strValoriBarcode As String = ""
        ' Filled by Articoli_GetInfoPerBarcode and reused both to extend the barcode string and as
        ' the table argument of StampaBarcode.
        Dim sTabella As String = ""
        ' The company code used below comes from this entity, not from a parameter, so this Sub
        ' works only while Entity is a CLEMGARTI.
        Dim objArticoli As CLEMGARTI = Nothing
        ' Receives the SDK's error text so it can be shown when the barcode string cannot be
        ' built.
        Dim strMessaggioErrore As String = ""

        ' Steps run in a fixed order: module check, event check, barcode info lookup,
        ' structured-barcode integration, string build, then print; each failing step ends the
        ' Sub.
        Try
            ' Barcode printing requires only the integration module, not archiving.
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Istanzio entity
            objArticoli = CType(Entity, CLEMGARTI)

            'Controlli eventi business file, che successivamente verrà comunque abilitato.
            If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub

            'Creo array valori chiave per barcode
            If Not (ocldHhBusF.Articoli_GetInfoPerBarcode(objArticoli.strDittaCorrente, codArt, sTabella)) Then Exit Sub

            'Integro stringa con barcode strutturato
            If Not (IntegraStringaBarcode(objArticoli, sTabella)) Then Exit Sub

            'Costruisco stringa per stampa barcode articoli
            If Not (objSdk.CosruisciStringaPerBarcode_Articoli(codArt, strValoriBarcode, strMessaggioErrore)) Then
                ' Unlike the unsaved-entity message in Articoli_TestEventiBusinessFilePossibili,
                ' this call passes True as its second argument and shows the error text returned
                ' by the SDK.
                GestMessaggi("", True, strMessaggioErrore)
                ' Without a valid string there is nothing to print, so the Sub stops before
                ' StampaBarcode.
                Exit Sub
            End If

            'Stampo barcode
            StampaBarcode(False, strValoriBarcode, "", sTabella)
        Catch ex As Exception
            ' Exceptions in any of the barcode steps are routed here, and the print is skipped.
            GestException(ex)
        End Try
    End Sub

#End Region

#Region "Archiviazione digitale"

    ''' <summary>
    ''' Cancella anagrafica articolo
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArticolo"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Articoli_Cancellazione(ByVal codditt As String, _
                                                ByVal codArticolo As String)
        ' Assigned only by Articoli_CreaArrayValoriChiavi; CancellaDati is reached only when that
        ' succeeds.
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            ' Uses the non-interactive archiving flag and no event check, so deletion runs without
            ' the unsaved-article message and without asking the user anything.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            'Creo array valori chiave
            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArticolo) Then Exit Sub

            'Cancello dato
            CancellaDati("ANAGRAFE_MAG", informazioniSalvataggio)
        Catch ex As Exception
            ' A failed deletion is reported only through GestException; the Sub has no return
            ' value to signal it.
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Controlla se è possibile archiviare l'anagrafica (evento BN_H)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function Articoli_TestEventiBusinessFilePossibili() As Boolean
        ' Used by archiving, viewing, barcode and save paths to block work on an article that is
        ' disabled for business files or still being inserted.
        Try
            'business file non abilitati
            If Not Test_BusinessFile() Then Return False

            'Verifica se articolo è in inserimento
            If CType(Entity, CLEMGARTI).bNew Then
                ' The user is told to save first because an unsaved article has no stored record
                ' the keys can point to.
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'articolo")
                Return False
            End If

            ' True only when business files are enabled and the entity is not new.
            Return True
        Catch ex As Exception
            ' After an exception the function returns the default False, so callers stop as if the
            ' check had failed.
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Crea array chiavi primarie anagrafica articolo
    ''' </summary>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <param name="codditt"></param>
    ''' <param name="codArticolo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function Articoli_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, _
                                                            ByVal codditt As String, _
                                                            ByVal codArticolo As String) As Boolean

        Try
            ' Returns False without creating the object, leaving the caller's ByRef variable as it
            ' was, usually Nothing.
            If Not Test_BusinessFile() Then Return False

            ' A new object is assigned before key creation, so even if key creation fails the
            ' caller's variable points to an empty ClsBusSalvataggio.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            'Creo chiavi
            If Not CLEHHCRAR.Articoli_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome, codditt, codArticolo, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False
            ' True means ListaInfoSalvataggio was filled by CLEHHCRAR from the database name, the
            ' company code and the article code.
            Return True
        Catch ex As Exception
            ' Exceptions from key creation make the function return False, which every caller
            ' treats as a reason to stop.
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Ritorna array file anagrafica articolo
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArt"></param>
    ''' <param name="CodCategoria"></param>
    ''' <param name="ListaFiltri"></param>
    ''' <param name="PathZip"></param>
    ''' <param name="bTutti"></param>
    ''' <param name="bPrimo"></param>
    ''' <param name="ListaFile"></param>
    ''' <param name="strErrore"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Articoli_GetFile(ByVal codditt As String, _
                                            ByVal codArt As String, _
                                            ByVal CodCategoria As Integer, _
                                            ByVal ListaFiltri As Dictionary(Of Integer, String), _
                                            ByVal PathZip As String, _
                                            ByVal bTutti As Boolean, _
                                            ByVal bPrimo As Boolean, _
                                            ByRef ListaFile As List(Of String), _
                                            ByRef strErrore As String)
        ' Passed ByRef into key creation and then to GetFileRicercaDaSdk; results come back
        ' through ListaFile and strErrore, not through this variable.
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            ' When integration is off, the Sub exits before touching ListaFile or strErrore, so
            ' the caller sees them unchanged.
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Creo array valori chiave
            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            'Recupero array di file
            GetFileRicercaDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio, CodCategoria, ListaFiltri, PathZip, True, bTutti, bPrimo, ListaFile, strErrore)
        Catch ex As Exception
            ' An exception leaves ListaFile and strErrore as the SDK left them at that point.
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Ritorna array file anagrafica articolo
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArt"></param>
    ''' <param name="CodCategoria"></param>
    ''' <param name="ListaFiltri"></param>
    ''' <param name="PathFile"></param>
    ''' <param name="bTutti"></param>
    ''' <param name="bPrimo"></param>
    ''' <param name="ListaFile"></param>
    ''' <param name="strErrore"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Articoli_GetFileCartella(ByVal codditt As String, _
                                            ByVal codArt As String, _
                                            ByVal CodCategoria As Integer, _
                                            ByVal ListaFiltri As Dictionary(Of Integer, String), _
                                            ByVal PathFile As String, _
                                            ByVal bTutti As Boolean, _
                                            ByVal bPrimo As Boolean, _
                                            ByRef ListaFile As List(Of String), _
                                            ByRef strErrore As String)
        ' Same flow as Articoli_GetFile; the only difference in the SDK call is the path argument
        ' and the Boolean after it, which is False here and True there.
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            ' Needs only the integration module, like Articoli_GetFile.
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Creo array valori chiave
            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            'Recupero array di file
            GetFileRicercaDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio, CodCategoria, ListaFiltri, PathFile, False, bTutti, bPrimo, ListaFile, strErrore)
        Catch ex As Exception
            ' As in Articoli_GetFile, failures show up only through GestException and whatever the
            ' ByRef outputs hold.
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Salvataggio anagrafica articolo (chiamato da salvataggio pag.1). 
    ''' Se in automatico: fascicolo e archivio
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArt"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Articoli_Salvataggio(ByVal codditt As String, _
                                                ByVal codArt As String)
        ' Filled by Articoli_FascicolazioneAutomatica; it is not used again after that call.
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        ' Holds the dossier outcome, but a failed dossier does not stop or affect the save flow.
        Dim bEsito As Boolean

        ' Runs during the article save, so it uses the non-interactive archiving flag and keeps
        ' the dossier step silent.
        Try
            ' Both the integration module and non-interactive archiving must be enabled, or the
            ' save path does nothing.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            'Controllo che sia abilitata fascicolazione e archviazione automatica
            If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub

            'Salvataggio
            bEsito = Articoli_FascicolazioneAutomatica(codditt, codArt, False, informazioniFascicolazione, False)

        Catch ex As Exception
            ' An exception here is reported but does not undo the article save that called this
            ' method.
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Visualizzazione fascicolo automatico anagrafica articolo
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArt"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Articoli_VisualizzaFascicoloAutomaticoDaToolbar(ByVal codditt As String, _
                                                                            ByVal codArt As String)
        ' The two-argument overload always runs the event check by passing True.
        Articoli_VisualizzaFascicoloAutomaticoDaToolbar(codditt, codArt, True)
    End Sub

    Public Overridable Sub Articoli_VisualizzaFascicoloAutomaticoDaToolbar(ByVal codditt As String, _
                                                                        ByVal codArt As String, _
                                                                        ByVal bTestEventiBusinessFilePossibili As Boolean)
        ' Filled through ByRef by Articoli_FascicolazioneAutomatica and then handed to
        ' VisualizzaFascicoloAutomatico.
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        ' Decides whether there is a dossier to show.
        Dim bEsito As Boolean

        ' Keys are created, the dossier is checked and executed, and only then is it shown; it is
        ' never shown without a successful execution.
        Try
            ' Both the integration and the interactive archiving modules must be on.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Controllo che sia abilitata fascicolazione e archviazione automatica
            If bTestEventiBusinessFilePossibili Then
                ' Skipped when the caller passes False, in which case an unsaved article reaches
                ' key creation directly.
                If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub
            End If

            'Calcolo fascicolo in automatico
            bEsito = Articoli_FascicolazioneAutomatica(codditt, codArt, False, informazioniFascicolazione, True)
            ' When the dossier is not admitted, the user has already seen the message because True
            ' was passed for bVisMsgFascicolazioneNonAmmessa.
            If Not bEsito Then Exit Sub

            'Creato fascicolo
            VisualizzaFascicoloAutomatico("ANAGRAFE_MAG", informazioniFascicolazione)
        Catch ex As Exception
            ' An exception in the dossier steps prevents the view from opening.
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fascicolazione automatica anagrafica articolo
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="codArt"></param>
    ''' <param name="bTemporaneo"></param>
    ''' <param name="informazioniFascicolazione"></param>
    ''' <remarks></remarks>
    Public Overridable Function Articoli_FascicolazioneAutomatica(ByVal codditt As String, _
                                                                    ByVal codArt As String, _
                                                                    ByVal bTemporaneo As Boolean, _
                                                                    ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, _
                                                                    ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        ' The three steps must run in this order: keys, admission check, execution; each receives
        ' the same informazioniFascicolazione object that the first step filled.
        Try
            'Creazione chiavi primarie
            If Not Articoli_CreaArrayValoriChiavi(informazioniFascicolazione, codditt, codArt) Then Return False

            'Calcolo se è possibile effettuare fascicolazione
            If Not (FascicolazioneAutomaticaPossibile(informazioniFascicolazione, _
                                                    "ANAGRAFE_MAG", _
                                                    "", _
                                                    "", _
                                                    "", _
                                                    bVisMsgFascicolazioneNonAmmessa)) Then Return False

            'Eseguo la fascicolazione
            If Not EseguiFascicolazioneAutomatica("ANAGRAFE_MAG", "", bTemporaneo, informazioniFascicolazione) Then Return False

            ' True only when the keys were built, the dossier was admitted and it was executed.
            Return True
        Catch ex As Exception
            ' Exceptions leave informazioniFascicolazione possibly filled while the function
            ' returns False.
            GestException(ex)
        End Try
    End Function

#End Region

#End Region

#Region "Ordini"

    ''' <summary>
    ''' Gestione Mago Ordini: archiviazione da toolbar
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub Ordini_ArchiviazioneDaToolbar()
        ' Built from the order's TESTA and CORPO tables and then passed to InserimentoDaSdk.
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        ' The current entity cast to an order, read for its shared dataset.
        Dim objEntity As CLEORGSOR = Nothing

        ' The cast happens before the module check, so an entity of another type raises an
        ' exception that GestException handles even when the modules are off.
        Try
            'Istanzio entity
            objEntity = CType(Entity, CLEORGSOR)

            'Controllo che sia abilitata l'integrazione sdk e archiviazione non interattiva
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Controlli eventi business file, che successivamente verrà comunque abilitato.
            If Not Ordini_TestEventiBusinessFilePossibili(False) Then Exit Sub

            'Controllo che docu sia compilato
            If objEntity.dsShared Is Nothing OrElse _
                objEntity.dsShared.Tables.Count = 0 OrElse _
                objEntity.dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Sub

            'Creo array valori chiave
            If Not Ordini_CreaArrayValoriChiavi(False, _
                                                objEntity.dsShared.Tables("TESTA"), _
                                                objEntity.dsShared.Tables("CORPO"), _
                                                informazioniSalvataggio) Then Exit Sub

            'Faccio inserimento
            InserimentoDaSdk("ORDINI", CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", informazioniSalvataggio)
        Catch ex As Exception
            ' Exceptions in key building or insertion end up here and the archive step is skipped.
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gestione Mago Ordini: archiviazione da toolbar
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub OrdiniRighe_ArchiviazioneDaToolbar(ByVal drRigaSelezionata As DataRow)
        ' Built from the single mapped row in dtRiga, not from the whole order.
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        ' Supplies the document type and series from TESTA and the bNew flag that is passed to key
        ' creation.
        Dim objEntity As CLEORGSOR = Nothing
        ' Receives the selected row remapped by GetDatatablePerMappature; its first row is passed
        ' to the SDK together with the keys.
        Dim dtRiga As DataTable = Nothing

        ' Order: module check, row-level event check (True), row mapping with the "ec_" and "mo_"
        ' prefixes, key creation, then insertion as "ORDINI_RIGHE".
        Try
            'Istanzio entity
            objEntity = CType(Entity, CLEORGSOR)

            'Controllo che sia abilitata l'integrazione sdk e archiviazione non interattiva
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Controlli eventi business file, che successivamente verrà comunque abilitato.
            If Not Ordini_TestEventiBusinessFilePossibili(True) Then Exit Sub

            'Recupero datatable riga
            If Not GetDatatablePerMappature(drRigaSelezionata, dtRiga, "ec_", "mo_", CLEHHBUSF.enumProvenienzaGetDtMappature.ORDINI) Then Exit Sub

            'Creo array valori chiave
            If Not OrdiniRighe_CreaArrayValoriChiavi(False, _
                                                False, _
                                                objEntity.bNew, _
                                                dtRiga, _
                                                informazioniSalvataggio) Then Exit Sub

            'Faccio inserimento
            InserimentoDaSdk("ORDINI_RIGHE", CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", dtRiga.Rows(0), informazioniSalvataggio)
        Catch ex As Exception
            ' A failed mapping or key creation exits quietly; only exceptions reach GestException.
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Crea array chiavi primarie ordini, per salvataggio documento
    ''' </summary>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function Ordini_CreaArrayValoriChiaviFascicolazione(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        ' The order entity whose first TESTA row supplies every key field.
        Dim objOrdini As CLEORGSOR = Nothing

        ' Builds dossier keys for the whole order: company, document type, year, series and number
        ' from TESTA, plus the CORPO rows.
        Try
            ' Returns False before assigning, so a caller's existing object is kept.
            If Not Test_BusinessFile() Then Return False

            ' Replaces any object the caller passed, including the one
            ' Ordini_FascicolazioneAutomatica has just created.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            ' The cast happens after the new object is assigned, so an invalid entity still leaves
            ' an empty object with the caller.
            objOrdini = CType(Entity, CLEORGSOR)

            'Controllo che docu sia compilato
            If objOrdini.dsShared Is Nothing OrElse _
                objOrdini.dsShared.Tables.Count = 0 OrElse _
                objOrdini.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            'Creo chiavi
            If Not CLEHHCRAR.Ordini_CreazioneChiaviFascicolazione(CType(oApp.Db, CLA__DBAS).Nome, _
                                                CLN__STD.NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("codditt")), _
                                                CLN__STD.NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                CLN__STD.NTSCInt(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), _
                                                CLN__STD.NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                DocMag_Ordini_Testa_GetCampoNumero(objOrdini.dsShared.Tables("TESTA").Rows(0)), _
                                                objOrdini.dsShared.Tables("CORPO"), _
                                                informazioniSalvataggio.ListaInfoSalvataggio) Then Return False
            ' True means CLEHHCRAR filled ListaInfoSalvataggio; the document number comes from
            ' DocMag_Ordini_Testa_GetCampoNumero and not from a fixed column.
            Return True
        Catch ex As Exception
            ' After an exception the caller gets False and an object that may be partly filled.
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Visualizzazione fascicolo automatico ordini
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub Ordini_VisualizzaFascicoloAutomaticoDaToolbar()
        ' Filled by Ordini_FascicolazioneAutomatica and then passed to
        ' VisualizzaFascicoloAutomatico.
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        ' Decides whether there is a dossier to show.
        Dim bEsito As Boolean

        ' The new-order check is done here, not inside the event check, because a dossier cannot
        ' be computed for an unsaved order.
        Try
            ' Both the integration and archiving modules are required.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Controlli eventi business file, che successivamente verrà comunque abilitato.
            If Not Ordini_TestEventiBusinessFilePossibili(False) Then Exit Sub

            'Verifico se ordine è in inserimento
            If CType(Entity, CLEORGSOR).bNew Then
                ' Same wording style as the article message; no dossier is computed for an order
                ' still in insertion.
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare")
                ' Exits before any key creation.
                Exit Sub
            End If

            'Calcolo fascicolo in automatico senza salvataggio documento
            bEsito = Ordini_FascicolazioneAutomatica(informazioniFascicolazione, True)
            ' When the dossier is not admitted, the message has already been shown because True is
            ' passed for bVisMsgFascicolazioneNonAmmessa.
            If Not bEsito Then Exit Sub

            'Creato fascicolo
            VisualizzaFascicoloAutomatico("ORDINI", informazioniFascicolazione)
        Catch ex As Exception
            ' Any exception prevents the dossier from being shown.
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fascicolazione automatica documento ordine
    ''' </summary>
    ''' <param name="informazioniFascicolazione"></param>
    ''' <remarks></remarks>
    Public Overridable Function Ordini_FascicolazioneAutomatica(ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        ' Read again after key creation for the document type and series of the first TESTA row.
        Dim objEntity As CLEORGSOR = Nothing

        ' The admission check and the execution use the same type and series with "*" as the last
        ' filter, so both look up the same configuration.
        Try
            ' An entity that is not an order fails here, and the function returns False.
            objEntity = CType(Entity, CLEORGSOR)

            'Creazione chiavi primarie
            informazioniFascicolazione = New Utility.ClsBusSalvataggio
            ' This call also returns False when dsShared or TESTA is empty, which protects the
            ' Rows(0) reads that follow.
            If Not Ordini_CreaArrayValoriChiaviFascicolazione(informazioniFascicolazione) Then Return False

            'Calcolo se è possibile effettuare fascicolazione
            If Not (FascicolazioneAutomaticaPossibile(informazioniFascicolazione, _
                                                    "ORDINI", _
                                                    CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                    CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                    "*", _
                                                    bVisMsgFascicolazioneNonAmmessa)) Then Return False

            'Eseguo la fascicolazione
            If Not EseguiFascicolazioneAutomatica("ORDINI", _
                                                    CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                    CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                    "*", _
                                                    True, _
                                                    False, _
                                                    informazioniFascicolazione) Then Return False

            ' The two fixed Booleans (True, False) passed to EseguiFascicolazioneAutomatica differ
            ' from the row version, which passes the caller's bTemporaneo in the second position.
            Return True
        Catch ex As Exception
            ' Exceptions leave the dossier object possibly partly filled while returning False.
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Gestione Mago Ordini: visualizzazione documento
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub Ordini_VisualizzazioneDaToolbar()
        ' Filled by Ordini_CreaArrayValoriChiavi with True as its first argument, where archiving
        ' passes False.
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        ' Supplies TESTA and CORPO for the keys and the type and series for the SDK call.
        Dim objEntity As CLEORGSOR = Nothing

        ' Same guard sequence as archiving, except that only the integration module is required.
        Try
            'Istanzio entity
            objEntity = CType(Entity, CLEORGSOR)

            'Controllo che sia abilitata l'integrazione sdk e archiviazione non interattiva
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Controlli eventi business file, che successivamente verrà comunque abilitato.
            If Not Ordini_TestEventiBusinessFilePossibili(False) Then Exit Sub

            'Controllo che docu sia compilato
            If objEntity.dsShared Is Nothing OrElse _
                objEntity.dsShared.Tables.Count = 0 OrElse _
                objEntity.dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Sub

            'Creo array valori chiave
            If Not Ordini_CreaArrayValoriChiavi(True, _
                                                objEntity.dsShared.Tables("TESTA"), _
                                                objEntity.dsShared.Tables("CORPO"), _
                                                informazioniSalvataggio) Then Exit Sub

            'Visualizzazione
            VisualizzazioneDaSdk("ORDINI", CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", informazioniSalvataggio)
        Catch ex As Exception
            ' A failure in key creation or in the SDK view is reported here and nothing is
            ' displayed.
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Crea array chiavi primarie ordini relativi ad una riga, per salvataggio documento
    ''' </summary>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function OrdiniRighe_CreaArrayValoriChiaviFascicolazione(ByVal dtRiga As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        ' Used only to check that the order header is loaded; the key values themselves come from
        ' dtRiga.
        Dim objOrdini As CLEORGSOR = Nothing

        ' Builds dossier keys for one order row: company, type, year, series, order number and row
        ' number, all from the first row of dtRiga.
        Try
            ' Returns False without assigning, so the caller's object stays as it was.
            If Not Test_BusinessFile() Then Return False

            ' Replaces the object created by OrdiniRighe_FascicolazioneAutomatica before the keys
            ' are added.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            ' An entity that is not an order raises here and the function returns False.
            objOrdini = CType(Entity, CLEORGSOR)

            'Controllo che docu sia compilato
            If objOrdini.dsShared Is Nothing OrElse _
                objOrdini.dsShared.Tables.Count = 0 OrElse _
                objOrdini.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            'Creo chiavi
            If Not CLEHHCRAR.OrdiniRiga_CreazioneChiaviFascicolazione(CType(oApp.Db, CLA__DBAS).Nome, _
                                                CLN__STD.NTSCStr(dtRiga.Rows(0).Item("codditt")), _
                                                CLN__STD.NTSCStr(dtRiga.Rows(0).Item("mo_tipork")), _
                                                CLN__STD.NTSCInt(dtRiga.Rows(0).Item("mo_anno")), _
                                                CLN__STD.NTSCStr(dtRiga.Rows(0).Item("mo_serie")), _
                                                CLN__STD.NTSCInt(dtRiga.Rows(0).Item("mo_numord")), _
                                                CLN__STD.NTSCInt(dtRiga.Rows(0).Item("mo_riga")), _
                                                informazioniSalvataggio.ListaInfoSalvataggio) Then Return False
            ' True means the row keys were added to ListaInfoSalvataggio; dtRiga must have at
            ' least one row with the "mo_" columns produced by the mapping.
            Return True
        Catch ex As Exception
            ' Exceptions, including a dtRiga with no rows, make the function return False.
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Fascicolazione automatica documento ordine dettaglio
    ''' </summary>
    ''' <param name="drRigaSelezionata"></param>
    ''' <param name="bTemporaneo"></param>
    ''' <param name="informazioniFascicolazione"></param>
    ''' <param name="bVisMsgFascicolazioneNonAmmessa"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function OrdiniRighe_FascicolazioneAutomatica(ByVal drRigaSelezionata As DataRow, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        ' Supplies the header type and series; the keys come from the mapped row.
        Dim objEntity As CLEORGSOR = Nothing

        ' Same three-step order as the document dossier, but with "ORDINI_RIGHE" and the selected
        ' row's keys.
        Try
            ' The cast comes first so every later step works on the same order entity.
            objEntity = CType(Entity, CLEORGSOR)

            'Creazione chiavi primarie
            informazioniFascicolazione = New Utility.ClsBusSalvataggio
            ' Declared inside the Try so it exists only for this call; it is filled by the mapping
            ' below.
            Dim dtRiga As DataTable = Nothing
            ' Maps the selected row using the "ec_" and "mo_" prefixes so the key builder can read
            ' the "mo_" fields it expects.
            If Not GetDatatablePerMappature(drRigaSelezionata, dtRiga, "ec_", "mo_", CLEHHBUSF.enumProvenienzaGetDtMappature.ORDINI) Then Return False
            ' Replaces the object created two lines above with one holding the row keys.
            If Not OrdiniRighe_CreaArrayValoriChiaviFascicolazione(dtRiga, informazioniFascicolazione) Then Return False

            'Calcolo se è possibile effettuare fascicolazione
            If Not (FascicolazioneAutomaticaPossibile(informazioniFascicolazione, _
                                                    "ORDINI_RIGHE", _
                                                    CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                    CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                    "*", _
                                                    bVisMsgFascicolazioneNonAmmessa)) Then Return False

            'Eseguo la fascicolazione
            If Not EseguiFascicolazioneAutomatica("ORDINI_RIGHE", _
                                                    CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                    CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                    "*", _
                                                    True, _
                                                    bTemporaneo, _
                                                    informazioniFascicolazione) Then Return False

            ' True only when mapping, key creation, the admission check and execution all succeed.
            Return True
        Catch ex As Exception
            ' Exceptions make the caller see False with informazioniFascicolazione possibly partly
            ' filled.
            GestException(ex)
        End Try
    End Function

#End Region

End Class
