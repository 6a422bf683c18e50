' Checks a deferred invoice against a linked incoming electronic invoice, and drives its
' archiving, viewing, barcode printing, deletion and automatic saving through the base class's
' document SDK. Each SDK operation first builds a ClsBusSalvataggio key set from one document row
' with FattDifferita_CreaArrayValoriChiavi. That method gathers linked delivery documents,
' articles, job orders, cost centres and leads, and the key set is then passed with "DOC_MAG", the
' document type, the series and "*". Toolbar actions also require
' FattDifferita_TestEventiBusinessFilePossibili, which needs rows in the FADI table of the
' CLEVEFADI entity. Batch saving turns off the SDK's post-save folder checks for its whole run and
' turns them back on in a Finally block.
Imports System.IO
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CL
Imports SytaVan.CLN_BENE
Imports SytaVan.CLN_BENE_CA
Imports SytaVan.CLN_BENE_GE
Imports SytaVan.CLN_COSERV
Imports SytaVan.CLN_STAT_CF
Imports SytaVan.CLN_PDCO
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.Utils
Imports Microsoft.Win32
Imports DevExpress.XtraBars

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "1. Dichiarazioni"

    '-------------------------------------------------------------------
    ' Dichiarazioni
    '-------------------------------------------------------------------

    '1.2Dichiarazione Oggetto Sdk documentale

#End Region

