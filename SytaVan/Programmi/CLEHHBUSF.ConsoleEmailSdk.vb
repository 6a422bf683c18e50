' Builds the document-archiving key sets (Utility.ClsBusSalvataggio) for an email shown in the
' console or just sent, and wraps the SDK calls that insert or show archived documents. The
' key-set entry points each pick one email row and hand it to
' ConsoleEmail_EseguiGetInformazioniSalvataggio. That method builds the email's own keys, then the
' keys of the business object the row links to, then those of any linked opportunity. It merges
' them so the linked object wins over the opportunity, which wins over the email.
' ConsoleEmail_Invio chains data gathering, file preparation, key building, XML construction and
' opening the Outlook-interface mask, and any failing step ends the chain. Every method with a Try
' block reports exceptions through GestException and then falls off its end, so Visual Basic
' returns False.
Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD
Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Console - Console Email"

    ''' <summary>
    ''' Only the first row of the "EMAILS" table is used. A missing or empty table gives a message
    ''' and False, and bPerVisualizzazione is passed through unchanged to the key builder.
    ''' </summary>
    Public Overridable Function ConsoleEmail_CreaArrayValoriChiavi(ByRef ceXxvmai As NTSXXVMAI, ByVal bPerVisualizzazione As Boolean, _
                                                                   ByRef oggettoPrincipaleBus As String, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim dtEmail As DataTable

        Try

            'Nella queryview del businessfile, occorre prendere come riferimento il datatable delle email, non quello delle email descritte
            dtEmail = ceXxvmai.dsVmai.Tables("EMAILS")
            If dtEmail Is Nothing OrElse dtEmail.Rows.Count = 0 Then
                GestMessaggi("", False, "Il datatable delle informazioni dell'email risulta essere vuoto")
                Return False
            End If

            If Not ConsoleEmail_EseguiGetInformazioniSalvataggio(dtEmail.Rows(0), bPerVisualizzazione, oggettoPrincipaleBus, informazioniSalvataggio) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Fills three separate key sets from one email row: infoSalvEmail always, infoSalvChiamata for
    ''' whatever object em_tipork links to (contract, call, order, store document or offer all share
    ''' it), and infoSalvOpport when em_codoppo is non-zero. oggettoPrincipaleBus ends as the code
    ''' of the first object that claims it ("ORDINI", "DOC_MAG" or "CRM_OFFERTE"), else "CRM_OPPORT"
    ''' when an opportunity row is found, else "EMAILS".
    ''' </summary>
    Public Overridable Function ConsoleEmail_EseguiGetInformazioniSalvataggio(ByVal r As DataRow, ByVal bPerVisualizzazione As Boolean, _
                                                        ByRef oggettoPrincipaleBus As String, _
                                                        ByRef informazioniSalvataggioFinale As Utility.ClsBusSalvataggio) As Boolean


        Dim infoSalvChiamata As Utility.ClsBusSalvataggio
        Dim infoSalvOpport As Utility.ClsBusSalvataggio
        Dim infoSalvEmail As Utility.ClsBusSalvataggio
        Dim dtButton As DataTable
        Dim dtRButtons As DataTable
        Dim qdatatable As DataTable
        Dim codEstInternoCorrente As String
        Dim infoSalvFinale As Utility.ClsBusSalvataggio

        Try

            ' Set to an empty string so the later .Trim calls never run on a Nothing value passed
            ' in by the caller.
            oggettoPrincipaleBus = ""

            infoSalvChiamata = New Utility.ClsBusSalvataggio
            infoSalvOpport = New Utility.ClsBusSalvataggio
            infoSalvEmail = New Utility.ClsBusSalvataggio

            ' Any failure in building the email's own keys aborts the whole method, because the
            ' email set is the base every other set is merged onto.
            If Not Me.ConsoleEmail_CreaArrayValoriChiavi(infoSalvEmail, NTSCStr(r("codditt")), NTSCStr(r("em_idmsgest"))) Then
                Return False
            End If

            ' A blank em_tipork means no linked object, so control goes straight to the
            ' opportunity check.
            If NTSCStr(r("em_tipork")).Trim <> "" Then

                codEstInternoCorrente = NTSCStr(r("em_tipork")).ToUpper

                Select Case codEstInternoCorrente

                    ' This branch returns True before the opportunity check and before any output
                    ' is assigned. The caller's key set stays as it passed it, and
                    ' oggettoPrincipaleBus stays empty.
                    Case "@"

                        'Viene selezionato il risultato di una ricerca email in outlook semplificato, e non ci sono informazioni necessarie sul 
                        'salvataggio dell'email. Esce senza aggiungere informazioni
                        Return True

                    Case "§"

                        'Contratto di assistenza legato all'email
                        oggettoPrincipaleBus = ""
                        ' The contract header and its rows are both read by em_numcontr. Keys are
                        ' built only when the header has at least one row, and the rows table is
                        ' passed as read.
                        dtButton = ocldHhBusF.CS_Contratto(NTSCStr(r("codditt")), NTSCInt(r("em_numcontr")))
                        dtRButtons = ocldHhBusF.CS_Righe_Contratto(NTSCStr(r("codditt")), NTSCInt(r("em_numcontr")))
                        If Not dtButton Is Nothing AndAlso dtButton.Rows.Count > 0 Then
                            If Not CS_GestContratti_CreaArrayValoriChiavi(infoSalvChiamata, dtButton.Rows(0), dtRButtons) Then Return False
                        End If

                    ' Like the contract branch, this leaves oggettoPrincipaleBus empty, so a
                    ' linked opportunity or the "EMAILS" fallback becomes the main object, while
                    ' the call keys still win the merge.
                    Case "*"

                        'Chiamata legata all'email
                        oggettoPrincipaleBus = ""
                        qdatatable = ocldHhBusF.CS_Chiamata(NTSCStr(r("codditt")), NTSCInt(r("em_codchia")))
                        If Not qdatatable Is Nothing AndAlso qdatatable.Rows.Count > 0 Then
                            If Not CS_GestChiamate_CreaArrayValoriChiavi(infoSalvChiamata, qdatatable.Rows(0)) Then Return False
                        End If

                    Case Else
                        'Vengono utilizzati i codici interni del businessfile, e nella codifica interna si verifica qual'è l'oggetto a cui è legata 
                        'l'email

                        Dim bOrdine As Boolean = False
                        Dim bDocMag As Boolean = False
                        Dim bOfferta As Boolean = False

                        Dim objElencoCodificaInternaOggetti As GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
                        ' For any other em_tipork the business file's internal coding gives the
                        ' list of object kinds that use that code. A failed lookup ends the method
                        ' with False.
                        If Not objSdk.TrovaCodInternaOggettoByTipologiaOggetto(NTSCStr(r("em_tipork")).ToUpper, objElencoCodificaInternaOggetti) Then Return False

                        ' The loop stops at the first element whose CodOggetto matches one of the
                        ' three kinds, so the collection's order decides. For example, codes "X",
                        ' "DOC_MAG", "ORDINI" set only bDocMag. If nothing matches, no flag is
                        ' set, nothing linked is loaded and oggettoPrincipaleBus stays empty.
                        For i As Integer = 0 To objElencoCodificaInternaOggetti.Count - 1
                            If objElencoCodificaInternaOggetti(i).CodOggetto.ToUpper = "ORDINI" Then               'Per l'ordine associato
                                bOrdine = True
                                Exit For
                            ElseIf objElencoCodificaInternaOggetti(i).CodOggetto.ToUpper = "DOC_MAG" Then         'Per il doc. mag.
                                bDocMag = True
                                Exit For
                            ElseIf objElencoCodificaInternaOggetti(i).CodOggetto.ToUpper = "CRM_OFFERTE" Then     'Per l'offerta CRM
                                bOfferta = True
                                Exit For
                            End If
                        Next

                        Dim dtOrdini_det As DataTable = Nothing
                        Dim dtOrdini_tes As DataTable = Nothing

                        If bOrdine Then

                            'Info dell'ordine

                            oggettoPrincipaleBus = "ORDINI"
                            ' Header and rows are read with the same five keys taken from the
                            ' email row: company, em_tipork, em_anno, em_serie and em_numord.
                            dtOrdini_tes = ocldHhBusF.Ordini_GetTesta(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))
                            dtOrdini_det = ocldHhBusF.Ordini_GetRighe(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))

                            'Vengono cambiati i prefissi, e i numeri ordine, così la get info salvataggio ordini ritorna totali nuovi campi indicizzazione
                            If Not CambiaPrefissoCampiDatatable(dtOrdini_tes, "TESTORD", "TESTA", "td_", "et_") Then Return False
                            If Not CambiaPrefissoCampiDatatable(dtOrdini_det, "MOVORD", "CORPO", "mo_", "ec_") Then Return False
                            ' This rename must follow the prefix change: "td_numord" has just
                            ' become "et_numord" and now becomes "et_numdoc". Run earlier,
                            ' Columns("et_numord") would be Nothing and the rename would throw.
                            dtOrdini_tes.Columns("et_numord").ColumnName = "et_numdoc"
                            dtOrdini_det.Columns("ec_numord").ColumnName = "ec_numdoc"

                            If Not Ordini_CreaArrayValoriChiavi(bPerVisualizzazione, dtOrdini_tes, dtOrdini_det, infoSalvChiamata) Then Return False

                        ElseIf bDocMag Then

                            ' True selects the header-only path for the codes listed below. The
                            ' match is case-sensitive on the raw em_tipork, unlike the upper-cased
                            ' value used for the lookup.
                            Dim bSoltantoDocMag As Boolean = False

                            'Info del documento di magazzino associato
                            oggettoPrincipaleBus = "DOC_MAG"
                            Dim dtDocMag_det As DataTable
                            Dim dtDocMag_tes As DataTable

                            Select Case NTSCStr(r("em_tipork"))

                                'Documenti NON fatturati legati
                                'Casi eccezionali

                                Case "(", "£", "D", "K", "P"
                                    bSoltantoDocMag = True
                                    Exit Select
                            End Select

                            'Documenti fatturati
                            If Not bSoltantoDocMag Then
                                ' Unlike orders, the store-document tables are only re-prefixed
                                ' (tm_ to et_, mm_ to ec_), with no number column rename.
                                dtDocMag_tes = ocldHhBusF.DocMag_GetTesta(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))
                                dtDocMag_det = ocldHhBusF.DocMag_GetRighe(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))

                                'Vengono cambiati i prefissi, e i numeri ordine, così la get info salvataggio ordini ritorna totali nuovi campi indicizzazione
                                If Not CambiaPrefissoCampiDatatable(dtDocMag_tes, "TESTMAG", "TESTA", "tm_", "et_") Then Return False
                                If Not CambiaPrefissoCampiDatatable(dtDocMag_det, "MOVMAG", "CORPO", "mm_", "ec_") Then Return False

                                If Not DocMag_CreaArrayValoriChiavi(bPerVisualizzazione, dtDocMag_tes, dtDocMag_det, infoSalvChiamata) Then Return False

                            Else

                                ' Only the header is read, and only its first row is passed on.
                                ' With no header row, Rows(0) throws, so the method ends in the
                                ' handler and returns False.
                                dtDocMag_tes = ocldHhBusF.DocMag_GetTesta(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")))

                                If Not FattDifferita_CreaArrayValoriChiavi(bPerVisualizzazione, infoSalvChiamata, dtDocMag_tes.Rows(0)) Then Return False

                            End If

                        ElseIf bOfferta Then

                            ' Offers add em_vers to the five usual keys. Their tables are renamed
                            ' from TESTOFF/MOVOFF with the same td_ and mo_ prefixes as orders,
                            ' followed by the same numord-to-numdoc rename.
                            oggettoPrincipaleBus = "CRM_OFFERTE"
                            dtOrdini_tes = ocldHhBusF.CRM_Offerte_GetTesta(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")), NTSCInt(r("em_vers")))
                            dtOrdini_det = ocldHhBusF.CRM_Offerte_GetRighe(NTSCStr(r("codditt")), NTSCStr(r("em_tipork")), NTSCInt(r("em_anno")), NTSCStr(r("em_serie")), NTSCInt(r("em_numord")), NTSCInt(r("em_vers")))

                            'Vengono cambiati i prefissi, e i numeri ordine, così la get info salvataggio ordini ritorna totali nuovi campi indicizzazione
                            If Not CambiaPrefissoCampiDatatable(dtOrdini_tes, "TESTOFF", "TESTA", "td_", "et_") Then Return False
                            If Not CambiaPrefissoCampiDatatable(dtOrdini_det, "MOVOFF", "CORPO", "mo_", "ec_") Then Return False
                            dtOrdini_tes.Columns("et_numord").ColumnName = "et_numdoc"
                            dtOrdini_det.Columns("ec_numord").ColumnName = "ec_numdoc"

                            If Not CRM_Offerte_CreaArrayValoriChiavi(bPerVisualizzazione, dtOrdini_tes, dtOrdini_det, infoSalvChiamata) Then Return False

                        End If

                End Select

            End If


            'Info dell'opportunità legata all'email
            If NTSCInt(r("em_codoppo")) <> 0 Then

                ' Reached for every em_tipork except "@", so an email can carry both a linked
                ' object and an opportunity.
                Dim qdatatable2 As DataTable

                'Info Opportunità
                qdatatable2 = ocldHhBusF.CRM_Opportunita(NTSCStr(r("codditt")), NTSCInt(r("em_codoppo")))
                If Not qdatatable2 Is Nothing AndAlso qdatatable2.Rows.Count > 0 Then
                    ' The opportunity becomes the main object only when no linked object claimed
                    ' it first, which is also the case for contracts and calls.
                    If oggettoPrincipaleBus.Trim = "" Then
                        oggettoPrincipaleBus = "CRM_OPPORT"
                    End If
                    ' The opportunity keys come from the opportunity row itself (company,
                    ' op_codoppo, op_codlead, op_codart), not from the email row.
                    If Not CRM_Opportunita_CreaArrayValoriChiavi(infoSalvOpport, True, NTSCStr(qdatatable2.Rows(0)("codditt")), _
                                                                         NTSCInt(qdatatable2.Rows(0)("op_codoppo")), _
                                                                         NTSCInt(qdatatable2.Rows(0)("op_codlead")), _
                                                                         NTSCStr(qdatatable2.Rows(0)("op_codart")), Nothing) Then Return False
                End If

            End If

            ' Fallback when neither a linked order, document or offer nor an opportunity row set a
            ' main object.
            If oggettoPrincipaleBus.Trim = "" Then
                oggettoPrincipaleBus = "EMAILS"
            End If


            'Verifica delle prorità e dei merge
            'Successivamente verranno visualizzate le pagine dei docarch dell'oggetto principale (email - sempre presente)
            infoSalvFinale = infoSalvEmail

            'Merge delle info dell'opportunità se presente
            If infoSalvOpport.ListaInfoSalvataggio IsNot Nothing Then
                ' A set whose ListaInfoSalvataggio is still Nothing counts as not filled. The
                ' first argument is the set kept afterwards, so the opportunity set absorbs the
                ' email keys.
                Utility.ClsBusSalvataggio.MergeBusSalvataggio(infoSalvOpport, infoSalvEmail, True)
                infoSalvFinale = infoSalvOpport
            End If

            'Priorità a info chiamata/contratto/documento se presente
            If infoSalvChiamata.ListaInfoSalvataggio IsNot Nothing Then
                ' The linked-object set absorbs whatever infoSalvFinale holds at this point. For
                ' example, with email, opportunity and call all present, the call set ends holding
                ' the opportunity keys, which already hold the email keys. With only email and
                ' call, the call set absorbs the email keys directly.
                Utility.ClsBusSalvataggio.MergeBusSalvataggio(infoSalvChiamata, infoSalvFinale, True)
                infoSalvFinale = infoSalvChiamata
            End If

            ' Assigned only on this success path, so on any earlier False the caller's variable
            ' keeps its previous object.
            informazioniSalvataggioFinale = infoSalvFinale

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Requires an open business file. A new key set replaces whatever the caller passed in, and
    ''' its ListaInfoSalvataggio is filled from the current database name, company code and external
    ''' message id.
    ''' </summary>
    Public Overridable Function ConsoleEmail_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal codditt As String, ByVal messageId As String) As Boolean

        Try

            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            If Not CLEHHCRAR.ConsoleEmail_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome, _
                                                                     codditt, messageId, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Precondition for console-email events: an open business file and an entity with a shared
    ''' dataset holding an "EMAILS" or an "EMAILSI" table. The check fails only when both tables are
    ''' missing.
    ''' </summary>
    Public Overridable Function ConsoleEmail_TestEventiBusinessFilePossibili() As Boolean

        Dim myEntity As CLEXXCMAI = Nothing

        Try

            If Not Test_BusinessFile() Then Return False

            myEntity = CType(Entity, CLEXXCMAI)

            If myEntity.dsShared Is Nothing OrElse (myEntity.dsShared.Tables("EMAILS") Is Nothing And myEntity.dsShared.Tables("EMAILSI") Is Nothing) Then
                GestMessaggi("", False, "Occorre posizionarsi sopra una email")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Archives a sent email. Each step feeds the next through ByRef variables, and the first step
    ''' that returns False ends the chain.
    ''' </summary>
    Public Overridable Function ConsoleEmail_Invio(ByVal strHtml As String, ByVal arAllegati As ArrayList) As Boolean

        Dim infoSalvEmails As Utility.ClsBusSalvataggio = Nothing
        Dim myEntity As CLEXXWMAI = Nothing
        Dim arrayATT As List(Of String) = Nothing
        Dim strPath As String = ""
        Dim strTestoHTML As String = ""
        Dim strDestinatari As String = ""
        Dim lstDestinatari As List(Of String) = Nothing
        Dim dataMsg As Date = #1/1/1900#
        Dim strOggetto As String = ""
        Dim bSenzaAllegati As Boolean = False
        Dim strCorpoTesto As String = ""
        Dim strCorpoTestoRtf As String = ""
        Dim strXmlParameter As String = ""
        Dim objClsOL As UtilityOutlook.OutlookIntegrazione = Nothing
        Dim codditt As String = ""
        Dim nViewMode As Integer = 0

        Try

            ' When archiving of sent emails is disabled this counts as success, and nothing is
            ' archived.
            If bDisabilitaArchMailInviate Then Return True

            myEntity = CType(Entity, CLEXXWMAI)

            ' Any one of the three module switches being off returns False without a message.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Or Not IsModuloArchiviazioneEmailAbilitato Then Return False

            ' Fills recipients, date, subject, view mode, the no-attachment flag and the plain and
            ' RTF body from the EMAILS and EMAILDES tables of the shared dataset.
            If Not Me.ConsoleEmail_GetDati(myEntity.dsShared.Tables("EMAILS"), myEntity.dsShared.Tables("EMAILDES"), strDestinatari, lstDestinatari, dataMsg, strOggetto, nViewMode, bSenzaAllegati, strCorpoTesto, strCorpoTestoRtf) Then Return False

            ' The company comes from the first EMAILS row, so an empty table would throw here and
            ' end in the handler.
            codditt = NTSCStr(myEntity.dsShared.Tables("EMAILS").Rows(0)("codditt"))

            Dim collAttachments As List(Of String) = New List(Of String)
            ' Each attachment entry is converted with CStr into a typed list.
            For i As Integer = 0 To arAllegati.Count - 1
                collAttachments.Add(CStr(arAllegati(i)))
            Next

            ' Produces strTestoHTML and strPath, which the XML step below needs, from recipients,
            ' body, date, attachments and the HTML passed in.
            If Not Me.ConsoleEmail_EseguiGetFiles(strDestinatari, lstDestinatari, strCorpoTesto, dataMsg, collAttachments, strHtml, strTestoHTML, arrayATT, strPath) Then Return False

            ' The main-object code returned by the key builder is written into strXmlParameter,
            ' the same variable the XML construction step then receives.
            If Not Me.ConsoleEmail_Invio_CreaArrayValoriChiavi(myEntity.dsShared.Tables("EMAILS"), strXmlParameter, infoSalvEmails) Then Return False

            'COSTRUISCE OGGETTO XML PER TRASFERIRE PARAMETRI E DATI AI THREAD
            If Not Me.Email_CostruzioneXmlPerArchiviazioneTramiteInterfacciaOutlook(codditt, strTestoHTML, strPath, strDestinatari, lstDestinatari, dataMsg, strOggetto, bSenzaAllegati, strCorpoTesto, strCorpoTestoRtf, infoSalvEmails, strXmlParameter, objClsOL) Then Return False

            ' Must follow the XML step, which creates objClsOL. nViewMode is the value read by
            ' ConsoleEmail_GetDati.
            If Not Me.Email_AperturaMascheraPerArchiviazioneTramiteInterfacciaOutlook(objClsOL, nViewMode) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Always builds keys with bPerVisualizzazione False, because the email was sent rather than
    ''' opened for display.
    ''' </summary>
    Public Overridable Function ConsoleEmail_Invio_CreaArrayValoriChiavi(ByVal dtMail As DataTable, ByRef oggettoPrincipaleBus As String, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim rwMail() As DataRow

        Try

            If dtMail Is Nothing OrElse dtMail.Rows.Count = 0 Then
                GestMessaggi("", False, "Il datatable delle informazioni dell'email inviata risulta essere vuoto")
                Return False
            End If

            ' The first row with a non-empty external message id is used, because the email key
            ' set is built from that id.
            rwMail = dtMail.Select("em_idmsgest<>''")
            If rwMail Is Nothing OrElse rwMail.Length = 0 Then
                GestMessaggi("", False, "Il datatable delle informazioni dell'email inviata non contiene il message-id")
                Return False
            End If

            If Not Me.ConsoleEmail_EseguiGetInformazioniSalvataggio(rwMail(0), False, oggettoPrincipaleBus, informazioniSalvataggio) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "SDK Archiviazione Documenti"

    ''' <summary>
    ''' Returns True when the business file is not open, or when tipoOggetto appears in the
    ''' semicolon-separated setting TNET_VisMsgBusFileArchManualeDopoNuovo of the given module.
    ''' Otherwise it returns False, including when the SDK object or the integration module is
    ''' unavailable.
    ''' </summary>
    Public Overridable Function VisualizzaMsgArchManualeDopoNuovo(ByVal nomeModuloBus As String, _
                                                        ByVal tipoOggetto As String) As Boolean
        Dim arListaEstInt() As String = Nothing
        Dim nCont As Integer = 0
        Dim bCorretto As Boolean = False

        Try

            'Verifica se risulta aperto il businessfile. Se non risulta aperto, esce senza visualizzare il messaggio
            If Not Test_BusinessFile() Then Return True

            If Not IstanziaOggettoSdk() Then Return False

            'Verifica se il modulo di integrazione è abilitato
            If Not IsModuloIntegrazioneAbilitato Then Return False

            'Si carica in un array monodimensionale la lista delle tipologie di oggetto per cui archiviare le info. Se l'array è vuoto, esce senza 
            'archiviare informazioni
            arListaEstInt = Split(ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_VisMsgBusFileArchManualeDopoNuovo", " ", " ", ""), ";")

            ' Each list entry is trimmed and upper-cased, but tipoOggetto is only upper-cased. For
            ' example, a setting of "ORDINI; DOC_MAG" with "doc_mag" matches through " DOC_MAG".
            For nCont = 0 To arListaEstInt.Length - 1
                If arListaEstInt(nCont).Trim.ToUpper = tipoOggetto.ToUpper Then
                    bCorretto = True
                    Exit For
                End If
            Next

            If Not bCorretto Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try


    End Function

    ''' <summary>
    ''' Reads six yes/no display settings of the given module into the ByRef flags.
    ''' </summary>
    Public Overridable Function VisualizzazioneForzataDocAltriElementi(ByVal nomeModuloBus As String, _
                                        ByRef bViewDocClienti As Boolean, ByRef bViewDocArticoli As Boolean, ByRef bViewDocCommesse As Boolean, _
                                        ByRef bViewDocLeadSpecifico As Boolean, ByRef bViewDocAllLeadsCliente As Boolean, ByRef bViewDocCentri As Boolean) As Boolean

        Dim strImpostazioneWpp As String = " "


        Try

            'IMPOSTAZIONI INIZIALI
            bViewDocClienti = False
            bViewDocArticoli = False
            bViewDocCommesse = False
            bViewDocLeadSpecifico = False
            bViewDocCentri = False
            bViewDocAllLeadsCliente = False


            'Verifica se risulta aperto il businessfile. Se non risulta aperto, esce senza esquire la verifica
            If Not Test_BusinessFile() Then Return True

            If Not IstanziaOggettoSdk() Then Return False

            'Verifica se il modulo di integrazione è abilitato
            If Not IsModuloIntegrazioneAbilitato Then Return False

            'Lettura posizione per posizione dei valori impostati sul file di configurazione
            strImpostazioneWpp = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocClienti", " ", " ", "")
            ' Only "S" in either case counts as yes. The value is not trimmed, so " S" or an empty
            ' setting gives False.
            bViewDocClienti = (strImpostazioneWpp.ToUpper = "S")

            strImpostazioneWpp = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocArticoli", " ", " ", "")
            bViewDocArticoli = (strImpostazioneWpp.ToUpper = "S")

            strImpostazioneWpp = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocCommesse", " ", " ", "")
            bViewDocCommesse = (strImpostazioneWpp.ToUpper = "S")

            strImpostazioneWpp = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocCentri", " ", " ", "")
            bViewDocCentri = (strImpostazioneWpp.ToUpper = "S")

            strImpostazioneWpp = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocLeads", " ", " ", "")
            bViewDocLeadSpecifico = (strImpostazioneWpp.ToUpper = "S")

            strImpostazioneWpp = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocAllLeadsCliente", " ", " ", "")
            bViewDocAllLeadsCliente = (strImpostazioneWpp.ToUpper = "S")

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function InserimentoDaSdk(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, _
                                                ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        ' Same as the overload below, with no data row for mapping.
        Return Me.InserimentoDaSdk(oggetto, tipoOggetto, serie, registro, Nothing, informazioniSalvataggio)

    End Function

    ''' <summary>
    ''' Fills the identity part of the key set from the current user, database name and company,
    ''' then runs the SDK indexing.
    ''' </summary>
    Public Overridable Function InserimentoDaSdk(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, _
                                                        ByVal dataRowPerMappatura As DataRow, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim strErrori As String = ""
        Dim nHandleForm As Integer = 0

        Try

            'Verifica se il modulo di integrazione è abilitato
            If Not Me.IsModuloIntegrazioneAbilitato Then Return False

            ' The calling form's handle is passed as an integer, with 0 when there is no calling
            ' form.
            If Me.FormChiamante Is Nothing Then
                nHandleForm = 0
            Else
                nHandleForm = Me.FormChiamante.Handle.ToInt32
            End If

            If Not EseguiInserimentoDaSdk(Me.objSdk, oApp.User.Nome, CType(oApp.Db, CLA__DBAS).Nome, _
                                            Me.Entity.strDittaCorrente, oggetto, tipoOggetto, serie, registro, dataRowPerMappatura, informazioniSalvataggio, _
                                            nHandleForm, strErrori) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' informazioniSalvataggio must already exist, because its properties are set directly. The
    ''' field copies must precede SDKIndicizzazione, which receives the whole object, and
    ''' Provenienza is always set to clsNessuna.
    ''' </summary>
    Public Overridable Function EseguiInserimentoDaSdk(ByVal objSdk As IntegrazioneSdk.ClsIntegrazioneSdk, _
                                                       ByVal utenteBusiness As String, ByVal codAziendaBusiness As String, ByVal dittaBusiness As String, _
                                                        ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, _
                                                        ByVal dataRowPerMappatura As DataRow, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, _
                                                        ByVal handleForm As Integer, ByRef strErrori As String) As Boolean

        Try
            informazioniSalvataggio.UtenteBUS = utenteBusiness
            informazioniSalvataggio.AziendaBus = codAziendaBusiness
            informazioniSalvataggio.DittaBUS = dittaBusiness
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.DataRowMappatura = dataRowPerMappatura
            informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.clsNessuna

            If Not objSdk.SDKIndicizzazione(informazioniSalvataggio, strErrori) Then
                ' A generic error text is used only when the SDK returned none and no error
                ' messages are already recorded. The message is then shown in either case and the
                ' method returns False.
                If String.IsNullOrEmpty(strErrori) AndAlso Me.GetListaMessaggiErrore.Count = 0 Then
                    strErrori = "Errore in fase di archiviazione documenti"
                End If
                GestMessaggi("", True, strErrori)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function VisualizzazioneDaSdk(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, _
                                                        ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        ' Same as the overload below, with no data row for mapping.
        Return Me.VisualizzazioneDaSdk(oggetto, tipoOggetto, serie, registro, Nothing, informazioniSalvataggio)

    End Function

    Public Overridable Function VisualizzazioneDaSdk(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, _
                                                                        ByVal dataRowPerMappatura As DataRow, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        ' Inserts the entity's current company (strDittaCorrente) before serie and forwards to the
        ' overload that takes the company explicitly.
        Return Me.VisualizzazioneDaSdk(oggetto, tipoOggetto, Me.Entity.strDittaCorrente, serie, registro, dataRowPerMappatura, informazioniSalvataggio)

    End Function

#End Region

End Class
