' Links the document archive to magazine documents, accounting registrations and job orders
' (commesse), by building key sets of Utility.ClsInfoSalvataggio entries and passing them to the
' base-class archive operations. FattDifferita_GeneraPDF renders one deferred invoice to PDF
' through the menu report engine and returns the file paths.
' FattDifferita_FascicolazioneAutomatica builds keys with
' FattDifferita_CreaArrayValoriChiaviPerFascicolazioneAutomatica, checks that filing is allowed,
' then files. Contabilizzazione moves links off an old registration, copies late associations,
' refreshes references, files the new registration and records the link on the document head.
' Every Function catches errors into GestException and, if that returns, falls through to its
' default False.
Imports SytaVan.CLN__STD

Partial Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Genera un PDF del documento nel caso di Fatturazione differita con Scorporo (Interfaccia intergazione documentale)"


    '-------------------------------------------------------------------------------------------------------
    Public Overridable Function FattDifferita_GeneraPDF(ByVal codditt As String, ByVal tipo As String, ByVal anno As Integer, ByVal serie As String, ByVal numDoc As Integer, ByVal valuta As Integer, ByVal scorporo As String, ByRef listaPDF() As String) As Boolean
        '-------------------------------------------------------------------------------------------------------
        Dim nCntReportAux As Integer

        ' Filled by ReportPEInit with a two-dimensional array, one column per report: row 0 holds
        ' the print-engine handle and row 2 a selection-formula name.
        Dim risu As Object = Nothing
        Dim strFormula As String = ""
        ' Stays -1 unless valuta and scorporo match one of the three cases below, and then no
        ' filter, report name or ReportPEInit call follows.
        Dim tipoStampa As Integer = -1
        Dim nomeReport As String = ""
        Dim percorsoCompletoFilePDF As String = ""
        'EVENTUALE REGISTRO SPECIALISTICO 
        Dim strNomeArchiviazionePerRegSpecialisti As String = "bsvefadi"


        'chiamata per generare il documento in PDF da archiviare

        Dim bMultiReport As Boolean
        Dim _oMenu As CLE__MENU = Nothing
        ' Set from VisualizzaFormMultireport before any report is opened; it decides whether a
        ' calling form is required.
        bMultiReport = False


        Try
            ' Starts the output array with one element; each PDF found later grows it by one, so
            ' the array always ends with one unset slot.
            ReDim listaPDF(0)


            ' Kept in a local so that the Finally block can reset ReportbPDF even when the failure
            ' happens later in the method.
            _oMenu = oApp.oMenu

            '---------------------
            ' Parametrizzazione per la stampa 
            '---------------------
            If valuta = 0 And scorporo.ToUpper = "N" Then
                ' Local currency and no scorporo: this case selects the Reports1 section and the
                ' first report of each document type.
                tipoStampa = 0
            ElseIf valuta > 0 And scorporo.ToUpper = "N" Then
                ' Foreign currency (valuta > 0) without scorporo; valuta > 0 with scorporo "S"
                ' falls into no case and leaves tipoStampa at -1.
                tipoStampa = 1
            ElseIf valuta = 0 And scorporo.ToUpper = "S" Then
                ' Local currency with scorporo; scorporo is upper-cased first, so "s" and "S" both
                ' count.
                tipoStampa = 2
            End If

            ' Filters the document key and drops rows whose mm_stasino is 'N' or 'B'. With numDoc
            ' 125, the range test becomes numdoc >= 125 And numdoc <= 125, which selects only
            ' document 125.
            strFormula = "{testmag.codditt} = '" & codditt & "' And {testmag.tm_tipork} = '" & tipo & "' And {testmag.tm_anno} = " & anno & " And {testmag.tm_serie} = '" & serie & "' And {testmag.tm_numdoc} >= " & numDoc & " And {testmag.tm_numdoc} <= " & numDoc & " And {movmag.mm_stasino} <> 'N' And {movmag.mm_stasino} <> 'B'"

            ' Adds the keymag store join only when the CLEVEFADI entity asks for it; Entity must
            ' be of that type or the cast throws.
            If DirectCast(Me.Entity, CLEVEFADI).bUsaKeymag = True Then
                strFormula = strFormula & " AND {keymag.km_magaz} = {movmag.mm_magaz}"
            End If
            ' Each print type also limits the header to the same currency and scorporo
            ' combination, so the report cannot pick up documents of another kind.
            If tipoStampa = 0 Then
                strFormula = strFormula & " AND {testmag.tm_scorpo} = 'N' AND {testmag.tm_valuta} = 0"
            End If
            If tipoStampa = 1 Then
                strFormula = strFormula & " AND {testmag.tm_scorpo} = 'N' AND {testmag.tm_valuta} > 0"
            End If
            If tipoStampa = 2 Then
                strFormula = strFormula & " AND {testmag.tm_scorpo} = 'S' AND {testmag.tm_valuta} = 0"
            End If

            ' Adds a further equality test on the same document number, so the filter still
            ' targets only numDoc.
            strFormula = strFormula & " AND ("
            strFormula = strFormula & " {testmag.tm_numdoc} = " & numDoc
            strFormula = strFormula & ")"

            ' The tipo letter together with tipoStampa picks the report file; a tipo other than
            ' "D" or "P" leaves nomeReport empty.
            Select Case tipo
                Case "D"
                    Select Case tipoStampa
                        Case 0
                            nomeReport = "BSVEFATD.RPT"
                        Case 1
                            nomeReport = "BSVEFADV.RPT"
                        Case 2
                            nomeReport = "BSVEFADC.RPT"
                    End Select
                Case "P"
                    Select Case tipoStampa
                        Case 0
                            nomeReport = "BSVEFRFD.RPT"
                        Case 1
                            nomeReport = "BSVEFRDV.RPT"
                        Case 2
                            nomeReport = "BSVEFRDC.RPT"
                    End Select
            End Select

            ' When the custom report branch exists for "bsvefadi_BF", the suffixed name is used
            ' both for the multireport check and for ReportPEInit.
            If Me.ocldHhBusF.UsaRamoReportPers(strNomeArchiviazionePerRegSpecialisti & "_BF") Then
                'EVENTUALE REGISTRO SPECIALISTICO PROGRESS\XXXXXX\BSVEFADI_BF.APR
                strNomeArchiviazionePerRegSpecialisti = strNomeArchiviazionePerRegSpecialisti & "_BF"
            End If
            ' Multireport display would raise a question box, which an automatic PDF run cannot
            ' answer, so its setting is read first.
            bMultiReport = VisualizzaFormMultireport(strNomeArchiviazionePerRegSpecialisti, tipo)
            'la chiamata verso ReportPEInit per stampare le fatture produce una comunicazione all'utente se ci sono varie fatture e i report generati vengono visualizzati in multireport
            'in questo caso (quando il modulo si usa per generare in automatico i PDF) il MessageBox di domanda verrebbe visualizzato e l'utente non può impostare la proprietà DontAskAgain = True in tal senso devo passare brutalmente a frmMultireport in modo da impedire sempre la visualizzazione in multireport(che fa comparire la domanda)
            If bMultiReport = True And FormChiamante Is Nothing Then
                ' Without a calling form the multireport view cannot be hosted, so nothing is
                ' printed and the caller receives False.
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione fatturazione differita in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")

                Return False
            Else
                ' The force flag is put back right after the ReportPEInit call and again in
                ' Finally, so other prints keep the default behaviour.
                _oMenu.oCrpe.NTSPROJECT_bForceNoViewFormMultireport = Not bMultiReport
                If tipoStampa = 0 Then
                    ' The section name handed to the engine depends on the print type: Reports1
                    ' for type 0, Reports3 for type 1 and Reports2 for type 2.
                    risu = _oMenu.ReportPEInit(oApp.Ditta, FormChiamante, strNomeArchiviazionePerRegSpecialisti, "Reports1", tipo, 0, 0, nomeReport, False, "Stampa fatture differite", False)
                End If
                If tipoStampa = 1 Then
                    risu = _oMenu.ReportPEInit(oApp.Ditta, FormChiamante, strNomeArchiviazionePerRegSpecialisti, "Reports3", tipo, 0, 0, nomeReport, False, "Stampa fatture differite", False)
                End If
                If tipoStampa = 2 Then
                    risu = _oMenu.ReportPEInit(oApp.Ditta, FormChiamante, strNomeArchiviazionePerRegSpecialisti, "Reports2", tipo, 0, 0, nomeReport, False, "Stampa fatture differite", False)
                End If
                RestoreDefaultForceNoViewFormMultireport()
            End If




            ' Nothing here means no report was opened, as happens when tipoStampa is -1.
            If risu Is Nothing Then Return False
            ' Columns start at 1, so column 0 of the result array is never processed as a report.
            For nCntReportAux = 1 To UBound(risu, 2)
                ' A report whose selection formula is set in the registry under any name other
                ' than userep1selectionformula is skipped with an info message, because the
                ' formula built above would override it.
                If Not CType(risu, Array).GetValue(2, nCntReportAux) Is Nothing Then
                    If CStr(CType(risu, Array).GetValue(2, nCntReportAux)).ToLower <> "userep1selectionformula" Then
                        GestMessaggi("MSG_INFO", False, "Nella gestione fatture differite c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                        Continue For
                    End If
                End If


                ' NOTEFATTURA carries the entity's invoice notes after ConvStrRpt formatting; it
                ' is set before the selection formula for every handle, including 0.
                _oMenu.PESetFormula(CLN__STD.NTSCInt(CType(risu, Array).GetValue(0, nCntReportAux)), "NOTEFATTURA", CLN__STD.ConvStrRpt(DirectCast(Me.Entity, CLEVEFADI).strNoteFatture))

                _oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(risu, Array).GetValue(0, nCntReportAux)), strFormula)
                ' A handle of 0 produces no PDF, so that column adds nothing to listaPDF.
                If CLN__STD.NTSCInt(CType(risu, Array).GetValue(0, nCntReportAux)) <> 0 Then
                    ' Each report gets its own file in AscDir named after its column index, for
                    ' example BNVEFADI_2.pdf for column 2.
                    percorsoCompletoFilePDF = System.IO.Path.Combine(oApp.AscDir, "BNVEFADI_" & nCntReportAux & ".pdf")
                    ' A file left by an earlier run is deleted first, because the FileExists check
                    ' below is the only proof that this run produced the PDF.
                    If System.IO.File.Exists(percorsoCompletoFilePDF) Then System.IO.File.Delete(percorsoCompletoFilePDF)
                    ' ReportbPDF stays True only around the export calls; Finally clears it again
                    ' if an exception interrupts them.
                    _oMenu.ReportbPDF = True
                    _oMenu.ReportPDF(CLN__STD.NTSCInt(CType(risu, Array).GetValue(0, nCntReportAux)), percorsoCompletoFilePDF)
                    _oMenu.ReportPEVaiPDF(CLN__STD.NTSCInt(CType(risu, Array).GetValue(0, nCntReportAux)))
                    _oMenu.ReportPEClosePDF(CLN__STD.NTSCInt(CType(risu, Array).GetValue(0, nCntReportAux)))
                    _oMenu.ReportbPDF = False
                    If My.Computer.FileSystem.FileExists(percorsoCompletoFilePDF) Then
                        ' Grows the array and writes into the slot before the new last one. After
                        ' two PDFs the array holds path1, path2 and one unset element, so callers
                        ' must skip that final slot.
                        ReDim Preserve listaPDF(UBound(listaPDF) + 1)
                        listaPDF(UBound(listaPDF) - 1) = percorsoCompletoFilePDF
                    End If
                End If
            Next


            ' Reached even when no PDF was created, so True does not guarantee a non-empty
            ' listaPDF.
            Return True

        Catch ex As Exception
            GestException(ex)
        Finally
            ' Runs on every exit, including the early Return False paths, so the multireport
            ' override never outlives this call.
            RestoreDefaultForceNoViewFormMultireport()
            If Not _oMenu Is Nothing Then _oMenu.ReportbPDF = False
        End Try

    End Function

