' Links records of this class to a document archive, under the document types VISITA_ISPETTIVA,
' CERTIFICAZIONE, VALUTAZIONE_FORN, RAPP_NC and EMAILS. Most routines follow one pattern. They
' check that the integration module is enabled, plus an archive flag when archiving or deleting.
' They run the record's pre-checks, fill a ClsBusSalvataggio with key lists from a key-creation
' function, and then pass it, with the document type, to InserimentoDaSdk, VisualizzazioneDaSdk or
' CancellaDati. The keys must be built the same way in archiving, viewing and deletion, because
' they are the only link to the stored document. Email archiving also copies attachments and
' renders the message to PDF in a new folder, builds an XML file and opens the Outlook integration
' console.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms


Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Dichiarazione variabili"

#End Region

#Region "visita ispettiva"


    'SoftCare_03590_152D - Inizio
    ''' <summary>
    ''' Visualizzazione dei dati di VISITA_ISPETTIVA in reportistica da toolbar
    ''' </summary>
    Public Overridable Sub VisitaIspettiva_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer)

        Dim oBSL As Utility.ClsBusSalvataggio = Nothing

        ' Viewing checks only the integration flag, not the archive flag. The pre-check must pass
        ' before the keys are built, and a False from the key builder stops before
        ' VisualizzazioneDaSdk is reached.
        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            'verifiche prima di effettuare l'operazione
            If Not VisitaIspettiva_TestEventiBusinessFilePossibili(codditt, conto, anno, progressivo) Then Exit Sub

            oBSL = New Utility.ClsBusSalvataggio

            ' The key builder fills the object's ListaInfoSalvataggio from the database name,
            ' codditt, conto, anno and progressivo. VisualizzazioneDaSdk locates the document only
            ' through these entries.
            If Not CLEHHCRAR.VisitaIspettiva_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, conto, anno, progressivo, oBSL.ListaInfoSalvataggio) Then Exit Sub

            Me.VisualizzazioneDaSdk("VISITA_ISPETTIVA", "", "*", "*", oBSL)

        Catch ex As Exception
            ' Any exception, including one raised by the key builder, goes to GestException and
            ' the sub just ends.
            GestException(ex)
        End Try

    End Sub
    'SoftCare_03590_152D - Fine

    'SoftCare_03590_152D - Inizio
    ''' <summary>
    ''' Cancellazione archiviazione documentale per VISITA_ISPETTIVA
    ''' </summary>
    Public Sub VisitaIspettiva_Cancellazione(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer)

        Dim oBSLCanc As Utility.ClsBusSalvataggio = Nothing

        ' Deletion uses the non-interactive archive flag and runs no business-file or saved-record
        ' test, so it never shows the "save first" message.
        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub


            oBSLCanc = New Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.VisitaIspettiva_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, conto, anno, progressivo, oBSLCanc.ListaInfoSalvataggio) Then Exit Sub

            ' CancellaDati matches on the same keys that archiving and viewing build, so the key
            ' builder must give identical output in all three paths.
            CancellaDati("VISITA_ISPETTIVA", oBSLCanc)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub
    'SoftCare_03590_152D - Fine

#End Region