#Region "3. Metodi override della classe base"

    '-000222- 27/01/2014
    Public Overridable Function FattDiffInterattiva_ControlliFattElettrPass(dtTestMag As DataTable, nomeFattElettrPass As String, idSdi As String, ByRef strErrori As String) As Boolean

        ' Starts as False, so every Exit Function after a failed check, and the Catch, reports
        ' failure. True is set only when no linked invoice is found or every check passes, and
        ' callers read the reason for a False from strErrori.
        FattDiffInterattiva_ControlliFattElettrPass = False
        Dim bOk As Boolean = False

        Dim conto As Integer
        Dim datiFattura As Object = Nothing

        Dim totaleFattura As Decimal = 0

        Dim fileOriginaleXml() As Byte = Nothing
        Dim versione As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.FattElettr_1_2

        Dim dVociBollo As Decimal = 0
        Dim dtN As New DataTable
        Dim totaleDocumento As Decimal = 0

        Try
            ' Only the first row of dtTestMag is used. An empty table throws here, and the Catch
            ' returns False with the exception text.
            Dim myRow As DataRow = dtTestMag.Rows(0)
            'leggo il documento originario
            Dim codditt As String = NTSCStr(myRow("codditt"))
            Dim anno As Short = NTSCInt(myRow("tm_anno"))
            Dim tipodoc As String = NTSCStr(myRow("tm_tipork"))
            Dim serie As String = NTSCStr(myRow("tm_serie"))
            ' Two early exits return True: when DocMag_IsLegataConFattElettrPassiva returns False,
            ' and when it leaves bOk False. Only a document with both True goes on to the checks,
            ' and nomeFattElettrPass and idSdi then identify the archived XML.
            Dim numdoc As Integer = NTSCInt(myRow("tm_numdoc"))

            'se non è legato ad una fattura elettronicaPassiva ... finisce qui
            If Not DocMag_IsLegataConFattElettrPassiva(codditt, anno, tipodoc, serie, numdoc, nomeFattElettrPass, idSdi, bOk) Then FattDiffInterattiva_ControlliFattElettrPass = True : Exit Function

            'se il documento risulta legato ad una fattura elettronica fornitore
            'eseguo/recupero la simulazione del castello iva
            If Not bOk Then FattDiffInterattiva_ControlliFattElettrPass = True : Exit Function 'ovviamente è OK

            ' datiFattura is typed Object, so every member read below, such as
            ' FatturaElettronicaBody(0), is resolved at run time. A missing element throws into
            ' the Catch, and only the first invoice body is ever read.
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattElettrPass, idSdi, datiFattura, fileOriginaleXml, versione, strErrori) Then FattDiffInterattiva_ControlliFattElettrPass = False : Exit Function

            Dim ctrlIva As New ClsControlliIvaFattElettr

            totaleDocumento = NTSCDec(myRow("tm_totdoc"))

            ' Holds the document's own VAT breakdown, one row per used slot. The rate comes from
            ' the VAT code table so the slot can be set against the XML summary lines, which carry
            ' rates rather than codes.
            Dim dtImporti As New DataTable
            dtImporti.Columns.Add(New DataColumn("codiceIva", GetType(Short)))
            dtImporti.Columns.Add(New DataColumn("aliquota", GetType(Decimal)))
            dtImporti.Columns.Add(New DataColumn("imponibile", GetType(Decimal)))
            Dim i As Integer

            ' The header has eight VAT slots, tm_codiva_1..8, with taxable amounts in
            ' tm_imponib_1..8. A code of zero marks an unused slot and is skipped.
            For i = 1 To 8
                Dim codiva As Short = NTSCInt(myRow("tm_codiva_" & i.ToString))

                Dim oldAliq As String = ""

                If codiva = 0 Then Continue For

                ' The row is created before the rate lookup but added only at the end. A code not
                ' found in TABCIVA therefore drops that slot, and its amount never reaches
                ' ctrlIva.
                Dim myNewRow As DataRow = dtImporti.NewRow
                myNewRow("codiceIva") = codiva
                myNewRow("imponibile") = myRow("tm_imponib_" & i.ToString)

                ' dtN is reused on every pass and receives the TABCIVA record for the current
                ' code. tb_aliq in its first row gives the rate.
                If Not oApp.oMenu.ValCodiceDb(NTSCStr(codiva), codditt, "TABCIVA", "N", oldAliq, dtN, "", "", "") Then Continue For
                If dtN Is Nothing OrElse dtN.Rows.Count <= 0 Then Continue For

                myNewRow("aliquota") = NTSCDec(dtN.Rows(0)("tb_aliq"))

                dtImporti.Rows.Add(myNewRow)
            Next

            Dim dr As DataRow
            For Each dr In dtImporti.Rows
                ' Document amounts go in the third AddImponibile argument with 0 in the second,
                ' the reverse of the XML lines below. This keeps the two sources apart inside
                ' ctrlIva for the coherence check.
                ctrlIva.AddImponibile(NTSCDec(dr("aliquota")), 0, NTSCDec(dr("imponibile")))
            Next

            'inserimento delle voci di bollo
            If datiFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento IsNot Nothing AndAlso _
               datiFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiBollo IsNot Nothing Then
                ' Stamp duty from DatiBollo is read only when both DatiGeneraliDocumento and
                ' DatiBollo exist; otherwise 0 is passed to CheckCoerenzaAliquote.
                dVociBollo = NTSCDec(datiFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo)
            End If

            ' Each DatiRiepilogo summary line contributes its rate and taxable amount.
            For Each vr As Object In datiFattura.FatturaElettronicaBody(0).DatiBeniServizi.DatiRiepilogo

                ctrlIva.AddImponibile(vr.AliquotaIVA, vr.ImponibileImporto, 0)
            Next

            'aggiunti interi documento
            If Not ctrlIva.CheckCoerenzaAliquote(dVociBollo, strErrori) Then Exit Function

            ' A False from CheckCoerenzaAliquote has already exited with its own text in
            ' strErrori. A True can still leave discrepancies there, so any non-blank text counts
            ' as failure and gets a header saying the document has a linked e-invoice.
            If strErrori.Trim <> "" Then
                strErrori = "ATTENZIONE: il documento risulta avere una fattura elettronica collegata" & vbCrLf & _
                "Risultano le seguenti discrepanze tra il castello iva del documento Business e della fattura elettronica" & vbCrLf & vbCrLf & _
                strErrori
                Exit Function
            End If

            'controllo il totale fattura
            If datiFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified Then
                ' The declared ImportoTotaleDocumento is used when the XML flags it as specified;
                ' otherwise the total is rebuilt from the summary lines.
                totaleFattura = datiFattura.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
            Else
                For Each vr As Object In datiFattura.FatturaElettronicaBody(0).DatiBeniServizi.DatiRiepilogo
                    ' Example: summaries of 100 + 22 tax and 50 + 5 tax give 177. SpeseAccessorie
                    ' is added only when flagged as specified.
                    totaleFattura += (vr.ImponibileImporto + vr.Imposta)
                    If vr.SpeseAccessorieSpecified Then totaleFattura += vr.SpeseAccessorie
                Next
            End If

            ' A lookup that succeeds but yields account 0 is treated the same as a failed lookup.
            If Not FattElettrPassive_GetConto(nomeFattElettrPass, idSdi, conto) OrElse conto = 0 Then
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & _
                "Non è possibile recuperare il conto fornitore associato al documento XML"
                Exit Function
            End If


            ' The XML supplier account must equal either tm_conto or tm_contfatt. For example,
            ' conto 4001 passes when tm_conto is 4001, even if tm_contfatt differs.
            If Not conto = NTSCInt(myRow("tm_conto")) And Not conto = NTSCInt(myRow("tm_contfatt")) Then
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & _
                            "Il conto fornitore associato al documento XML non è congruo con il conto fornitore di questo documento (" & conto.ToString & ")"
                Exit Function
            End If

            ' Exact Decimal comparison with no tolerance, so 177.00 against 177.01 fails.
            If Not totaleDocumento = totaleFattura Then
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & _
                            "L'importo del documento differito: " & totaleDocumento & "€ è diverso dal totale della fattura eletronica: " & totaleFattura & "€"
                Exit Function
            End If

            FattDiffInterattiva_ControlliFattElettrPass = True

        Catch ex As Exception
            ' The full exception text becomes the message, and the function returns False.
            strErrori = ex.ToString
        End Try
    End Function

    '-003362- 19/12/2014
    Public Overridable Sub FattDifferita_ArchiviazioneDaToolbar(drCorrente As DataRow)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            ' Archiving needs both the integration and the archive module. Or evaluates both
            ' properties before deciding.
            If Not Me.IsModuloIntegrazioneAbilitato Or
                      Not Me.IsModuloArchiviazioneAbilitato Then Exit Sub

            If Not Me.FattDifferita_TestEventiBusinessFilePossibili Then Exit Sub

            ' False builds the keys for saving rather than viewing, so the forced-view options for
            ' BSVEFADI are not read and every view flag stays False.
            If Not Me.FattDifferita_CreaArrayValoriChiavi(False, informazioniSalvataggio, drCorrente) Then Exit Sub

            ' The same "DOC_MAG", type, series and "*" arguments are used by the viewing and
            ' automatic archiving calls in this class.
            Me.InserimentoDaSdk("DOC_MAG",
                                NTSCStr(drCorrente("tm_tipork")),
                                NTSCStr(drCorrente("tm_serie")),
                                "*",
                                informazioniSalvataggio)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    '-003362- 19/12/2014
    Public Overridable Sub FattDifferita_VisualizzazioneDaToolbar(drCorrente As DataRow)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            ' Viewing needs only the integration module, unlike archiving and deletion.
            If Not Me.IsModuloIntegrazioneAbilitato Then Exit Sub

            If Not Me.FattDifferita_TestEventiBusinessFilePossibili Then Exit Sub

            ' True makes the key builder read the BSVEFADI forced-view options. These can widen
            ' the view to leads reached through appointments or letters.
            If Not Me.FattDifferita_CreaArrayValoriChiavi(True, informazioniSalvataggio, drCorrente) Then Exit Sub

            Me.VisualizzazioneDaSdk("DOC_MAG",
                                    NTSCStr(drCorrente("tm_tipork")),
                                    NTSCStr(drCorrente("tm_serie")),
                                    "*",
                                    informazioniSalvataggio)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    '-003362- 24/12/2013
    Public Overridable Sub FattDifferita_StampaBarcodeDaToolbar(drCorrente As DataRow)

        Dim keyDoc As String = ""
        Dim strInfoBarcode As String = ""
        Dim strNomeOggetto As String = ""
        Dim listaDescrioniOggetti As GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim strErrori As String = ""

        Try
            If Not Me.IsModuloIntegrazioneAbilitato Then Exit Sub '-001380-

            If Not Me.FattDifferita_TestEventiBusinessFilePossibili Then Exit Sub

            ' Looks up the SDK's internal object description for this document type. A False
            ' result stops printing without any message.
            If Not Me.objSdk.TrovaCodInternaOggetto("DOC_MAG", NTSCStr(drCorrente("tm_tipork")), listaDescrioniOggetti) Then
                Exit Sub
            End If

            If listaDescrioniOggetti IsNot Nothing AndAlso listaDescrioniOggetti.Count > 0 Then
                ' The first description found names the label. When none is found, the label
                ' starts with an empty name.
                strNomeOggetto = listaDescrioniOggetti(0).DescrizioneEstesa
            End If

            ' The label is the name, " num. " and the number, then "/" and the series only when
            ' the trimmed series is not blank, then " del " and the date as dd/MM/yyyy. For
            ' example, number 15 with series "A" gives "num. 15/A", and a blank series gives "num.
            ' 15".
            strInfoBarcode = strNomeOggetto & " num. " & NTSCInt(drCorrente("tm_numdoc")) & _
                                    IIf(NTSCStr(drCorrente("tm_serie")).Trim = "", "", "/" & NTSCStr(drCorrente("tm_serie")).Trim) & _
                                " del " & Format(drCorrente("tm_datdoc"), "dd/MM/yyyy")

            ' An overridable hook that can change the label through ByRef; returning False cancels
            ' printing.
            If Not Me.FattDifferita_IntegraStringaBarcode(drCorrente, strInfoBarcode) Then
                Exit Sub
            End If

            ' The SDK builds keyDoc from type, year, series and number. On failure its error text
            ' is shown to the user and nothing is printed.
            If Not Me.objSdk.CosruisciStringaPerBarcode_DocMag(NTSCStr(drCorrente("tm_tipork")),
                                                  NTSCInt(drCorrente("tm_anno")),
                                                  NTSCStr(drCorrente("tm_serie")),
                                                  NTSCInt(drCorrente("tm_numdoc")),
                                                  keyDoc,
                                                  strErrori) Then
                Me.GestMessaggi("", True, strErrori)
                Exit Sub
            End If

            Me.StampaBarcode(False,
                             keyDoc,
                             NTSCStr(drCorrente("tm_tipork")),
                             strInfoBarcode)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    '-003362- 24/12/2013
    Public Overridable Function FattDifferita_IntegraStringaBarcode(drCorrente As DataRow,
                                                                    ByRef strInfoBarcode As String) As Boolean

        Try
            ' The base version leaves strInfoBarcode unchanged and lets printing go on. Overrides
            ' can append details or veto printing.
            FattDifferita_IntegraStringaBarcode = True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    '-003362- 24/12/2014
    Public Overridable Sub FattDifferita_Cancellazione(dtFattureDaCancellare As DataTable)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim myRow As DataRow = Nothing


        Try

            ' Deletion is non-interactive, so the archive check uses the non-interactive variant
            ' of the module flag.
            If Not Me.IsModuloIntegrazioneAbilitato Or
                Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then

                Exit Sub

            End If

            Dim dRow As DataRow()
            ' Only rows flagged xx_seleziona = 'S' are processed; every other row in the table is
            ' ignored.
            dRow = dtFattureDaCancellare.Select("xx_seleziona = 'S'")

            For Each myRow In dRow

                ' The keys are rebuilt for each row. A row whose keys cannot be built is skipped
                ' and the rest still run, but an exception ends the whole loop through the Catch.
                If Not Me.FattDifferita_CreaArrayValoriChiavi(False, informazioniSalvataggio, myRow) Then Continue For

                Me.CancellaDati("DOC_MAG", informazioniSalvataggio)

            Next

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    '-003362- 03/02/2015
    Public Overridable Sub FattDifferita_Salvataggio(codditt As String, tipork As String, anno As Integer, serie As String, listaNumDoc As String)
        'chiamata pubblica
        'i controlli di esistenza del BusinessFile, di non essere in fase di consultazione ecc. sono effettuati  a monte
        'attenzione è previsto di salvare i documenti differiti fatturati direttamente nelle routine delle scadenze
        '(in fase di aggiornamento del documento)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        ' Receives the invoice rows found for the documents in listaNumDoc by
        ' FattDiff_GetListaFatture.
        Dim drC As DataTable = Nothing

        Dim drRow As DataRow = Nothing

        Try

            ' This exit comes before the SDK checks are turned off. The Finally still calls
            ' SetDisabilitaControlliDocFascicoli(False), which leaves them on.
            If Not Me.IsModuloIntegrazioneAbilitato Or
                Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then

                Exit Sub

            End If

            'niente post salvataggio sdk se creato con le stampe differite
            Me.objSdk.SetDisabilitaControlliDocFascicoli(True)

            ' From here the SDK checks are off, so this exit and any exception pass through the
            ' Finally, which turns them back on.
            If listaNumDoc.Trim = "" Then Exit Sub

            'recuper lista fattura dal documento magazzino inserito appena sul db 
            drC = Me.ocldHhBusF.FattDiff_GetListaFatture(codditt, tipork, anno, serie, listaNumDoc)
            ' Nothing from the lookup means there is nothing to save, and the method ends quietly.
            If drC IsNot Nothing Then 'se recupera i dati della/delle fatture associate al documento  magazzino

                ' Each invoice goes through four steps in turn: rebuild its keys, update the index
                ' for keys that may have changed when the invoice was completed, archive a freshly
                ' generated PDF, then file it into folders. The key builder's return value is not
                ' checked at this point.
                For Each drRow In drC.Rows

                    'dichiazione chiave di salvataggio
                    Me.FattDifferita_CreaArrayValoriChiavi(False, informazioniSalvataggio, drRow)

                    'aggiornamento del file indice di icaro in relazione 
                    'alla variazione delle chiavi di salvataggio avvenuto in fase di completamento della 
                    'fattura
                    Me.AggiornaDati("DOC_MAG", informazioniSalvataggio)

                    ' The row's currency and tm_scorpo flag are passed on so the generated PDF
                    ' matches the invoice's print.
                    Me.FattDifferita_ArchiviazioneAutomatica(NTSCStr(drRow("codditt")),
                                                               NTSCStr(drRow("tm_tipork")),
                                                               NTSCInt(drRow("tm_anno")),
                                                               NTSCStr(drRow("tm_serie")),
                                                               NTSCInt(drRow("tm_numdoc")),
                                                               NTSCInt(drRow("tm_valuta")),
                                                               NTSCStr(drRow("tm_scorpo")),
                                                               informazioniSalvataggio)

                    'fascicolazione  se previsto dalla licenza e dal modo di archiviazione
                    Me.FattDifferita_FascicolazioneAutomatica(drRow)

                Next

            End If

        Catch ex As Exception
            Me.GestException(ex)
        Finally
            ' The check on objSdk guards the re-enable call, so that later interactive saves run
            ' the SDK's post-save checks again.
            If Not objSdk Is Nothing Then
                Me.objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
        End Try

    End Sub