#End Region


#Region "Fascicolazione Automatica Documenti"


    '-------------------------------------------------------------------------------------------------------
    Public Overridable Function FattDifferita_FascicolazioneAutomatica(rigaInEsame As DataRow) As Boolean
        '-------------------------------------------------------------------------------------------------------

        '-------------------------------
        'Dichiarazione delle variabili
        '-------------------------------

        Dim infoSalvataggioFascicolazione As Utility.ClsBusSalvataggio

        ' Three steps in a fixed order, each of which can stop the chain: build the keys, check
        ' that filing is allowed, then file. A failure in any step returns False.
        Try

            '-----------------------------------------------------------------------------------
            'Creo un insieme di chiavi per ricercare una pratica che fascicolo' tutti i DdT
            '-----------------------------------------------------------------------------------

            infoSalvataggioFascicolazione = New Utility.ClsBusSalvataggio

            ' Fills ListaInfoSalvataggio in place; a False result means the archive is
            ' unavailable, the row is Nothing or key building failed.
            If Not Me.FattDifferita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(rigaInEsame, infoSalvataggioFascicolazione.ListaInfoSalvataggio) Then
                Return False
            End If

            '----------------------------------------------------------------------
            'Controllo se posso automaticamente fascicolare nella pratica prescelta
            '----------------------------------------------------------------------
            If Not FascicolazioneAutomaticaPossibile(infoSalvataggioFascicolazione, "DOC_MAG", NTSCStr(rigaInEsame("tm_tipork")), NTSCStr(rigaInEsame("tm_serie")), "*", False) Then
                ' Filing is checked for the "DOC_MAG" object with this document's tipo and serie,
                ' using "*" as the extra argument and False for the last one.
                Return False
            End If

            '--------------------------------
            'Eseguo la fascicolazione
            '--------------------------------
            If Not EseguiFascicolazioneAutomatica("DOC_MAG", NTSCStr(rigaInEsame("tm_tipork")), False, infoSalvataggioFascicolazione) Then
                ' The False argument is passed to EseguiFascicolazioneAutomatica in the same slot
                ' that Commesse_FascicolazioneAutomatica fills with bTemporaneo.
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function
#End Region

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Function FattDifferita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(rigaInEsame As DataRow, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        '-------------------------------------------------------------------------------------------------------

        '-------------------------------
        'Dichiarazione delle variabili
        '-------------------------------

        Dim codDitt As String = ""
        ' These five fields taken from the row form the magazine document key used by every lookup
        ' below.
        Dim tipoRicevute As String = ""
        Dim annoRic As Integer
        Dim serieRic As String = ""
        Dim numRic As Integer
        Dim dtListaDocumenti As DataTable
        Dim dtListaOrdini As DataTable

        Dim dtDocMag As DataTable

        ' Keeps 1900-01-01 and a registration number of 0 when the document head is not found, and
        ' that is treated as not yet registered.
        Dim dataRegContab As Date = New Date(1900, 1, 1)
        Dim numRegContab As Integer

        ' Output of PrimaNota_IsLegataConFattElettrPassiva; it decides whether the e-invoice name
        ' and SDI id are passed on.
        Dim bLegataConFattElettrPassiva As Boolean
        Dim nomeFattElettrPass As String = ""
        Dim idSdi As String = ""

        Try

            '-------------------------------------------------------------------
            'Controllo se sono in grado di eseguire la fascicolazione automatica
            '-------------------------------------------------------------------
            If Not Me.Test_BusinessFile() Then
                ' Without the archive the method returns False before touching the output list, so
                ' the caller's list stays as it was.
                Return False
            End If

            '-------------------------------------------------------------------
            'Variabili di comodo
            '-------------------------------------------------------------------
            If rigaInEsame Is Nothing Then
                Return False
            End If

            ' Replaces whatever list the caller passed in, so keys from an earlier call never mix
            ' with these.
            listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

            codDitt = NTSCStr(rigaInEsame("codditt"))
            tipoRicevute = NTSCStr(rigaInEsame("tm_tipork"))
            annoRic = NTSCInt(rigaInEsame("tm_anno"))
            serieRic = NTSCStr(rigaInEsame("tm_serie"))
            numRic = NTSCInt(rigaInEsame("tm_numdoc"))


            '-------------------------------------------------------------------
            'Determino la lista di documenti
            '-------------------------------------------------------------------
            dtListaDocumenti = Me.ocldHhBusF.FattDiff_GetListaDdtCollegati(codDitt, tipoRicevute, annoRic, serieRic, numRic)

            '-------------------------------------------------------------------
            'Ricavo la lista degli ordini da queste ricevute 
            '-------------------------------------------------------------------
            dtListaOrdini = Me.ocldHhBusF.FattDiff_GetOrdini(dtListaDocumenti)

            '-------------------------------------------------------------------
            'Verifico stato di registrazione contabile
            '-------------------------------------------------------------------
            dtDocMag = Me.ocldHhBusF.DocMag_GetTesta(codDitt, tipoRicevute, annoRic, serieRic, numRic)
            ' Only the first head row is read; registration date and number come from the
            ' tm_datregef and tm_numregef fields.
            If Not dtDocMag Is Nothing AndAlso dtDocMag.Rows.Count > 0 Then
                dataRegContab = CLN__STD.NTSCDate(dtDocMag.Rows(0).Item("tm_datregef"))
                numRegContab = CLN__STD.NTSCInt(dtDocMag.Rows(0).Item("tm_numregef"))
            End If

            ' Registration number 0 skips the passive e-invoice check, leaving the name and SDI id
            ' empty.
            If numRegContab > 0 Then

                'AE fatture passive
                'Verifico se la registrazione contabile e' gia' legata ad una fattura elettronica passiva
                If Not Me.ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(codDitt, dataRegContab, numRegContab, bLegataConFattElettrPassiva, nomeFattElettrPass, idSdi) Then
                    ' A failed lookup stops key building, which is distinct from a registration
                    ' that simply has no link.
                    Return False
                End If

                If Not bLegataConFattElettrPassiva Then
                    ' Clears any values the lookup may have written, so only a confirmed link
                    ' sends a name and SDI id into the keys.
                    nomeFattElettrPass = ""
                    idSdi = ""
                End If
            End If

            '-------------------------------------------------------------------
            'Costruzione chiavi prime note
            '-------------------------------------------------------------------
            If Not CLEHHCRAR.FattDiff_CreazioneChiaviFascicolazione(CType(oApp.Db, CLA__DBAS).Nome, codDitt, tipoRicevute, annoRic, serieRic, numRic, dtListaDocumenti, dtListaOrdini, numRegContab, dataRegContab, nomeFattElettrPass, idSdi, listaInformazioniFascicolazione) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Function Contabilizzazione(ByVal dtTestMag As DataRow, ByVal dataOldReg As Date, ByVal numOldReg As Integer) As Boolean
        '-------------------------------------------------------------------------------------------------------

        '-------------------------------
        'Dichiarazione delle variabili
        '-------------------------------

        Dim numReg As Integer

        ' Default date used when tm_datregef is null.
        Dim dataReg As Date = New Date(1900, 1, 1)
        Dim codditt As String = ""

        Dim infoSalvataggio As Utility.ClsBusSalvataggio
        Dim infoSalvataggioCancellazione As Utility.ClsBusSalvataggio

        Dim dtPrimaNota As DataTable
        ' Defaults passed on when PrimaNota_CercaInfoRegistro is not reached; they are filled by
        ' that call otherwise.
        Dim numRegistro As String = "0"
        Dim serieRegistro As String = " "


        Try


            If dtTestMag Is Nothing Then
                Return False
            End If

            ' Both module flags are evaluated; the non-interactive variant of the archive check is
            ' used because this runs without user interaction.
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            'recupero l'anno dalla nuova registrazione, se la registrazione esiste sempre l'anno è corretto anche se è variato 

            codditt = NTSCStr(dtTestMag("codditt"))
            ' A null tm_datregef becomes 1900-01-01; the value goes through a dd/MM/yyyy string so
            ' only the day part reaches later key building.
            dataReg = NTSCDate(Format(IIf(dtTestMag.IsNull("tm_datregef"), New Date(1900, 1, 1), dtTestMag("tm_datregef")), "dd/MM/yyyy"))
            numReg = NTSCInt(dtTestMag("tm_numregef"))


            '-------------------------------------------------------------------
            'Se è gia' stata registrata questa fattura
            '-------------------------------------------------------------------
            If numOldReg <> 0 Then

                '-------------------------------------------------------------------
                'Cancellazione vecchia registrazione da associare
                '-------------------------------------------------------------------
                infoSalvataggio = New Utility.ClsBusSalvataggio

                'pulisco i collegamenti answer della reg. della fattura x 
                'permettere di assegnare i documenti nuovamente alla nuova 
                'registrazione senza creare soluzioni di continuità 
                If Not Me.Contabilizzazione_CreaArrayValoriChiavi_PerCancellazione(infoSalvataggio.ListaInfoSalvataggio, codditt, dataOldReg, numOldReg) Then
                    Return False
                End If

                ' Removes data not owned by the old prinot registration, so documents can be
                ' assigned to the new one without being left detached.
                Me.CancellaDatiNonProprietari("PRIMA_NOTA", infoSalvataggio)


                '-------------------------------------------------------------------
                'Variazione riferimenti del collegamento con RDA / PR / MANUT
                '-------------------------------------------------------------------
                infoSalvataggio = New Utility.ClsBusSalvataggio
                ' Moves RDA/PR/MANUT references from the old date and number to the new ones; a
                ' False result stops Contabilizzazione before late associations.
                If Not Me.Generico_CambioRiferimentiPrimaNota_CreaArrayValoriChiavi(infoSalvataggio.ListaInfoSalvataggio, codditt, dataReg, numReg, numOldReg, dataOldReg) Then Return False
                Me.CambiaChiaviAssociazione("PRIMA_NOTA", infoSalvataggio)

            End If

            '-------------------------------------------------------------------
            'Verifico se ci sono associazioni tardive da copiare
            '-------------------------------------------------------------------
            infoSalvataggio = New Utility.ClsBusSalvataggio
            ' Returns False when no invoice documents are linked to the new registration, which
            ' skips filing and DocMag_SetLegameRegPrimaNota.
            If Not Me.Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva(infoSalvataggio.ListaInfoSalvataggio, codditt, dataReg, numReg) Then
                Return False
            End If
            ' The key set holds one principal testmag entry per document followed by the prinot
            ' entry of the new registration.
            Me.AssociazioneTardiva("PRIMA_NOTA", infoSalvataggio)
            '-------------------------------------------------------------------
            '-------------------------------------------------------------------
            'Assegno le associazioni tardive come associazioni 
            'tardive della nuova registrazione
            '-------------------------------------------------------------------

            infoSalvataggioCancellazione = Nothing
            ' Keeps the late-association key set under a second name before infoSalvataggio is
            ' rebuilt for the prima-nota references.
            infoSalvataggioCancellazione = infoSalvataggio

            '-------------------------------------------------------------------
            'Verifico l'esistenza di riferimenti per essere propagati alla 
            'registrazione appena fascicolata 
            '------------------------------------------------------------------- 

            'Recupero informazione sul numero e tipo registro della prima nota
            dtPrimaNota = ocldHhBusF.PrimaNota_InfoPrimaNota(codditt, dataReg, numReg)
            ' Registry and category updates run only when the registration exists in prima nota.
            If Not dtPrimaNota Is Nothing AndAlso dtPrimaNota.Rows.Count > 0 Then
                If Not PrimaNota_CercaInfoRegistro(codditt, dataReg, numReg, numRegistro, serieRegistro) Then
                    Return False
                End If

                '-------------------------------------------------------------------
                'CREAZIONE ARRAY DI INFORMAZIONI RELATIVE A TABELLE PER AGGIORNARE
                'CHIAVI RIFERIMENTI NELLA TABELLA DECLINATA PER NUMEROCONTO
                '(PER IL MOMENTO QUESTA TABELLA E' UNICA E NON SI TROVA IN MEZZO A QUESTE 
                'INFORMAZIONI RECUPERATE DALL'ARRAY DI DEFINIZIONE TABELLE SOTTO)
                '-------------------------------------------------------------------
                infoSalvataggio = New Utility.ClsBusSalvataggio
                'Creazione chiave principale e chiave secondaria 
                If Not Generico_AggiornamentoRecordDaModificaRiferimentiPrimaNota_CreaArrayValoriChiavi(infoSalvataggio.ListaInfoSalvataggio, codditt, dataReg, numReg) Then Return False

                ' The causale of the first prima-nota row, with the registry series and number,
                ' selects which categories are refreshed.
                Me.AggiornaRecordCategorieDaModificaRiferimentiPrimaNota("PRIMA_NOTA", infoSalvataggio, NTSCStr(dtPrimaNota.Rows.Item(0).Item("pn_causale")), serieRegistro, numRegistro)

            End If

            '-------------------------------------------------------------------
            'FASCICOLAZIONE AUTOMATICA DELLA NUOVA REGISTRAZIONE
            '-------------------------------------------------------------------

            infoSalvataggioCancellazione.CodiceOggetto = "DOC_MAG"
            ' Receives the prima-nota key set and the late-association set now tagged "DOC_MAG",
            ' with the causale and registry data found above.
            Me.PrimaNota_FascicolazioneAutomatica(infoSalvataggio, infoSalvataggioCancellazione, True, NTSCStr(dtPrimaNota.Rows.Item(0).Item("pn_causale")), serieRegistro, numRegistro, True, False, False)

            ' Records on the magazine document head which registration (number and date) it
            ' belongs to; this is the last step, so it is skipped whenever an earlier step returns
            ' False.
            ocldHhBusF.DocMag_SetLegameRegPrimaNota(codditt, NTSCStr(dtTestMag("tm_tipork")), NTSCInt(dtTestMag("tm_anno")), NTSCStr(dtTestMag("tm_serie")), NTSCStr(dtTestMag("tm_numDoc")), numReg, dataReg)
            Return True


        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Function Contabilizzazione_CreaArrayValoriChiavi_PerCancellazione(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), ByVal codditt As String, ByVal dataReg As Date, ByVal numReg As Integer) As Boolean
        '-------------------------------------------------------------------------------------------------------

        ' Dichiarazioni di variabili
        Dim tmpInfoSalvataggio As Utility.ClsInfoSalvataggio

        ' Builds a single principal key for the prinot row, used by Contabilizzazione to clear
        ' links on a superseded registration.
        Try


            If Not Me.Test_BusinessFile() Then Return False


            ' The ByRef list is always replaced, never appended to.
            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

            tmpInfoSalvataggio = New Utility.ClsInfoSalvataggio
            tmpInfoSalvataggio.bPrincipale = True
            tmpInfoSalvataggio.TabellaGestionale = "prinot"
            tmpInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ' Every key set starts with AziendaBusiness, the name of the current database.
            tmpInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
            tmpInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The date is stored as a dd/MM/yyyy string and the number as plain text, for example
            ' registration 42 becomes "42".
            tmpInfoSalvataggio.ListCampiValore.Add("pn_datreg", NTSCStr(Format(dataReg, "dd/MM/yyyy")))
            tmpInfoSalvataggio.ListCampiValore.Add("pn_numreg", NTSCStr(numReg))
            listaInformazioniSalvataggio.Add(tmpInfoSalvataggio)



            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the key set for late associations: the invoice documents of a registration as
    ''' principal entries and the registration itself as a secondary entry.
    ''' </summary>
    Public Overridable Function Contabilizzazione_CreaArrayValoriChiavi_PerAssociazioneTardiva(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), ByVal codditt As String, ByVal nuovaDataReg As Date, ByVal nuovaNumReg As Integer) As Boolean
        '-------------------------------------------------------------------------------------------------------

        '-------------------------------
        'Dichiarazione delle variabili
        '-------------------------------

        Dim dtListaDocumenti As DataTable
        ' Each row must provide tm_tipork, tm_anno, tm_serie and tm_numdoc, which become the
        ' testmag key fields.
        Dim drDocuMag As DataRow

        Dim tmpInfoSalvataggio As Utility.ClsInfoSalvataggio

        Try


            ' Stops before the output list is replaced when the archive cannot be used.
            If Not Me.Test_BusinessFile() Then Return False

            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

            '------------------------------------------------------
            'Recupero i documenti associati a questa registrazione
            '------------------------------------------------------
            dtListaDocumenti = ocldHhBusF.Contablilizzazione_GetListaFatture(codditt, nuovaDataReg, nuovaNumReg)

            '------------------------------------------------------
            'Costruzione array abbinamenti a seconda delle esigenze
            '------------------------------------------------------
            If Not dtListaDocumenti Is Nothing Then

                ' Example: two linked invoices give two principal testmag entries here, and the
                ' prinot entry added after the loop makes three.
                For Each drDocuMag In dtListaDocumenti.Rows

                    tmpInfoSalvataggio = New Utility.ClsInfoSalvataggio
                    tmpInfoSalvataggio.bPrincipale = True
                    tmpInfoSalvataggio.TabellaGestionale = "testmag"
                    tmpInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    tmpInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
                    tmpInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    tmpInfoSalvataggio.ListCampiValore.Add("tm_tipork", NTSCStr(drDocuMag("tm_tipork")))
                    tmpInfoSalvataggio.ListCampiValore.Add("tm_anno", NTSCStr(drDocuMag("tm_anno")))
                    tmpInfoSalvataggio.ListCampiValore.Add("tm_serie", NTSCStr(drDocuMag("tm_serie")))
                    tmpInfoSalvataggio.ListCampiValore.Add("tm_numdoc", NTSCStr(drDocuMag("tm_numdoc")))
                    ' Repeated rows would add identical entries; no duplicate check is done.
                    listaInformazioniSalvataggio.Add(tmpInfoSalvataggio)

                Next
            End If

            '-----------------------------------------
            'Se non sono stati aggiunti documenti
            'esco restituendo False
            '-----------------------------------------
            If listaInformazioniSalvataggio.Count = 0 Then Return False


            '-----------------------------------------
            'Informazioni sulla registrazione contabile
            '-----------------------------------------
            tmpInfoSalvataggio = New Utility.ClsInfoSalvataggio
            ' Secondary entry: the registration the documents are attached to, always placed after
            ' all document entries.
            tmpInfoSalvataggio.bPrincipale = False
            tmpInfoSalvataggio.TabellaGestionale = "prinot"
            tmpInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            tmpInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
            tmpInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' Uses the new registration date and number, matching the keys that the
            ' reference-change step writes.
            tmpInfoSalvataggio.ListCampiValore.Add("pn_datreg", NTSCStr(Format(nuovaDataReg, "dd/MM/yyyy")))
            tmpInfoSalvataggio.ListCampiValore.Add("pn_numreg", NTSCStr(nuovaNumReg))
            listaInformazioniSalvataggio.Add(tmpInfoSalvataggio)


            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


    '------------------------------------------------------------------------------------------
    ' SDK INTEGRAZIONI SU FORM MAIN (PER MODULI NON INTEGRATI)
    '------------------------------------------------------------------------------------------