#Region "Certificazione per Toolbar DOCUO"

    ''' <summary>
    ''' Delegates to ocldHhBusF. The Boolean result says whether the lookup worked, while bEsistente
    ''' says whether the record was found.
    ''' </summary>
    Public Overridable Function Certificazione_Esistenza(ByVal codditt As String, ByVal datval As Date, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As Date, ByRef bEsistente As Boolean) As Boolean
        Return ocldHhBusF.Certificazione_Esistenza(codditt, datval, fornitore, codhhct, datda, bEsistente)
    End Function

    Public Overridable Sub Certificazione_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal datval As Date, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As Date)

        Dim oBSL As Utility.ClsBusSalvataggio = Nothing
        Dim anno As Integer


        ' Archiving needs both the integration and archive flags. VB's Or evaluates both
        ' properties before the test.
        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato = False Then Exit Sub

            'verifiche prima di effettuare l'operazione
            If Certificazione_TestEventiBusinessFilePossibili(codditt, datval, fornitore, codhhct, datda) = False Then Exit Sub
            ' Only the year of datval enters the keys: a datval in any month of 2023 gives anno =
            ' 2023, which is then used together with fornitore, codhhct and datda.
            anno = datval.Year
            oBSL = New Utility.ClsBusSalvataggio

            ' Archiving and viewing build these keys with the same call and arguments, so a viewed
            ' certification resolves to what was archived here.
            If Not CLEHHCRAR.Certificazione_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, fornitore, codhhct, datda, oBSL.ListaInfoSalvataggio) Then Exit Sub

            'eseguo l'archiviazione dei dati
            Me.InserimentoDaSdk("CERTIFICAZIONE", "", "*", "*", oBSL)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Function Certificazione_TestEventiBusinessFilePossibili(ByVal codditt As String, ByVal datval As Date, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As Date) As Boolean

        Dim bEsistente As Boolean
        ' Returns True only when the business file test passes, the existence lookup succeeds and
        ' the record is found. Callers stop at any False.
        Try
            '---eseguire eventuali test prima di effettuare l'operazione
            If Test_BusinessFile() = False Then Return False

            'Verifica se l'oggetto su cui si è posizionati è stato già salvato
            If Certificazione_Esistenza(codditt, datval, fornitore, codhhct, datda, bEsistente) = False Then Return False
            ' A successful lookup that finds nothing is the unsaved case: the user is told to save
            ' first and the operation is refused.
            If bEsistente = False Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare")
                Return False
            End If

            Return True
        Catch ex As Exception
            ' No Return follows, so after GestException the function yields Boolean's default,
            ' False, and the calling toolbar routine exits.
            GestException(ex)
        End Try


    End Function

    Public Overridable Sub Certificazione_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal datval As Date, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As Date)

        Dim anno As Integer
        Dim oBSL As Utility.ClsBusSalvataggio = Nothing

        ' Same gates as the VISITA_ISPETTIVA viewer: the integration flag, then the certification
        ' pre-check requiring a saved record.
        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub


            'verifiche prima di effettuare l'operazione
            If Certificazione_TestEventiBusinessFilePossibili(codditt, datval, fornitore, codhhct, datda) = False Then Exit Sub

            ' The year is derived exactly as in archiving, so the keys match the stored document.
            anno = datval.Year
            oBSL = New Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.Certificazione_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, fornitore, codhhct, datda, oBSL.ListaInfoSalvataggio) Then Exit Sub

            Me.VisualizzazioneDaSdk("CERTIFICAZIONE", "", "*", "*", oBSL)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub Certificazione_Cancellazione(ByVal codditt As String, ByVal RigaRec As Integer)

    End Sub

#End Region