#End Region

#Region "8. Metodi property della classe base"

    '-------------------------------------------------------------------
    ' Proprieta'
    '-------------------------------------------------------------------
    '-000000- 09/07/2014
    Public Overridable Function FattDifferita_TestEventiBusinessFilePossibili() As Boolean

        Try

            ' A failed Test_BusinessFile returns False without a message of its own here.
            If Not Test_BusinessFile() Then FattDifferita_TestEventiBusinessFilePossibili = False : Exit Function

            'a questo punto si dovrebbe esser posizionati con il cursore su delle fatture differite
            '(requisito soddisfatto con i test precedenti)
            With DirectCast(Me.Entity, CLEVEFADI)

                ' DirectCast throws if Entity is not a CLEVEFADI, and the Catch then leaves the
                ' default False. An empty FADI table asks the user to select an invoice in the
                ' grid.
                If .dsShared.Tables("FADI").Rows.Count = 0 Then
                    Me.GestMessaggi("", False, "Posizionarsi su di una fattura nella griglia")
                    FattDifferita_TestEventiBusinessFilePossibili = False : Exit Function
                End If

            End With

            FattDifferita_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    Public Overridable Function FattDifferita_CreaArrayValoriChiavi(bPerVisualizzazione As Boolean,
                                                                     ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                                                     rigaInEsame As DataRow) As Boolean

        ' Filled with the magazine documents linked to the invoice; it is the source for the
        ' article, job order and cost centre tables.
        Dim dtDocMagCollegati As DataTable = Nothing 'qui dovrei avere tutte le info dei documenti di magazzino collegati con questa fatture
        Dim dtArti As DataTable = Nothing
        Dim dtCommesse As DataTable = Nothing
        Dim dtCC As DataTable = Nothing
        ' All view flags default to False. Only the viewing path fills them, through
        ' VisualizzazioneForzataDocAltriElementi.
        Dim VisDocPerCont As Boolean = False 'in caso di documento nuovo la visualizzazione DEVE essere per contatto 
        Dim VisDocPerAttivita As Boolean = False
        Dim VisDocPerInvio As Boolean = False
        Dim VisAppuntamenti As Boolean = False
        Dim VisLetture As Boolean = False
        Dim VisModelli As Boolean = False
        Dim bVisualizzazioneTramiteLead As Boolean = False
        Dim listaLead As List(Of Integer) = Nothing

        Try
            If Not Me.Test_BusinessFile Then FattDifferita_CreaArrayValoriChiavi = False : Exit Function

            'siamo sicuramente posizionati con il cursore sulle righe attive della griglia documenti
            If rigaInEsame Is Nothing Then FattDifferita_CreaArrayValoriChiavi = False : Exit Function 'se non sussiste l'oggetto 
            ' A new object is created only after the business-file test and the null-row check
            ' have passed.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            'recupero le varie informazioni effettutando il Join dei vari record:
            '   da qui in avanti l'utente è su una riga attiva
            dtDocMagCollegati = Me.ocldHhBusF.FattDiff_GetListaDdtCollegati(NTSCStr(rigaInEsame("codditt")),
                                                                            NTSCStr(rigaInEsame("tm_tipork")),
                                                                            NTSCInt(rigaInEsame("tm_anno")),
                                                                            NTSCStr(rigaInEsame("tm_serie")),
                                                                            NTSCInt(rigaInEsame("tm_numdoc")))
            '-3689- riga corrente
            If dtDocMagCollegati IsNot Nothing Then
                'variabili utilizzabili per la ricerca dei vari tag
                'entro nel punto in cui vado ad interrogare i dati relativi alla visualizzazione in dettaglio elemento 
                'queste singolari chiavi sono da selezionare attraverso i dat inseriti dall'utente 
                dtArti = Me.ocldHhBusF.FattDiff_GetArticoli(dtDocMagCollegati)
                ' When no linked documents are returned, dtArti, dtCommesse and dtCC stay Nothing
                ' and are passed that way to the key creation.
                dtCommesse = Me.ocldHhBusF.FattDiff_GetCommesse(dtDocMagCollegati)
                dtCC = Me.ocldHhBusF.FattDiff_GetCentri(dtDocMagCollegati)

            End If

            If bPerVisualizzazione Then

                If Not Me.VisualizzazioneForzataDocAltriElementi("BSVEFADI", VisDocPerCont, VisDocPerAttivita, VisDocPerInvio, VisAppuntamenti, VisLetture, VisModelli) Then
                    Return False
                End If

                ' Lead-based viewing turns on when either appointments or letters are among the
                ' forced options.
                bVisualizzazioneTramiteLead = VisAppuntamenti Or VisLetture

            End If

            'mi faccio dare un elenco di id_lead associabili al contatto 
            '(delimitato dall'appuntamento o dalla lettera passata)

            If Not Me.GetListaLeads(NTSCStr(rigaInEsame("codditt")), NTSCInt(rigaInEsame("tm_conto")), NTSCInt(rigaInEsame("tm_coddest")), bPerVisualizzazione, VisAppuntamenti, VisLetture, listaLead) Then Return False

            'avvaloro la chiave selezionato dall'utente tramite il record datatable
            If Not CLEHHCRAR.FattDiff_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(rigaInEsame("codditt")), NTSCStr(rigaInEsame("tm_tipork")), NTSCInt(rigaInEsame("tm_anno")), NTSCStr(rigaInEsame("tm_serie")), NTSCInt(rigaInEsame("tm_numdoc")), NTSCInt(rigaInEsame("tm_conto")), listaLead, dtArti, dtCommesse, dtCC, NTSCInt(rigaInEsame("tm_numregef")), NTSCDate(rigaInEsame("tm_datregef")), VisDocPerCont, VisDocPerAttivita, VisDocPerInvio, VisModelli, bVisualizzazioneTramiteLead, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False
            ' Reached only when both GetListaLeads and FattDiff_CreazioneChiaviSalvataggio
            ' succeed. The keys have then been written into
            ' informazioniSalvataggio.ListaInfoSalvataggio.
            Return True

        Catch ex As Exception
            ' After an exception the function returns its default, False.
            Me.GestException(ex)
        End Try

    End Function

    '-3689-
    Public Overridable Sub FattDifferita_ArchiviazioneAutomatica(codditt As String,
                                                                  tipodoc As String,
                                                                  anno As Integer,
                                                                  serie As String,
                                                                  numDoc As Integer,
                                                                  valuta As Integer,
                                                                  scorporo As String,
                                                                  informazioniSalvataggio As Utility.ClsBusSalvataggio)


        ' ArchiviazioneAutomaticaPossibile fills the copy count, and it is handed unchanged to
        ' EseguiArchiviazioneAutomatica.
        Dim intNumeroCopie As Integer = 0
        Dim arrPdf() As String = Nothing
        Dim strErrori As String = ""

        Try

            If Not Me.Test_BusinessFile Then Exit Sub
            'mi faccio dare dalla fine se effettuare la archiviazione automatica per quel tipo di documento
            If Not Me.ArchiviazioneAutomaticaPossibile("DOC_MAG",
                                                    tipodoc,
                                                    serie,
                                                    "*",
                                                    intNumeroCopie) Then

                ' Automatic archiving is skipped when the SDK says it is not set up for this
                ' document type and series.
                Exit Sub

            End If

            'genero la stampa del documento che, in tal caso specifico, è identica 
            'a quella inserita in fase di completamente della fattura diferita

            If Not Me.FattDifferita_GeneraPDF(codditt,
                                                 tipodoc,
                                                 anno,
                                                 serie,
                                                 numDoc,
                                                 valuta,
                                                 scorporo,
                                                 arrPdf) Then

                ' If no PDF is produced, nothing is sent for archiving. Otherwise arrPdf is passed
                ' on with the keys and the copy count.
                Exit Sub

            End If

            'Call alle function in background che hanno il compito di inserire fisicamente 
            'il documento all'interno di icaro 

            Me.EseguiArchiviazioneAutomatica("DOC_MAG",
                                                   tipodoc,
                                                   serie,
                                                   "*",
                                                   informazioniSalvataggio,
                                                   intNumeroCopie,
                                                   arrPdf,
                                                   False,
                                                   strErrori)

        Catch ex As Exception
            Me.GestException(ex)
        End Try


    End Sub

#End Region

End Class