#Region "SDK INTEGRAZIONI SU FORM MAIN (PER MODULI NON INTEGRATI)"

    '------------------------------------------------------------------------------------------
    Public Overridable Sub Commesse_ArchiviazioneDaToolbar(ByVal nomeTabella As String, ByVal drCorrente As DataRow)
        '------------------------------------------------------------------------------------------


        '---------------------------------------------
        'Dichiarazione delle variabili
        '---------------------------------------------
        Dim infoSalvataggio As Utility.ClsBusSalvataggio

        ' Needs both the integration and the interactive archive module; the row must also pass
        ' Commesse_TestEventiBusinessFilePossibili for the given table.
        Try



            '-----------------------------------------
            'Controlli preliminari
            '-----------------------------------------
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then Exit Sub
            If Not Commesse_TestEventiBusinessFilePossibili(nomeTabella, drCorrente) Then Exit Sub

            '-----------------------------------------
            'Esecuzione comando di aggancio alla pratica
            '-----------------------------------------
            If Not Commesse_CreaArrayValoriChiavi(infoSalvataggio, False, "", 0, drCorrente) Then Exit Sub
            ' Builds the commessa keys from the current row (False flag, no code) and opens the
            ' SDK insert for "COMMESSE" with "*" wildcards.
            Me.InserimentoDaSdk("COMMESSE", "", "*", "*", infoSalvataggio)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' With a row, the key set is rebuilt from it; with Nothing, the caller must already have
    ''' filled informazioniFascicolazione, as Commesse_Salva does.
    ''' </summary>
    Public Overridable Function Commesse_FascicolazioneAutomatica(ByVal drCorrente As DataRow, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try



            '----------------------------------------------------------------------
            ' Creo le info di salvataggio per la commessa (dati per fascicolare)
            '----------------------------------------------------------------------
            If Not drCorrente Is Nothing Then
                informazioniFascicolazione = New Utility.ClsBusSalvataggio
                ' Replaces the caller's object with a fresh one, so the ByRef argument leaves the
                ' method holding keys from this row.
                If Not Commesse_CreaArrayValoriChiavi(informazioniFascicolazione, False, "", 0, drCorrente) Then Return False
            End If

            '----------------------------------------------------------------------
            'Controllo se posso automaticamente fascicolare nella commessa prescelta
            '----------------------------------------------------------------------
            If Not Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "COMMESSE", "", "", "", bVisMsgFascicolazioneNonAmmessa) Then Return False

            '--------------------------------
            'Eseguo la fascicolazione
            '--------------------------------
            If Not Me.EseguiFascicolazioneAutomatica("COMMESSE", "", bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


    '------------------------------------------------------------------------------------------
    Public Overridable Sub Commesse_Salva(ByVal codditt As String, ByVal codCommessa As Integer)
        '------------------------------------------------------------------------------------------


        '---------------------------------------------
        'Dichiarazione delle variabili
        '---------------------------------------------

        Dim infoSalvataggio As Utility.ClsBusSalvataggio

        ' Called on save of a commessa, outside any form, hence the non-interactive archive check.
        Try


            '-----------------------------------------
            'Controlli preliminari
            '-----------------------------------------
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub


            '-----------------------------------------
            'Archiviazione
            '-----------------------------------------
            If Not Commesse_CreaArrayValoriChiavi(infoSalvataggio, True, codditt, codCommessa, Nothing) Then Exit Sub
            Commesse_FascicolazioneAutomatica(Nothing, False, infoSalvataggio, False)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    Public Overridable Sub Commesse_VisualizzaFascicoloAutomaticoDaToolbar(ByVal nomeTabella As String, ByVal drCorrente As DataRow)
        '------------------------------------------------------------------------------------------
        'Dichiarazione delle variabili
        '---------------------------------------------
        Dim infoSalvataggio As Utility.ClsBusSalvataggio

        Try

            ' Same gates as archiving, because showing the folder first runs automatic filing.
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then Exit Sub
            If Not Commesse_TestEventiBusinessFilePossibili(nomeTabella, drCorrente) Then Exit Sub

            'Creo informazioni di fascicolazione
            If Not Commesse_FascicolazioneAutomatica(drCorrente, False, infoSalvataggio, True) Then Exit Sub
            Me.VisualizzaFascicoloAutomatico("COMMESSE", infoSalvataggio)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    Public Overridable Sub Commesse_VisualizzazioneDaToolbar(ByVal nomeTabella As String, ByVal drCorrente As DataRow)
        '------------------------------------------------------------------------------------------

        '---------------------------------------------
        'Dichiarazione delle variabili
        '---------------------------------------------
        Dim infoSalvataggio As Utility.ClsBusSalvataggio

        Try


            '-----------------------------------------
            'Controlli preliminari
            '-----------------------------------------
            If Not Me.IsModuloIntegrazioneAbilitato Then Exit Sub
            If Not Commesse_TestEventiBusinessFilePossibili(nomeTabella, drCorrente) Then Exit Sub

            '-----------------------------------------
            'Esecuzione del comando di elenco finestre attive
            '-----------------------------------------

            If Not Commesse_CreaArrayValoriChiavi(infoSalvataggio, False, "", 0, drCorrente) Then Exit Sub
            ' Builds keys from the row and opens the SDK view of the commessa's archived items
            ' with "*" wildcards.
            Me.VisualizzazioneDaSdk("COMMESSE", "", "*", "*", infoSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try


    End Sub
    '------------------------------------------------------------------------------------------
    Public Overridable Sub Commesse_StampaBarcodeDaToolbar(ByVal nomeTabella As String, ByVal drCorrente As DataRow)
        '------------------------------------------------------------------------------------------


        '---------------------------------------------
        'Dichiarazione delle variabili
        '---------------------------------------------
        Dim informazioniBarcode As String = ""
        ' Printed heading text, separate from the encoded barcode content.
        Dim intestazioneBarcode As String = ""
        Dim strMessErrore As String = ""


        Try

            '-----------------------------------------
            'Controlli preliminari
            '-----------------------------------------
            If Not Me.IsModuloIntegrazioneAbilitato Then Exit Sub
            If Not Commesse_TestEventiBusinessFilePossibili(nomeTabella, drCorrente) Then Exit Sub

            '---------------------------------------------------------------------------------------------------------------------------------
            'Creo l'intestazione del barcode
            '---------------------------------------------------------------------------------------------------------------------------------
            intestazioneBarcode = "Commessa: " & NTSCStr(IIf(drCorrente.IsNull("co_descr1"), "", drCorrente("co_descr1")))

            ' Extension point: a False result stops the print before the barcode content is built.
            If Not Commesse_IntegraStringaBarcode(drCorrente, intestazioneBarcode) Then Exit Sub

            '---------------------------------------------------------------------------------------------------------------------------------
            'Creo le informazioni che finiranno nel barcode e ci aggiungo eventualmente delle info
            '---------------------------------------------------------------------------------------------------------------------------------
            If Not objSdk.CosruisciStringaPerBarcode_Commesse(NTSCInt(drCorrente("co_comme")), informazioniBarcode, strMessErrore) Then
                GestMessaggi("", True, strMessErrore)
                Exit Sub
            End If

            '---------------------------------------------------------------------------------------------------------------------------------
            'Stampo il barcode
            '---------------------------------------------------------------------------------------------------------------------------------
            StampaBarcode(False, informazioniBarcode, "", intestazioneBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    Public Overridable Function Commesse_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean
        '------------------------------------------------------------------------------------------

        Try


            ' Returns True and leaves the heading unchanged; because it is Overridable, a derived
            ' class can append text or return False to stop printing.
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    '------------------------------------------------------------------------------------------
    Public Overridable Sub Commesse_Cancellazione(ByVal codditt As String, ByVal codCommessa As Integer)
        '------------------------------------------------------------------------------------------


        '---------------------------------------------
        'Dichiarazione delle variabili
        '---------------------------------------------

        Dim infoSalvataggio As Utility.ClsBusSalvataggio

        ' Removes the commessa's archive data when the commessa is deleted, using keys built from
        ' the company and code, since no row is available.
        Try

            '-----------------------------------------
            'Controlli preliminari
            '-----------------------------------------
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub


            '-----------------------------------------
            'Cancellazione dal Business File
            '-----------------------------------------
            If Not Commesse_CreaArrayValoriChiavi(infoSalvataggio, True, codditt, codCommessa, Nothing) Then Exit Sub
            ' CancellaDati is used here, whereas Contabilizzazione calls
            ' CancellaDatiNonProprietari.
            CancellaDati("COMMESSE", infoSalvataggio)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

#End Region

End Class