#Region "Valutazione Fornitore"

    Public Overridable Function ValutazioneFornitore_Esistenza(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer, ByRef bEsistente As Boolean) As Boolean
        ' Delegates to ocldHhBusF. bEsistente reports whether a record exists for codditt, dat and
        ' conto.
        Return ocldHhBusF.ValutazioneFornitore_Esistenza(codditt, dat, conto, bEsistente)
    End Function

    Public Overridable Sub ValutazioneFornitore_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer)

        Dim oBSL As Utility.ClsBusSalvataggio = Nothing
        Dim anno As Integer

        ' Requires the integration and archive flags, then a passing business-file test and an
        ' already saved record, before any keys are built.
        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato = False Then Exit Sub

            'verifiche prima di effettuare l'operazione
            If ValutazioneFornitore_TestEventiBusinessFilePossibili(codditt, dat, conto) = False Then Exit Sub


            'eseguo l'archiviazione dei dati
            anno = dat.Year
            oBSL = New Utility.ClsBusSalvataggio

            ' Keys combine the database name, codditt, the year of dat and conto; for example, a
            ' dat in 2022 gives anno = 2022.
            If Not CLEHHCRAR.ValutazioneFornitore_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, conto, oBSL.ListaInfoSalvataggio) Then Exit Sub

            Me.InserimentoDaSdk("VALUTAZIONE_FORN", "", "*", "*", oBSL)


        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Function ValutazioneFornitore_TestEventiBusinessFilePossibili(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer) As Boolean

        Dim bEsistente As Boolean
        ' Same rules as the certification test: business file test, successful lookup, then the
        ' record must exist, or the "save first" message appears.
        Try
            '---eseguire eventuali test prima di effettuare l'operazione
            If Test_BusinessFile() = False Then Return False

            'Verifica se l'oggetto su cui si è posizionati è stato già salvato
            If ValutazioneFornitore_Esistenza(codditt, dat, conto, bEsistente) = False Then Return False
            If bEsistente = False Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare")
                Return False
            End If

            Return True
        Catch ex As Exception
            ' After an exception, the function ends without Return and so yields False.
            GestException(ex)
        End Try


    End Function

    Public Overridable Sub ValutazioneFornitore_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer)

        Dim anno As Integer
        Dim oBSL As Utility.ClsBusSalvataggio = Nothing

        ' Viewing needs only the integration flag, but still refuses records that have not been
        ' saved yet.
        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            'verifiche prima di effettuare l'operazione
            If ValutazioneFornitore_TestEventiBusinessFilePossibili(codditt, dat, conto) = False Then Exit Sub

            anno = dat.Year
            oBSL = New Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.ValutazioneFornitore_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, conto, oBSL.ListaInfoSalvataggio) Then Exit Sub

            Me.VisualizzazioneDaSdk("VALUTAZIONE_FORN", "", "*", "*", oBSL)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Sub ValutazioneFornitore_Cancellazione(ByVal codditt As String, ByVal dat As Date, ByVal conto As Integer)

        Dim anno As Integer
        Dim oBSL As Utility.ClsBusSalvataggio = Nothing

        ' Non-interactive deletion: no pre-check and no user message, only the integration and
        ' non-interactive archive flags.
        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub

            ' anno must be derived from dat exactly as in archiving and viewing, or CancellaDati
            ' would receive keys that match nothing.
            anno = dat.Year
            oBSL = New Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.ValutazioneFornitore_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, conto, oBSL.ListaInfoSalvataggio) Then Exit Sub

            CancellaDati("VALUTAZIONE_FORN", oBSL)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

#Region "NC"

    Public Shared Function NC_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal anno As Integer, _
                                                         ByVal prog As Integer, _
                                                         ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        ' The list passed in is replaced by a new one, so entries already in the caller's list are
        ' discarded. The function always returns True; callers still test the result.
        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        Dim oInfoSalvataggio As Utility.ClsInfoSalvataggio
        oInfoSalvataggio = New Utility.ClsInfoSalvataggio
        oInfoSalvataggio.bPrincipale = True
        ' A single entry flagged as principal, tied to table rappnc, is the only content of the
        ' list.
        oInfoSalvataggio.TabellaGestionale = "rappnc"
        oInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)

        oInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        oInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' Numbers are stored as text: anno 2024 and prog 7 become "2024" and "7". "Principale" =
        ' "S" repeats bPrincipale = True as a field value.
        oInfoSalvataggio.ListCampiValore.Add("nc_anno", CStr(anno))
        oInfoSalvataggio.ListCampiValore.Add("nc_progr", CStr(prog))
        oInfoSalvataggio.ListCampiValore.Add("Principale", "S")

        listaInformazioniSalvataggio.Add(oInfoSalvataggio)

        Return True


    End Function

    Public Overridable Sub NC_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal anno As Integer, ByVal prog As Integer)

        Dim oBSL As Utility.ClsBusSalvataggio = Nothing

        ' NC archiving has no business-file or saved-record test; only the integration and archive
        ' flags gate it.
        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato = False Then Exit Sub

            oBSL = New Utility.ClsBusSalvataggio

            ' Keys come from the shared NC_CreazioneChiaviSalvataggio, which archiving, viewing
            ' and deletion all call, so the three paths agree.
            If Not NC_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, prog, oBSL.ListaInfoSalvataggio) Then Exit Sub

            'eseguo l'archiviazione dei dati
            Me.InserimentoDaSdk("RAPP_NC", "", "*", "*", oBSL)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub NC_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal anno As Integer, ByVal prog As Integer)

        Dim oBSL As Utility.ClsBusSalvataggio = Nothing

        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            ' Viewing checks only the integration flag and runs no pre-check before opening the
            ' RAPP_NC document.
            oBSL = New Utility.ClsBusSalvataggio

            If Not NC_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, prog, oBSL.ListaInfoSalvataggio) Then Exit Sub


            Me.VisualizzazioneDaSdk("RAPP_NC", "", "*", "*", oBSL)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub NC_Cancellazione(ByVal codditt As String, ByVal anno As Integer, ByVal prog As Integer)

        Dim oBSL As Utility.ClsBusSalvataggio = Nothing

        Try

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub


            oBSL = New Utility.ClsBusSalvataggio

            If Not NC_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, anno, prog, oBSL.ListaInfoSalvataggio) Then Exit Sub

            CancellaDati("RAPP_NC", oBSL)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

