' Holds the business-layer steps for three jobs: checking and removing purchase-order data rows,
' deleting imported invoices, and building electronic invoices that are either simulated as XML or
' archived in BusinessFile. Batch methods take selected rows of the shared TESTA table, run a
' per-document worker on each one, write the outcome back into the row's note and state columns,
' and persist the row with SalvaRigaSpecifica. Database work goes through oCldCofe. Batch runs
' open a log with LogStart and close it in Finally, except in simplified-invoicing mode, where
' deletion errors are collected in a string instead. Generation sets bCambioStatoAutomatico to
' True only while it runs.
Imports SytaVan.CLN__STD

Partial Public Class CLEQQCOFE
    Inherits CLE__BASE





    '##################'
    'MODIFICHE 21/02/2019


    '###################'



#Region "IMPORTAZIONE DOCUMENTI"



    ''' <summary>
    ''' A Nothing row counts as success. Otherwise the row goes to the data layer with True as the
    ''' first argument. On an exception handled as a remote event, no Return runs, so the function
    ''' yields the Boolean default False.
    ''' </summary>
    Public Overridable Function DatiOrdineAcq_RecordCancella(ByVal dr As DataRow) As Boolean
        Try
            If dr Is Nothing Then
                Return True
            End If


            If oCldCofe.DatiOrdineAcq_Salva(True, dr) = False Then
                Return False
            End If


            ' Pending changes are accepted only after the data layer reports success, so a failed
            ' save leaves them pending in dsDatiOrdine.
            dsDatiOrdine.AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' The checks run in order and the first failure stops the method. A zero id and a blank
    ''' document number are hard errors. A blank CIG code only asks the user, and any answer other
    ''' than "NO" lets the save go ahead.
    ''' </summary>
    Public Overridable Function DatiOrdineAcq_TestPreSalva(ByVal dtrT As DataRow) As Boolean
        Dim newtask_args As NTSEventArgs = Nothing

        Try
            If NTSCInt(dtrT("Id_DatiOrdineAcquisto")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", "Id riga obbligatorio"))
                Return False
            End If


            If NTSCStr(dtrT("IdDocumento")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", "Nr. ordine obbligatorio"))
                Return False
            End If

            If NTSCStr(dtrT("CodiceCig")).Trim = "" Then
                ' The event args are kept in a variable because the handler writes the user's
                ' answer into RetValue, which is read right after the event is raised.
                newtask_args = New NTSEventArgs("MSG_NOYES", "Il codice CIG non è stato inserito. Vuoi continuare?")
                ThrowRemoteEvent(newtask_args)

                If newtask_args.RetValue = "NO" Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Both flags come from the same two settings. With DocEasy off and joint off the call gets
    ''' (True, False). With DocEasy on and joint off it gets (False, True). With joint on it gets
    ''' (True, True) either way. Not binds tighter than Or, so the first flag is (Not DocEasy) Or
    ''' joint.
    ''' </summary>
    Public Overridable Function GetAzioniDisponibili(ByVal statoPartenza As String, ByRef dttAzioni As DataTable) As Boolean
        Try
            Return oCldCofe.GetAzioniDisponibili(statoPartenza, _
                                                 Not Me.GestioneDocEasy Or Me.bGestioneSdiDocEasyCongiunta, _
                                                 Me.GestioneDocEasy Or Me.bGestioneSdiDocEasyCongiunta, dttAzioni)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


#Region "CANCELLAZIONE DOCUMENTI"

    ''' <summary>
    ''' numDoc is ByRef and is set to the selection count even when the check then fails. The
    ''' selected rows are grouped by xx_stato. For example, three selected rows with states A, A, B
    ''' give two groups, and the action is refused. On success statoAttuale holds the one shared
    ''' state.
    ''' </summary>
    Public Overridable Function TestPreAzione(ByRef statoAttuale As String, ByRef numDoc As Integer) As Boolean
        Dim dtT As New DataTable

        Try

            numDoc = dsShared.Tables(TESTA).Select("xx_selezionato='S'").Length

            If numDoc = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", "Nessun documento selezionato"))
                Return False
            End If


            Dim oGroup As New CLEGROUPBY
            oGroup.NTSGroupBy(dsShared.Tables(TESTA), dtT, "xx_stato", "xx_selezionato='S'", "xx_stato")

            If dtT.Rows.Count > 1 Then
                ThrowRemoteEvent(New NTSEventArgs("", "Sono stati selezionati documenti che non hanno lo stesso stato di partenza" & vbCrLf & "Impossibile procedere"))
                Return False
            End If

            ' numDoc was checked to be above zero, so at least one selected row fed the grouping.
            statoAttuale = NTSCStr(dtT.Rows(0).Item("xx_stato"))

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' The due dates are computed first, and if that fails nothing is imported. The log text filled
    ''' by CalcolaScadenze is local and is dropped.
    ''' </summary>
    Public Overridable Function ImportFatture(drRows() As DataRow) As Boolean
        Dim strLog As String = ""

        Try

            ' The field gets a new empty list on each call, so whatever the data layer adds to it
            ' relates only to this import.
            l_idDatiGenerali = New List(Of Integer)

            If CalcolaScadenze(strLog) = False Then
                Return False
            End If

            If oCldCofe.ImportFatture(Me.sStringaDescrRigaVuota, Me.bModuloCOGEAttivo, Me.bModuloCONAIAttivo, Me.bForzaScadSaldate, Me.bPopolAutomaticoBeneficiario, Me.bAddNoteADescrRiga, drRows, l_idDatiGenerali) = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Per-row failures do not make this return False, because the worker returns True after
    ''' looping over every row.
    ''' </summary>
    Public Overridable Function CancellazioneDocumenti(ByVal drRows() As DataRow) As Boolean
        Try

            If EseguiCancellazioneDocumenti(drRows) = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same as the plain version, but it hands strLog through so that simplified mode can return
    ''' the failure text to the caller.
    ''' </summary>
    Public Overridable Function CancellazioneDocumentiFattSemplificata(ByVal drRows() As DataRow, ByRef strLog As String) As Boolean
        Try

            If EseguiCancellazioneDocumenti(drRows, strLog) = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' In normal mode every row, whether it succeeded or failed, is written to a log file opened
    ''' here. In simplified mode no file is opened, only failures are appended to strLog, and
    ''' successes leave no trace. A failed row gets its note written, accepted and saved on its own.
    ''' The method returns True even if every row failed; only an exception changes that.
    ''' </summary>
    Public Overridable Function EseguiCancellazioneDocumenti(ByVal drRows() As DataRow, Optional ByRef strLog As String = "") As Boolean
        Dim strErrori As String = ""
        Dim strOperazione As String = ""
        Dim strDescrRiga As String = ""
        Dim strDescrRigaGrassetto As String = ""

        Dim nRiga As Integer = 1

        Try

            If Me.bFatturazioneSemplificata = False Then

                strOperazione = "CANCELLAZIONE FATTURE"
                LogStart("BNQQCOFE_Cancellazione", strOperazione)

            End If

            For Each dr As DataRow In drRows

                ' nRiga starts at 1 and is incremented at the end of each pass, so three rows
                ' report "1 di 3", "2 di 3" and "3 di 3".
                Dim newtask_args2 As New NTSEventArgs("AGGLBLS", "Cancellazione in corso : " & nRiga.ToString & " di " & drRows.Count.ToString)
                ThrowRemoteEvent(newtask_args2)

                strDescrRiga = NTSCStr(dr.Item("xx_tipork")) & " numero: " & NTSCInt(dr.Item("hh_numdoc")) & " - serie: '" & NTSCStr(dr.Item("hh_serie")) & "' - anno: " & NTSCInt(dr.Item("hh_anno"))

                If CancellazioneSingoloDocumento(dr, strErrori) = False Then

                    dr.Item("hh_note") = "Cancellazione fallita, cause: " & strErrori

                    strDescrRigaGrassetto = strDescrRiga & vbCrLf & "CANCELLAZIONE FALLITA" & vbCrLf & "Cause errore:" & vbCrLf & strErrori & vbCrLf & vbCrLf

                    If Me.bFatturazioneSemplificata = False Then
                        LogWrite(strDescrRigaGrassetto)
                    Else
                        strLog &= vbCrLf & strDescrRigaGrassetto
                    End If

                    ' The note edit is committed in the dataset before the row is handed to
                    ' SalvaRigaSpecifica.
                    dr.AcceptChanges()

                    SalvaRigaSpecifica(dr)

                Else

                    If Me.bFatturazioneSemplificata = False Then
                        LogWrite(strDescrRiga & vbCrLf & "CANCELLAZIONE RIUSCITA" & vbCrLf & vbCrLf)
                    End If

                End If

                nRiga += 1

            Next

            ' Rows that succeeded are not saved one by one. Accepting the whole table keeps their
            ' in-memory edits, such as hh_Id_BusinessFile set to 0, from staying pending.
            dsShared.Tables(TESTA).AcceptChanges()

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' The log file is closed only in the mode that opened it.
            If Me.bFatturazioneSemplificata = False Then
                ChiudiFileLog()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Funzione implementata per tutti i gestionali a parte SCI e SGW
    ''' </summary>
    ''' <param name="drRow"></param>
    ''' <param name="strErrori"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CancellazioneSingoloDocumento(ByRef drRow As DataRow, ByRef strErrori As String) As Boolean
        ' Deletion has two stages. First the BusinessFile copy is deleted, when the row has a
        ' non-zero id. Then the business data is deleted by hh_Id_DatiGenerali. If the first stage
        ' fails, the second is not tried. An exception is turned into its text in strErrori, and
        ' with no Return reached the result is False.
        Dim idBusfile As Integer = 0

        Try
            idBusfile = NTSCInt(drRow("hh_Id_BusinessFile"))

            If idBusfile <> 0 Then

                If CancellazioneFatturaInBf(idBusfile, strErrori) = False Then
                    Return False
                End If

                ' The id is cleared only after the BusinessFile deletion succeeds. If the
                ' business-data deletion then fails, the caller saves the row with id 0.
                drRow("hh_Id_BusinessFile") = 0

            End If


            If oCldCofe.CancellazioneFatturaInBusiness(NTSCInt(drRow("hh_Id_DatiGenerali")), strErrori) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function
#End Region


#Region "FATTURE ELETTRONICHE"


    ''' <summary>
    ''' The given row only leads to its table: Select("") returns every row of that table, and all
    ''' of them are generated for real, without the state filter. The result is True whatever
    ''' happens to each row. The catch is reached only when the called method rethrows its
    ''' exception.
    ''' </summary>
    Public Overridable Function GenerazioneFatturaElettronicaBatch(drRows As DataRow, ByRef strError As String) As Boolean
        Dim dtaRows() As DataRow = Nothing


        Try
            dtaRows = drRows.Table.Select("")

            GenerazioneFatturaElettronica(False, False, dtaRows)

            Return True
        Catch ex As Exception
            strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Funzione implementata per tutti i gestionali a parte SCI e SGW
    ''' </summary>
    ''' <param name="drRow"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GenerazioneFatturaElettronica(ByVal bSimulazione As Boolean, ByVal bDaFirma As Boolean, ByVal drRow As DataRow, ByRef bRiuscita As Boolean) As Boolean
        ' The return value tells whether the row was processed, and bRiuscita tells whether
        ' generation succeeded. The method returns False without touching the row when bDaFirma is
        ' set and the row is not in the imported state. It writes through LogWrite but neither
        ' opens nor closes the log.
        Dim idBusinessFile As Integer = 0
        Dim strErrori As String = ""
        Dim strDescrRiga As String = ""
        Dim strDescrRigaGrassetto As String = ""
        Dim importoBollo As Decimal = 0
        Dim strBeneficiario As String = ""
        Dim strCausale As String = ""
        Dim strNote As String = ""
        Dim strXmlSimulazione As String = ""
        Dim strObblCig As String = ""

        Try

            bCambioStatoAutomatico = True

            bRiuscita = False

            ' And, unlike AndAlso, evaluates both sides, so xx_stato is read even when bDaFirma is
            ' False.
            If bDaFirma = True And NTSCStr(drRow("xx_stato")) <> STATO_IMPORTATO_COD Then
                Return False
            End If

            strDescrRiga = NTSCStr(drRow.Item("xx_tipork")) & " numero: " & NTSCInt(drRow.Item("hh_numdoc")) & " - serie: '" & NTSCStr(drRow.Item("hh_serie")) & "' - anno: " & NTSCInt(drRow.Item("hh_anno"))


            ' This calls the overload with strMsg, so informational text from the worker comes
            ' back in strDescrRigaGrassetto and can be logged below.
            If GenerazioneFatturaElettronicaSingoloDocumento(bSimulazione, drRow, idBusinessFile, strObblCig, importoBollo, strBeneficiario, strCausale, strNote, strXmlSimulazione, strErrori, strDescrRigaGrassetto) = False Then

                ' IIf returns Object, which is why ToString is needed before concatenating.
                drRow.Item("hh_note") = IIf(bSimulazione = True, "Simulazione fallita, cause:  ", "Generazione/archiviazione fallita, cause: ").ToString & strErrori

                LogWrite(strDescrRiga & vbCrLf & IIf(bSimulazione = True, "SIMULAZIONE FALLITA", "NON ARCHIVIATA").ToString & vbCrLf & "Cause errore:" & vbCrLf & strErrori & vbCrLf & vbCrLf)

            Else

                ' On success the worker's outputs are copied into the row, and the state becomes
                ' STATO_ARCHIVIATO_COD in both simulation and real mode. In simulation
                ' idBusinessFile is 0.
                drRow.Item("hh_Obbl_CIG") = strObblCig
                drRow.Item("hh_xxbollo") = importoBollo
                drRow.Item("hh_beneficiario") = strBeneficiario
                drRow.Item("hh_causale") = strCausale
                drRow.Item("hh_note_descr") = strNote
                drRow.Item("hh_note") = IIf(bSimulazione = True, "Simulazione OK", "Archiviazione OK").ToString
                drRow.Item("hh_Id_BusinessFile") = idBusinessFile
                drRow.Item("xx_stato") = STATO_ARCHIVIATO_COD

                strDescrRiga &= vbCrLf
                ' Any informational message from the worker gets its own paragraph between the
                ' document description and the outcome.
                If Not String.IsNullOrEmpty(strDescrRigaGrassetto) OrElse strDescrRigaGrassetto.Trim <> "" Then
                    strDescrRiga &= vbCrLf & strDescrRigaGrassetto & vbCrLf
                End If

                strDescrRiga &= IIf(bSimulazione = True, "SIMULAZIONE RIUSCITA " & vbCrLf & vbCrLf & "XML: " & strXmlSimulazione, "CORRETTAMENTE ARCHIVIATA").ToString

                LogWrite(strDescrRiga & vbCrLf & vbCrLf)

                bRiuscita = True

            End If

            ' In simulation the XML path is stored whether generation succeeded or failed.
            If bSimulazione = True Then
                drRow("hh_path_xml_sim") = strXmlSimulazione
            End If

            ' Accept and save run for failed rows too, so their failure notes are persisted.
            drRow.AcceptChanges()

            SalvaRigaSpecifica(drRow)

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Return False
        Finally

            bCambioStatoAutomatico = False

        End Try

    End Function


    ''' <summary>
    ''' This is the batch form. It opens one log for the run, skips non-imported rows when bDaFirma
    ''' is set, and accepts and saves every processed row whatever the outcome. It calls the
    ''' overload without strMsg, so the worker's informational messages do not reach this log. For
    ''' example, with bDaFirma and states imported, archived, imported, three rows are processed and
    ''' one is skipped.
    ''' </summary>
    Public Overridable Function GenerazioneFatturaElettronica(ByVal bSimulazione As Boolean, ByVal bDaFirma As Boolean, ByVal drRows() As DataRow) As Boolean
        Dim idBusinessFile As Integer = 0
        Dim strErrori As String = ""
        Dim strDescrRiga As String = ""
        Dim importoBollo As Decimal = 0
        Dim strBeneficiario As String = ""
        Dim strCausale As String = ""
        Dim strNote As String = ""
        Dim strDescrOperazione As String = ""
        Dim strXmlSimulazione As String = ""
        Dim strObblCig As String = ""

        Try

            bCambioStatoAutomatico = True

            ' In simulation the log title gets the "SIMULAZIONE " prefix. Otherwise it is the
            ' plain text.
            strDescrOperazione = IIf(bSimulazione = True, "SIMULAZIONE ", "").ToString & "GENERAZIONE FATTURE E ARCHIVIAZIONE IN BUSINESSFILE"

            LogStart("BNQQCOFE_Archiviazione", strDescrOperazione)

            For Each dr As DataRow In drRows


                ' Continue For skips the row entirely: it is not logged, changed or saved.
                If bDaFirma = True And NTSCStr(dr("xx_stato")) <> STATO_IMPORTATO_COD Then
                    Continue For
                End If


                strDescrRiga = NTSCStr(dr.Item("xx_tipork")) & " numero: " & NTSCInt(dr.Item("hh_numdoc")) & " - serie: '" & NTSCStr(dr.Item("hh_serie")) & "' - anno: " & NTSCInt(dr.Item("hh_anno"))

                If GenerazioneFatturaElettronicaSingoloDocumento(bSimulazione, dr, idBusinessFile, strObblCig, importoBollo, strBeneficiario, strCausale, strNote, strXmlSimulazione, strErrori) = False Then

                    dr.Item("hh_note") = IIf(bSimulazione = True, "Simulazione fallita, cause:  ", "Generazione/archiviazione fallita, cause: ").ToString & strErrori

                    LogWrite(strDescrRiga & vbCrLf & IIf(bSimulazione = True, "SIMULAZIONE FALLITA", "NON ARCHIVIATA").ToString & vbCrLf & "Cause errore:" & vbCrLf & strErrori & vbCrLf & vbCrLf)

                Else

                    dr.Item("hh_Obbl_CIG") = strObblCig
                    dr.Item("hh_xxbollo") = importoBollo
                    dr.Item("hh_beneficiario") = strBeneficiario
                    dr.Item("hh_causale") = strCausale
                    dr.Item("hh_note_descr") = strNote
                    dr.Item("hh_note") = IIf(bSimulazione = True, "Simulazione OK", "Archiviazione OK").ToString
                    dr.Item("hh_Id_BusinessFile") = idBusinessFile
                    dr.Item("xx_stato") = STATO_ARCHIVIATO_COD

                    LogWrite(strDescrRiga & vbCrLf & IIf(bSimulazione = True, "SIMULAZIONE RIUSCITA - XML: " & strXmlSimulazione, "CORRETTAMENTE ARCHIVIATA").ToString & vbCrLf & vbCrLf)

                End If

                If bSimulazione = True Then
                    dr("hh_path_xml_sim") = strXmlSimulazione
                End If

                dr.AcceptChanges()

                SalvaRigaSpecifica(dr)

            Next

            ' Every processed row was already accepted one by one. This also clears any edits left
            ' on the other rows of the table.
            dsShared.Tables(TESTA).AcceptChanges()


            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Return False
        Finally
            ' The flag and the log are reset even when the loop ends with an exception.
            bCambioStatoAutomatico = False
            ChiudiFileLog()
        End Try
    End Function

    ''' <summary>
    ''' Funzione implementata per tutti i gestionali a parte SCI e SGW
    ''' </summary>
    ''' <param name="strObblCig"></param>
    ''' <param name="strCausale"></param>
    ''' <param name="bSimula"></param>
    ''' <param name="idBusinessFile"></param>
    ''' <param name="drRowOriginale"></param>
    ''' <param name="strErrore"></param>
    ''' <param name="strNote"></param>
    ''' <param name="strBeneficiario"></param>
    ''' <param name="pathXmlSimulazione"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GenerazioneFatturaElettronicaSingoloDocumento(ByVal bSimula As Boolean, _
                                                                   ByVal drRowOriginale As DataRow, _
                                                                   ByRef idBusinessFile As Integer, _
                                                                   ByRef strObblCig As String, _
                                                                   ByRef importoBollo As Decimal, _
                                                                   ByRef strBeneficiario As String, _
                                                                   ByRef strCausale As String, _
                                                                   ByRef strNote As String, _
                                                                   ByRef pathXmlSimulazione As String, _
                                                                   ByRef strErrore As String) As Boolean
        ' This gives the worker a local message variable whose content is then dropped, for
        ' callers that do not show informational text.
        Dim strMsg As String = ""
        Return GenerazioneFatturaElettronicaSingoloDocumento(bSimula, drRowOriginale, idBusinessFile, strObblCig, importoBollo, strBeneficiario, strCausale, strNote, pathXmlSimulazione, strErrore, strMsg)
    End Function

    ''' <summary>
    ''' Funzione implementata per tutti i gestionali a parte SCI e SGW
    ''' </summary>
    ''' <param name="strObblCig"></param>
    ''' <param name="strCausale"></param>
    ''' <param name="bSimula"></param>
    ''' <param name="idBusinessFile"></param>
    ''' <param name="drRowOriginale"></param>
    ''' <param name="strErrore"></param>
    ''' <param name="strNote"></param>
    ''' <param name="strBeneficiario"></param>
    ''' <param name="pathXmlSimulazione"></param>
    ''' <param name="strMsg">Messaggio informativo notificato dai metodi richiamati all'interno del metodo principale.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GenerazioneFatturaElettronicaSingoloDocumento(ByVal bSimula As Boolean, _
                                                                   ByVal drRowOriginale As DataRow, _
                                                                   ByRef idBusinessFile As Integer, _
                                                                   ByRef strObblCig As String, _
                                                                   ByRef importoBollo As Decimal, _
                                                                   ByRef strBeneficiario As String, _
                                                                   ByRef strCausale As String, _
                                                                   ByRef strNote As String, _
                                                                   ByRef pathXmlSimulazione As String, _
                                                                   ByRef strErrore As String, _
                                                                   ByRef strMsg As String) As Boolean


        ' The steps run in a fixed order, and each must succeed before the next: due dates,
        ' refreshing the document tables, the pre-archive checks, attachments, building the
        ' invoice structure, and then simulation or archiving. Any failure copies strMsg into
        ' strErrore and returns False, leaving the ByRef outputs other than idBusinessFile as the
        ' caller passed them. idBusinessFile is reset first, so a simulation or early failure
        ' reports 0.
        Dim strNomeFileFattura As String = ""
        ' This starts as Nothing and is passed to the data-layer table update. Every later step
        ' reads drRow, not drRowOriginale, so it sees the document as refreshed by that update. If
        ' it is still Nothing, the first read throws and the catch below turns that into the error
        ' text.
        Dim drRow As DataRow = Nothing

        Try
            idBusinessFile = 0

            ' The document key is taken from the original row as codditt, hh_tipork, hh_anno,
            ' hh_serie and hh_numdoc. The due dates are computed before the table update that
            ' reuses them.
            If CalcolaScadenze(NTSCStr(drRowOriginale.Item("codditt")), NTSCStr(drRowOriginale.Item("hh_tipork")), NTSCInt(drRowOriginale.Item("hh_anno")), NTSCStr(drRowOriginale.Item("hh_serie")), NTSCInt(drRowOriginale.Item("hh_numdoc")), strMsg) = False Then
                strErrore = strMsg
                Return False
            End If


            'REIMPOSTO IL TOTALE NETTO, SCADENZE..
            If oCldCofe.AggiornaTabelleDocumento(CLDQQCOFE.EnumTipoOperazAggTabelleFatt.UPDATE, NTSCStr(drRowOriginale.Item("codditt")), NTSCStr(drRowOriginale.Item("hh_tipork")), NTSCInt(drRowOriginale.Item("hh_anno")), NTSCStr(drRowOriginale.Item("hh_serie")), NTSCInt(drRowOriginale.Item("hh_numdoc")), False, True, Me.bModuloCOGEAttivo, Me.bModuloCONAIAttivo, Me.bForzaScadSaldate, NTSCInt(drRowOriginale.Item("hh_Id_DatiGenerali")), Me.bPopolAutomaticoBeneficiario, Me.bAddNoteADescrRiga, True, Me.sStringaDescrRigaVuota, drRow, strMsg) = False Then
                strErrore = strMsg
                Return False
            End If

            '###################################
            ' EFFETTUO I CONTROLLI PRE-AZIONE
            '###################################
            If TestPreArchivia(drRow, strMsg) = False Then
                strErrore = strMsg
                Return False
            End If

            '#######################################
            'POPOLAMENTO ALLEGATI ED INSERIMENTO
            '#######################################
            If PopolaAllegati(drRow, strMsg) = False Then
                strErrore = strMsg
                Return False
            End If


            '###################################
            'PREPARO L'XML SENZA CREARE FILE
            '###################################
            Dim strutturaFattura As FattElettrScambio.FatturaElettronicaType = Nothing

            ' One in-memory structure serves both branches, built from the hh_Id_DatiGenerali of
            ' the refreshed row.
            If CreazioneStrutturaDatiFattElettr(NTSCInt(drRow.Item("hh_Id_DatiGenerali")), strutturaFattura, strMsg) = False Then
                strErrore = strMsg
                Return False
            End If


            ' Simulation never calls BusinessFile, so idBusinessFile stays 0 and only
            ' pathXmlSimulazione is produced.
            If bSimula = True Then

                If SimulazioneGenerazioneFatturaElettronica(strutturaFattura, pathXmlSimulazione, strErrore) = False Then
                    Return False
                End If

            Else


                ' This is filled by the archive call but is not read afterwards in this method.
                Dim isPresenteNelBF As Boolean = False

                'OK, ABBIAMO I TEMPLATE. ADESSO INVIAMOLI A BUSINESSFILE PER LA TRANSFORMAZIONE E CONTESTUALMENTE IL SALVATAGGIO

                If GeneraArchiviaInBF(NTSCStr(drRow.Item("codditt")), strutturaFattura, NTSCStr(drRow.Item("hh_tipork")), NTSCInt(drRow.Item("hh_anno")), NTSCStr(drRow.Item("hh_serie")), NTSCInt(drRow.Item("hh_numdoc")), NTSCInt(drRow.Item("hh_Id_BusinessFile")), isPresenteNelBF, strNomeFileFattura, idBusinessFile, strErrore) = False Then
                    ' When archiving fails, the data layer is asked to drop the document's
                    ' BusinessFile reference before the failure is returned.
                    oCldCofe.EliminaRiferimentoABF(NTSCInt(drRow.Item("hh_Id_DatiGenerali")))
                    Return False
                End If

                ' The local copy is made only in simplified mode and only when archiving returned
                ' a non-blank file name.
                If bFatturazioneSemplificata AndAlso strNomeFileFattura.Trim <> "" Then
                    CopiaInLocaleFattElettrSemplificata(strNomeFileFattura)
                End If


            End If

            ' These outputs are read from the refreshed row, so the callers write back the values
            ' as updated during generation.
            strObblCig = NTSCStr(drRow.Item("hh_Obbl_CIG"))
            importoBollo = NTSCDec(drRow.Item("hh_xxbollo"))
            strBeneficiario = NTSCStr(drRow.Item("hh_beneficiario"))
            strCausale = NTSCStr(drRow.Item("hh_causale"))
            strNote = NTSCStr(drRow.Item("hh_note_descr"))

            Return True
        Catch ex As Exception
            ' Exceptions become error text and return False here instead of being rethrown, so the
            ' batch callers record them as a failed row and carry on.
            strErrore = ex.ToString
            Return False
        End Try
    End Function
#End Region


End Class