#Region "Allegati VMAIL"

#Region "Console mail"

#Region "Archiviazione"

    Public Overridable Sub ConsoleEmail_ArchiviazioneDaToolbar(ByRef ceXxvmai As NTSXXVMAI, ByRef ceXxvmai_wbEmail As WebBrowser)

        Dim oBSL As Utility.ClsBusSalvataggio = Nothing
        Dim pathPdfEmail As String = ""
        Dim pathCartellaFiles As String = ""
        Dim listaAllegatiDest As List(Of String) = Nothing
        Dim dataInviata As Date = #1/1/1900#
        Dim messageId As String = ""
        Dim bEsitoGetFiles As Boolean = False
        Dim oggettoMail As String = ""
        Dim bodyMail As String = ""
        Dim pathXmlDati As String = ""
        Dim cOutlookIntegr As UtilityOutlook.OutlookIntegrazione = Nothing
        Dim codditt As String = ""
        Dim arrayEmail As List(Of String) = Nothing
        Dim mittente As String = ""
        Dim ntsConsoleIdEmail As Integer

        ' Email archiving runs in a fixed order. It checks the integration, archive and email
        ' archive flags, runs the pre-check, and reads the message fields. It stops if the
        ' message-id is already archived. It then copies the files, builds the keys and XML, and
        ' finally opens the console with the email id.
        Try

            Dim oCleXxcmai As CLEXXCMAI = CType(Me.Entity, CLEXXCMAI)

            '---controllare se l'oggetto sal=true (modulo esterno di integrazione attivo)
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Or Not IsModuloArchiviazioneEmailAbilitato Then Exit Sub

            'verifiche prima di effettuare l'operazione
            If ConsoleEmail_TestEventiBusinessFilePossibili() = False Then Exit Sub

            ' codditt comes from the first EMAILS row; an empty table raises an exception that
            ' ends the sub through GestException.
            codditt = NTSCStr(ceXxvmai.dsVmai.Tables("EMAILS").Rows(0)("codditt"))

            '*** Gestione input
            If Not ConsoleEmail_GetDati(ceXxvmai.dsVmai.Tables("EMAILS"), ceXxvmai.dsVmai.Tables("EMAILDES"), mittente, arrayEmail, dataInviata, messageId, ntsConsoleIdEmail, bEsitoGetFiles, oggettoMail, bodyMail) Then
                ' GetDati fails when the message has no message-id. Its received flag lands in
                ' bEsitoGetFiles and is later passed to the XML builder.
                Exit Sub
            End If

            'Verifica se l'oggetto su cui si è posizionati è stato già salvato
            If Email_VerificaEmailGiaArchiviata(messageId) = False Then Exit Sub

            'Creare struttura Cartella/File per la gestione degli allegati
            'viene usato l'oggetto sf da dove recupero il puntamento all'Email Cache
            If Not ConsoleEmail_GetFiles(ceXxvmai, ceXxvmai_wbEmail, mittente, oggettoMail, dataInviata, arrayEmail, pathCartellaFiles, listaAllegatiDest, pathPdfEmail) Then Exit Sub

            'SoftCare_Coll_05124_979A - Inizio
            If Not ConsoleEmail_CreaArrayValoriChiavi(ceXxvmai, False, pathXmlDati, oBSL) Then Exit Sub
            'SoftCare_Coll_05124_979A - Fine

            'Creazione documento XML per la console Outlook Integrazione
            If Not Email_CostruzioneXmlPerArchiviazioneTramiteInterfacciaOutlook(codditt, pathCartellaFiles, pathPdfEmail, mittente, arrayEmail, dataInviata, messageId, bEsitoGetFiles, oggettoMail, bodyMail, oBSL, pathXmlDati, cOutlookIntegr) Then Exit Sub

            'Esecuzione della console Outlook Integrazione
            Email_AperturaMascheraPerArchiviazioneTramiteInterfacciaOutlook(cOutlookIntegr, ntsConsoleIdEmail)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

#Region "Visualizzazione"

    Public Overridable Sub ConsoleEmail_VisualizzazioneDaToolbar(ByVal ceXxvmai As NTSXXVMAI)

        Dim oBSL As Utility.ClsBusSalvataggio = Nothing
        Dim dr As DataRow = Nothing

        ' Viewing needs the integration and email archive flags but not the general archive flag,
        ' then the email pre-check.
        Try

            Dim oCleXxcmai As CLEXXCMAI = CType(Me.Entity, CLEXXCMAI)
            '----------------------------------------------------------------------------
            '*** Controlla se il modulo di integrazione è abilitato e se la visualizzazione
            '*** è attivata da pulsante nella toolbar
            '----------------------------------------------------------------------------
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneEmailAbilitato Then Exit Sub

            If Not ConsoleEmail_TestEventiBusinessFilePossibili() Then Exit Sub

            '----------------------------------------------------------------------------
            '*** Gestione input
            dr = ceXxvmai.dsVmai.Tables("EMAILS").Rows(0)

            ' Keys come from codditt and em_idmsgest of the first EMAILS row, the same pair
            ' ConsoleEmail_Cancellazione receives, so viewing and deletion target the same
            ' archived message.
            If Not ConsoleEmail_CreaArrayValoriChiavi(oBSL, NTSCStr(dr("codditt")), NTSCStr(dr("em_idmsgest"))) Then Exit Sub

            '*** Apertura documento
            Me.VisualizzazioneDaSdk("EMAILS", "", NTSCStr(dr("codditt")), "*", "*", CType(Nothing, DataRow), oBSL)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

#Region "Cancellazione"

    Public Overridable Function ConsoleEmail_GetCoddittMessageIdEmail(ByVal idEmail As Integer, ByRef codditt As String, ByRef messageId As String) As Boolean
        Try
            ' Delegates to ocldHhBusF to turn an email id into codditt and message-id. After an
            ' exception the function returns False.
            Return Me.ocldHhBusF.ConsoleEmail_GetCoddittMessageIdEmail(idEmail, codditt, messageId)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Sub ConsoleEmail_Cancellazione(ByVal codditt As String, ByVal messageId As String)

        Dim oBSL As Utility.ClsBusSalvataggio = Nothing

        ' Deletion by codditt and message-id runs no pre-check and shows no "save first" message.
        Try

            '*** Controlla se il modulo di integrazione è abilitato
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneEmailAbilitato Then Exit Sub

            If Not ConsoleEmail_CreaArrayValoriChiavi(oBSL, codditt, messageId) Then Exit Sub

            ' This CancellaDati call also passes codditt, unlike the other deletions in this file.
            CancellaDati("EMAILS", codditt, oBSL)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

    '*******************************************
    '***** Funzioni per recupero dei dati
    '*******************************************

#Region "Recupero dati"

    Public Overridable Function ConsoleEmail_GetDati(ByVal dtEmail As DataTable, ByVal dtDestinatari As DataTable, ByRef mittente As String, ByRef destinatari As List(Of String), ByRef dataInviata As Date, ByRef messageId As String, ByRef idEmail As Integer, ByRef bRicevuta As Boolean, ByRef oggettoMail As String, ByRef bodyMail As String) As Boolean
        ' Reads the first EMAILS row into the ByRef outputs and collects one recipient per
        ' EMAILDES row. It returns True on success, and False when the message-id is blank or an
        ' exception occurs.
        Try
            Dim dr As DataRow
            Dim drDest As DataRow

            dr = dtEmail.Rows(0)
            mittente = NTSCStr(dr("em_mitt"))
            dataInviata = NTSCDate(dr("em_dtorsent"))
            messageId = NTSCStr(dr("em_idmsgest"))
            ' The message counts as received when the sender differs from em_mailserver ignoring
            ' case; "ABC" against "abc" compares equal and gives False.
            bRicevuta = NTSCStr(dr("em_mitt")).ToLower <> NTSCStr(dr("em_mailserver")).ToLower
            oggettoMail = NTSCStr(dr("em_oggetto"))

            idEmail = NTSCInt(dr("em_id"))

            ' The check comes after the other outputs are assigned, so mittente, dataInviata,
            ' oggettoMail and idEmail are already set even when False is returned.
            If messageId.Trim = "" Then
                GestMessaggi("", False, "La mail non possiede il message-id")
                Return False
            End If

            Dim htmlConv As New Utility.HtmlToText
            ' The stored HTML text is converted to plain text for bodyMail. The PDF, by contrast,
            ' is built from the browser's HTML.
            bodyMail = htmlConv.ConvertHtml(NTSCStr(dr("em_testomsg")))

            destinatari = New List(Of String)
            ' With no recipient table, destinatari is an empty list rather than Nothing.
            If Not (dtDestinatari Is Nothing) Then
                For Each drDest In dtDestinatari.Rows
                    destinatari.Add(NTSCStr(drDest("emd_dest")))
                Next
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ' Recupero dei files e della struttura Cartella/File per la gestione degli allegati
    Public Overridable Function ConsoleEmail_GetFiles(ByRef ceXxvmai As NTSXXVMAI, ByRef ceXxvmai_wbEmail As WebBrowser, ByVal mittente As String, ByVal oggetto As String, ByVal dataInviata As String, ByVal destinatari As List(Of String), ByRef pathCartellaFiles As String, ByRef listaAllegatiDest As List(Of String), ByRef pathPdfEmail As String) As Boolean

        ' Gathers attachment paths from the panel labels and the rendered HTML of the message.
        ' ConsoleEmail_EseguiGetFiles then creates the folder, copied files and PDF, whose paths
        ' flow back through the ByRef parameters.
        Try
            Dim strNomeFileAllegato As String = ""
            Dim listaAllegatiOrig As New List(Of String)
            Dim bodyHtml As String

            For Each ctl As Control In ceXxvmai.pnAllegati.Controls
                strNomeFileAllegato = ""

                ' The exact type name is compared, so only controls whose type is named NTSLabel
                ' contribute a Tag.
                If ctl.GetType().Name = "NTSLabel" Then
                    strNomeFileAllegato = CType(ctl, NTSLabel).Tag.ToString()
                End If

                ' Tags whose text before the first colon is "EMAIL" are skipped. A path such as
                ' D:\cache\a.pdf splits to "D" and is kept.
                If strNomeFileAllegato.Trim <> "" And strNomeFileAllegato.Split(":"c)(0) <> "EMAIL" Then
                    listaAllegatiOrig.Add(strNomeFileAllegato)
                End If
            Next

            bodyHtml = ""
            ' The HTML currently shown in the WebBrowser is read as ISO-8859-1 and becomes the
            ' body of the PDF. The Using block disposes the reader.
            Using sr As IO.StreamReader = New IO.StreamReader(ceXxvmai_wbEmail.DocumentStream, System.Text.Encoding.GetEncoding("iso-8859-1"))
                bodyHtml = sr.ReadToEnd()
            End Using

            ' dataInviata arrives as String and CDate turns it back into a Date. The caller passes
            ' a Date, so the value goes through culture-formatted text both ways.
            If Not ConsoleEmail_EseguiGetFiles(mittente, destinatari, oggetto, CDate(dataInviata), listaAllegatiOrig, bodyHtml, pathCartellaFiles, listaAllegatiDest, pathPdfEmail) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function ConsoleEmail_EseguiGetFiles(ByVal mittente As String, ByVal destinatari As List(Of String), ByVal oggettoMail As String, ByVal dataMail As Date, ByVal listaAllegatiOrig As List(Of String), ByVal strHtmlBody As String, ByRef pathCartellaFiles As String, ByRef listaAllegatiDest As List(Of String), ByRef pathPdfEmail As String) As Boolean

        Try
            Dim pathFileDest As String
            Dim pathFileBody As String
            Dim bodyTextAllegato As String

            ' The folder name under oApp.AscDir adds two digits each for day, month, year, hour,
            ' minute and second, so two runs within the same second share one folder.
            pathCartellaFiles = IO.Path.Combine(oApp.AscDir, "Email" & Date.Now.ToString("ddMMyyHHmmss"))
            pathFileDest = ""

            If Not IO.Directory.Exists(pathCartellaFiles) Then
                IO.Directory.CreateDirectory(pathCartellaFiles)
            End If

            listaAllegatiDest = New List(Of String)
            For Each pathAllegato As String In listaAllegatiOrig
                'Copio l'allegato dalla cache al percorso creato in precedenza
                pathFileDest = IO.Path.Combine(pathCartellaFiles, IO.Path.GetFileName(pathAllegato))
                ' Only the file name is kept and copying overwrites, so two attachments with the
                ' same name from different folders leave one file.
                IO.File.Copy(pathAllegato, pathFileDest, True)
                ' A missing copy is reported with the source path and stops the whole archiving
                ' with False.
                If Not IO.File.Exists(pathFileDest) Then
                    GestMessaggi("", False, "Il sistema non è riuscito a copiare l'allegato " & pathAllegato)
                    Return False
                End If

                listaAllegatiDest.Add(pathFileDest)
            Next

            'Creo intestazione per la mail con body convertito
            Dim strDestinatari As String = ""
            For Each strDest As String In destinatari
                ' Recipients are joined with "; ": "x" and "y" become "x; y", and an empty list
                ' gives an empty A: line.
                strDestinatari &= IIf(strDestinatari.Trim = "", "", "; ") & strDest
            Next

            'Salvo il file come html
            bodyTextAllegato = "<div>" & _
                                "<b>Da:</b> " & mittente & "<br>" & _
                                "<b>Inviato:</b> " & dataMail.ToString("dd/MM/yyyy HH:mm:ss") & "<br>" & _
                                "<b>A:</b> " & strDestinatari & "<br>" & _
                                "<b>Oggetto:</b> " & oggettoMail & "<br><br>" & _
                                "</div>" & strHtmlBody
            ' The Da/Inviato/A/Oggetto header block is prepended to the browser HTML, so the PDF
            ' shows the message metadata above the body.
            pathFileBody = IO.Path.Combine(pathCartellaFiles, "body.html")
            ' The file is written in the same ISO-8859-1 encoding used to read the browser stream.
            IO.File.WriteAllText(pathFileBody, bodyTextAllegato, System.Text.Encoding.GetEncoding("iso-8859-1"))

            Dim document As New NTSConvPdf.PdfDocument()
            document.Url = pathFileBody

            Dim output As New NTSConvPdf.PdfOutput()
            pathPdfEmail = IO.Path.Combine(pathCartellaFiles, "body.pdf")
            output.OutputFilePath = pathPdfEmail
            ' Renders body.html into body.pdf in the same folder. pathPdfEmail already holds this
            ' path for the caller.
            NTSConvPdf.PdfConvert.ConvertHtmlToPdf(document, output)

            ' Only the temporary HTML is removed. The copied attachments and body.pdf stay in
            ' pathCartellaFiles for the XML builder and the console.
            CancellazioneFile(pathFileBody)

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

#End Region

#End Region

End Class
