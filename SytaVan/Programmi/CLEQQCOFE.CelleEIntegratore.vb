' Validates cell edits on two in-memory tables and links them to an external invoice integrator:
' the main grid table TESTA in dsShared and an order-data table in dsDatiOrdine. The Before/After
' column handlers run generic checks and then use reflection to call a per-column method named
' after the column, if one exists. The shared string strPrevCelValue lets the After handler skip
' columns whose Before handler saw no real change. The integrator object is created lazily by
' IstanziaObjInterfacciaBF, and the wrapper functions report its failures through a Boolean result
' and a ByRef error string. Order data must be opened with DatiOrdineAcq_Apri before edits fire
' the handlers that assign new ids, and before DatiOrdineAcq_RecordSalva persists the pending
' rows.
Imports System.IO
Imports System.Windows.Forms
Imports FattElettrScambio
Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

    '-----------------------------------------------------
    ' Operazioni specifiche sulle celle
    '----------------------------------------------------------

    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Filled by CheckCellaShort with the message that is thrown when the length or
        ' numeric-format check fails.
        Dim strError As String = ""
        Try
            'Standard: Non continuo se sono in Unload oppure è attivato flag di non eseguire la routine
            If bInUnload Then Exit Sub
            ' Both flags end the handler before any check, so no per-column routine runs while
            ' either flag is set.
            If bNonValidare Then Exit Sub

            ' Verifico se il nuovo valore è diverso da quello presente 
            If CLN__STD.ValoriUguali(CLN__STD.NTSCStr(e.ProposedValue), CLN__STD.NTSCStr(e.Row(e.Column.ColumnName))) Then
                ' Assigns rather than appends, so only this column's marker is kept. For column
                ' hh_xxbollo it holds "HH_XXBOLLO;", which AfterColUpdate finds and removes so
                ' that unchanged values skip the grid refresh and the After routines.
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            '-- Controllo lunghezza campi e formato campi numerici
            If Not CLN__STD.CheckCellaShort(e, strError) Then
                ' The exception goes to the Catch below. It leaves the handler, and so makes
                ' ColumnChanging reject the proposed value, only when GestErrorCallThrow returns
                ' True; otherwise it is reported as a remote event.
                Throw New NTSException(strError)
            End If

            ' Richiamo routine specifica di validazione se è in CLE  
            Dim strRoutineToCall As String
            ' Lower-casing the column name means a per-column routine must be spelled with a
            ' lowercase suffix, for example BeforeColUpdate_hh_xxbollo. GetMethod without binding
            ' flags is case-sensitive and finds public methods only, including overrides in
            ' derived types.
            strRoutineToCall = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim MetodoSpecifico As System.Reflection.MethodInfo = Me.GetType.GetMethod(strRoutineToCall)
            If Not MetodoSpecifico Is Nothing Then
                ' The routine receives the same sender and event args, so it can still change
                ' e.ProposedValue before the column takes the value.
                MetodoSpecifico.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reached through the reflection call in BeforeColUpdate. A proposed value that converts to -1
    ''' is replaced by the value the row already holds, so the column keeps its old amount and the
    ''' user is told to choose a valid entry.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_hh_xxbollo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            '-- Questa routine viene richiamata prima del Before standard 
            ' Validazione del campo importo Bollo, non si possono impostare stringhe vuote
            If CLN__STD.NTSCDec(e.ProposedValue) = -1 Then
                e.ProposedValue = e.Row("hh_xxbollo")
                ThrowRemoteEvent(New NTSEventArgs("", "Selezionare una voce valida per il bollo"))
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a column change. It stops early for columns marked as unchanged, then raises a
    ''' "GRIAGG" event carrying "table§column" and dispatches to AfterColUpdate_&lt;column&gt;.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim methodName As String
        Dim ocleLocal As System.Reflection.MethodInfo
        Try
            '-- Standard: Non continuo se sono in Unload oppure è attivato flag di non eseguire la routine
            If bInUnload Then Exit Sub
            If bNonValidare Then Exit Sub

            '-- Routine standard di gestione prev cell value
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes just this column's marker, which is its name plus one character for the
                ' ";". For "HH_XXBOLLO;" that is Remove(0, 11), leaving an empty string, so the
                ' next real change to the column is processed normally.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            '-- Sblocco l'evento di aggiornamento griglia per evenutali pulizie
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            '-- Comando che richiede un EndEdit
            If bEndEditET Then
                ' Runs only when bEndEditET is set; otherwise the row stays in its current edit
                ' state.
                e.Row.EndEdit()
                e.Row.EndEdit()       '-- e2e serve la duplicazione per la data
            End If

            ' Richiamo routine specifica di validazione se è in CLE  
            methodName = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            ' Same lowercase naming rule as in BeforeColUpdate, with the prefix AfterColUpdate_.
            ocleLocal = Me.GetType.GetMethod(methodName)
            If Not ocleLocal Is Nothing Then
                ocleLocal.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only blocks the change to "S"; setting "N" always passes. If the row's hh_xxbollo converts
    ''' to -1, the proposed "S" becomes "N" and a message is raised, so such a row can never be
    ''' selected.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_xx_selezionato(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            '-- Questa routine viene richiamata prima del Before standard 
            '-- Se l'importo bollo è impostato a -1, allora non devo permettere di selezionare la riga
            If CLN__STD.NTSCStr(e.ProposedValue) = "S" Then
                If CLN__STD.NTSCDec(e.Row("hh_xxbollo")) = -1 Then
                    e.ProposedValue = "N"
                    ThrowRemoteEvent(New NTSEventArgs("", "Non è possibile selezionare un documento per cui non è stato impostato il bollo!"))
                End If
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When bCambioStatoAutomatico is set, any state value is accepted without calling CambioStato,
    ''' so code that changes states itself can skip the interactive check.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_xx_stato(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If Not bCambioStatoAutomatico Then
                ' CambioStato decides whether the move from the current xx_stato to the proposed
                ' one is allowed; when it returns False, the column keeps its current value.
                If Not CambioStato(e.Row, CLN__STD.NTSCStr(e.ProposedValue)) Then
                    e.ProposedValue = e.Row("xx_stato")
                End If
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the stamp amount on one row or on a filtered set, saves each changed row, then
    ''' generates invoices for the changed rows that are archived. Returns True on success; on a
    ''' caught error that is not rethrown, it returns the Boolean default False.
    ''' </summary>
    Public Overridable Function SetBollo(ByVal impostaTutti As Boolean, ByVal idDatiGenerali As Integer, ByVal statoRiga As String, ByVal importoBollo As Decimal) As Boolean
        '-- Se impostaTutti = True, allora cerco tutti i record visibili (dal filtro sullo stato corrente) che hanno importo di bollo diverso da quello di input e per cui come tipo bollo si deve addebitare in fattura
        '-- altrimenti imposto il bollo solo sul record con l'idDatiGenerali indicato
        Dim selectedRows() As DataRow = Nothing
        Dim bFatturazioneEseguita As Boolean = False

        Try
            '-- Deseleziono le righe
            selectedRows = dsShared.Tables(TESTA).Select("xx_selezionato='S'")
            For Each dr As DataRow In selectedRows
                If CLN__STD.NTSCStr(dr("xx_selezionato")) <> "N" Then dr("xx_selezionato") = "N"
            Next
            selectedRows = Nothing

            '-- Seleziono le righe
            If impostaTutti Then
                ' Bulk mode picks rows whose hh_bolloindoc is 'D', whose state equals statoRiga
                ' and whose amount differs from importoBollo. CStrSQL and CDblSQL format the
                ' values as filter literals.
                selectedRows = dsShared.Tables(TESTA).Select("hh_bolloindoc = 'D' and xx_stato=" & CLN__STD.CStrSQL(statoRiga) & " and hh_xxbollo <> " & CLN__STD.CDblSQL(importoBollo))
            Else
                ' Single mode matches the row by hh_id_datigenerali, whatever its state or current
                ' amount.
                selectedRows = dsShared.Tables(TESTA).Select("hh_id_datigenerali=" & idDatiGenerali.ToString)
            End If

            If Not selectedRows Is Nothing Then
                For Each dr As DataRow In selectedRows
                    ' Rows already holding importoBollo are left untouched, so they are neither
                    ' saved nor selected for generation.
                    If CLN__STD.NTSCDec(dr("hh_xxbollo")) <> importoBollo Then
                        dr("hh_xxbollo") = importoBollo
                        '-- Se la riga è archiviata, allora devi anche selezionarla
                        If CLN__STD.NTSCStr(dr("xx_stato")) = CLN__STD.NTSCStr(STATO_ARCHIVIATO_COD) Then dr("xx_selezionato") = "S"
                        ' Each changed row is saved at once, before invoice generation runs.
                        SalvaDatiRigaBusiness(dr)
                    End If
                Next

                '-- Genero le fatture solo per le righe archiviate e selezionate
                selectedRows = dsShared.Tables(TESTA).Select("xx_selezionato='S' and xx_stato = " & CLN__STD.CStrSQL(STATO_ARCHIVIATO_COD))
                ' Only rows marked "S" in the loop above qualify, because every selection was
                ' cleared first. If three rows changed and two are archived, two rows reach
                ' generation.
                If selectedRows.Length > 0 Then
                    bFatturazioneEseguita = True
                    ' The generated rows are deselected afterwards, and the completion message
                    ' appears only when at least one row was processed.
                    GenerazioneFatturaElettronica(False, False, selectedRows)
                    '-- Deseleziono le righe
                    For Each dr As DataRow In selectedRows
                        If CLN__STD.NTSCStr(dr("xx_selezionato")) <> "N" Then dr("xx_selezionato") = "N"
                    Next
                    oApp.MsgBoxInfo("Operazione completata!")
                End If
            End If
            ' Marks every TESTA row as unchanged, so a later SalvaRiga does not save these rows
            ' again.
            dsShared.Tables(TESTA).AcceptChanges()
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ' The log is closed only when generation ran, including when it ended in an exception.
            If bFatturazioneEseguita Then ChiudiFileLog()
        End Try
    End Function

#Region "Gestione integratore business file"
    ''' <summary>
    ''' Returns True when File.Delete completes, which also happens when the file does not exist.
    ''' Any exception is swallowed, and the function then returns the Boolean default False.
    ''' </summary>
    Public Overridable Function CancellaFile(ByVal pathFile As String) As Boolean
        Try
            File.Delete(pathFile)
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates the integrator object once and reuses it. Returns False, leaving _ocleBusF as
    ''' Nothing, when the library cannot be loaded or Init fails, so a later call tries again.
    ''' </summary>
    Public Overridable Function IstanziaObjInterfacciaBF() As Boolean
        Dim strError As String = ""
        Dim ocleBf As Object = Nothing

        If Not _ocleBusF Is Nothing Then Return True

        ' Removing before adding keeps the resolver registered once, however many times creation
        ' is retried.
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        ' On a load failure, bBusinessFileNonTrovato records that the integrator library was not
        ' found.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", ocleBf, strError) Then
            bBusinessFileNonTrovato = True
            Return False
        End If

        _ocleBusF = CType(ocleBf, CLEHHBUSF)
        ' Same remove-then-add pattern, so that events from the integrator reach
        ' GestioneEccezioniBF once.
        RemoveHandler CType(_ocleBusF, CLE__BASN).RemoteEvent, AddressOf GestioneEccezioniBF
        AddHandler CType(_ocleBusF, CLE__BASN).RemoteEvent, AddressOf GestioneEccezioniBF

        ' On a failed Init, the handler is detached before the reference is dropped, so the
        ' discarded object no longer calls back into this class.
        If Not _ocleBusF.Init(oApp, oScript, oCleComm) Then
            RemoveHandler CType(_ocleBusF, CLE__BASN).RemoteEvent, AddressOf GestioneEccezioniBF
            _ocleBusF = Nothing
            Return False
        End If
        ' Gives the integrator a back-reference to this object after a successful Init.
        _ocleBusF.Entity = Me
        Return True
    End Function

    ''' <summary>
    ''' Handles events raised by the integrator. Yes/no questions are shown to the user with Yes as
    ''' the default, and the answer goes back through e.RetValue as "YES" or "NO". The
    ''' "IstanziaIntegrBF|" request is ignored, and every other event is passed on to this object's
    ''' own listeners.
    ''' </summary>
    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
        Select Case e.TipoEvento
            Case "MSG_NOYES", "MSG_YESNO"
                '-- Rigiro tutto all'utente
                If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = DialogResult.Yes Then
                    e.RetValue = "YES"
                Else
                    e.RetValue = "NO"
                End If
            Case "IstanziaIntegrBF|"
                '-- non faccio nulla in quanto l'integratore è già istanziato
            Case Else
                ThrowRemoteEvent(e)
        End Select
    End Sub

    ''' <summary>
    ''' Thin wrapper on the integrator for the current company. It returns False with the
    ''' integrator's errors in strErrori; on an exception, strErrori gets the full exception text
    ''' and the function returns the default False.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaInBf(ByVal idConsoleFattElettrBF As Integer, ByRef strErrori As String) As Boolean
        Try
            If Not ObjBusf.FattElettr_FatturaElettronicaCancella(strDittaCorrente, idConsoleFattElettrBF, strErrori) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function


    ''' <summary>
    ''' Same result contract as CancellazioneFatturaInBf. Through its ByRef parameter, the
    ''' integrator returns the XML it would produce.
    ''' </summary>
    Public Overridable Function SimulazioneGenerazioneFatturaElettronica(ByVal dati As FatturaElettronicaType, ByRef fatturaXmlGenerata As String, ByRef strErrori As String) As Boolean
        Try
            If Not ObjBusf.FattElettr_SimulazioneGenerazioneFatturaElettronica(strDittaCorrente, dati, fatturaXmlGenerata, strErrori) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other wrappers, it uses the company code passed in as dittaBus. The integrator's
    ''' outputs come back through the ByRef flag, XML and console id, with the same False/strErrori
    ''' contract.
    ''' </summary>
    Public Overridable Function GeneraArchiviaInBF(ByVal dittaBus As String, ByVal dati As FatturaElettronicaType,
       ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer, ByVal idBusinessFileFattDaRigenerare As Integer,
                                              ByRef bCancellazioneEffettuata As Boolean,
                                              ByRef fatturaXmlGenerata As String, ByRef idConsoleFattElettrBF As Integer, ByRef strErrori As String) As Boolean
        Try
            If Not ObjBusf.FattElettr_GenerazioneFatturaElettronica(dittaBus, dati, tipork, anno, serie, numdoc, idBusinessFileFattDaRigenerare, bCancellazioneEffettuata, fatturaXmlGenerata, idConsoleFattElettrBF, strErrori) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Saves every added or modified TESTA row. It stops at the first failing row without calling
    ''' AcceptChanges, so every changed row, including any already saved, stays pending.
    ''' </summary>
    Public Overridable Function SalvaRiga() As Boolean
        Try
            Dim ar() As DataRow = Nothing

            ' With no dataset or no tables there is nothing to save, and the call counts as a
            ' success.
            If dsShared Is Nothing OrElse dsShared.Tables.Count = 0 Then Return True

            '-- Recupero elenco righe inserite e modificate nel datatable principale
            ar = dsShared.Tables(TESTA).Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
            If ar.Length = 0 Then Return True

            '-- Salvo le singole righe nel business file
            For Each dr As DataRow In ar
                If Not SalvaRigaSpecifica(dr) Then Return False
            Next

            '-- Accetto le modifiche
            dsShared.Tables(TESTA).AcceptChanges()

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' A Nothing row counts as saved. Notes and attachments are saved first, and the linked
    ''' business-file record is updated only when that save succeeds.
    ''' </summary>
    Public Overridable Function SalvaRigaSpecifica(ByVal drRiga As DataRow) As Boolean
        Try
            If drRiga Is Nothing Then Return True

            '-- Salvo gli eventuali note e allegati
            If Not SalvaDatiRigaBusiness(drRiga) Then
                Return False
            End If

            '-- Aggiorno il campo note nel busines file associato
            If CLN__STD.NTSCInt(drRiga("hh_Id_BusinessFile")) <> 0 Then
                Dim dataregistrazione As DateTime = Date.MinValue

                '-- Verifico se la data registrazione è valorizzata
                If drRiga("dataregistrazione").ToString <> Nothing Then
                    dataregistrazione = CLN__STD.NTSCDate(drRiga("dataregistrazione"))
                End If

                If Not ObjBusf.FattElettr_Console_UpdateCampiBf(CLN__STD.NTSCStr(drRiga("codditt")), CLN__STD.NTSCInt(drRiga("hh_Id_BusinessFile")), CLN__STD.NTSCStr(drRiga("hh_note_descr")), CLN__STD.NTSCInt(drRiga("numeroregistrazione")), dataregistrazione) Then Return False
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Delegates to oCldCofe. The rows changed in SetBollo and in SalvaRigaSpecifica are saved
    ''' through this method.
    ''' </summary>
    Public Overridable Function SalvaDatiRigaBusiness(ByVal drRiga As DataRow) As Boolean
        Try
            Return oCldCofe.SalvaDatiRigaBusiness(drRiga)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reloads the order data for idBusRifPerInsCig into a new DataSet. Handlers are detached from
    ''' the old table first, so it stops calling back here after being replaced.
    ''' </summary>
    Public Overridable Function DatiOrdineAcq_Apri() As Boolean
        Try
            If dsDatiOrdine IsNot Nothing Then
                RemoveHandler dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).ColumnChanging, AddressOf BeforeColUpdate_DatiOrdineAcq
                RemoveHandler dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).ColumnChanged, AddressOf AfterColUpdate_DatiOrdineAcq
            End If

            dsDatiOrdine = New DataSet

            '-- In base alla pagina in cui è attivato il CIG apro i rapporti collegati
            If Not oCldCofe.DatiOrdineAcq_Apri(idBusRifPerInsCig, dsDatiOrdine) Then Return False


            ' Handlers are attached only after a successful load. If the load returns False, the
            ' new dataset is kept but raises no column events here.
            AddHandler dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).ColumnChanging, AddressOf BeforeColUpdate_DatiOrdineAcq
            AddHandler dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).ColumnChanged, AddressOf AfterColUpdate_DatiOrdineAcq

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Works like AfterColUpdate but skips the bInUnload/bNonValidare checks and always calls
    ''' EndEdit. It uses the same shared strPrevCelValue field and dispatches to
    ''' AfterColUpdate_DatiOrdineAcq_&lt;column&gt;.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_DatiOrdineAcq(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim methodName As String
        Dim ocleLocal As System.Reflection.MethodInfo
        Try
            '-- Routine standard di gestione prev cell value
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            '-- Sblocco l'evento di aggiornamento griglia per evenutali pulizie
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            '-- Comando che richiede un EndEdit
            e.Row.EndEdit()
            e.Row.EndEdit()       '-- e2e serve la duplicazione per la data

            ' Richiamo routine specifica di validazione se è in CLE  
            methodName = "AfterColUpdate_DatiOrdineAcq_" & e.Column.ColumnName.ToLower
            ocleLocal = Me.GetType.GetMethod(methodName)
            If Not ocleLocal Is Nothing Then
                ocleLocal.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Has no unchanged-value check. Any column edit first checks length and format, then makes
    ''' sure the row has ids, and then calls BeforeColUpdate_DatiOrdineAcq_&lt;column&gt; if it
    ''' exists.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_DatiOrdineAcq(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strError As String = ""
        Dim strRoutineToCall As String
        Try
            '-- Controllo lunghezza campi e formato campi numerici
            If Not CLN__STD.CheckCellaShort(e, strError) Then Throw New NTSException(strError)
            '-- Impostazione riga AddNew
            If Not bInOnAddNewRowOrdi Then DatiOrdineAcq_OnAddNewRow(e.Row)

            ' Richiamo routine specifica di validazione se è in CLE  
            strRoutineToCall = "BeforeColUpdate_DatiOrdineAcq_" & e.Column.ColumnName.ToLower
            ' Uses the same lowercase-suffix naming rule as the main-table handlers.
            Dim MetodoSpecifico As System.Reflection.MethodInfo = Me.GetType.GetMethod(strRoutineToCall)
            If Not MetodoSpecifico Is Nothing Then
                MetodoSpecifico.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Gives a new order row the next Id_DatiOrdineAcquisto and links it to idBusRifPerInsCig. The
    ''' bInOnAddNewRowOrdi flag keeps the column writes below from re-entering this method through
    ''' BeforeColUpdate_DatiOrdineAcq.
    ''' </summary>
    Public Overridable Sub DatiOrdineAcq_OnAddNewRow(ByVal dr As DataRow)
        Dim nProgr As Integer = 0
        Dim arDtOrdAcq() As DataRow = Nothing
        Try
            ' Returns before the flag is set; the Finally block still clears it.
            If dr Is Nothing Then Exit Sub
            bInOnAddNewRowOrdi = True
            '-- imposto un nuovo id e id_Datigenerali se la riga ordine è nuova
            If CLN__STD.NTSCInt(dr("Id_DatiOrdineAcquisto")) = 0 Or CLN__STD.NTSCInt(dr("Id_DatiGenerali")) = 0 Then
                '-- recupero l'ultimo rif.
                arDtOrdAcq = dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).Select("", "Id_DatiOrdineAcquisto DESC")
                ' The first row of the descending sort holds the highest id. With ids 3 and 7 in
                ' the table, nProgr becomes 8; with an empty table it becomes 1.
                If arDtOrdAcq.Length > 0 Then nProgr = CLN__STD.NTSCInt(arDtOrdAcq(0)("Id_DatiOrdineAcquisto"))
                nProgr += 1
                dr("Id_DatiOrdineAcquisto") = nProgr
                ' Both ids are rewritten even when only one of them was 0.
                dr("Id_DatiGenerali") = idBusRifPerInsCig
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        Finally
            ' The flag is cleared even after an error, so later edits still assign ids.
            bInOnAddNewRowOrdi = False
        End Try
    End Sub

    ''' <summary>
    ''' nRow indexes the rows matched by strFilter, so the caller must pass the filter and position
    ''' that match the row shown. RejectChanges restores the row's original values, and an index out
    ''' of range ends in the Catch.
    ''' </summary>
    Public Overridable Sub DatiOrdineAcq_Ripristina(ByVal nRow As Integer, ByVal strFilter As String)
        '------------------------------------------------------------------------------
        ' Metodo che ripristina la riga all'interno di un datatable
        '------------------------------------------------------------------------------
        Try
            ' Select returns rows in the table's default order, so the position must be counted in
            ' that order.
            dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).Select(strFilter)(nRow).RejectChanges()
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' For each added or modified order row, cross-table tests run first and then the row is saved
    ''' through oCldCofe. The first failure returns False and skips AcceptChanges, so earlier rows
    ''' in the loop stay marked as pending.
    ''' </summary>
    Public Overridable Function DatiOrdineAcq_RecordSalva() As Boolean
        Try
            Dim ar() As DataRow = Nothing

            '-- Recupero elenco righe inserite e modificate nel datatable principale
            ar = dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
            If ar.Length = 0 Then Return True

            '-- Salvo le singole righe dell'ordine
            For Each dr As DataRow In ar
                '-- esegue Test incrociati e assegnamenti su altri Datatable
                If Not DatiOrdineAcq_TestPreSalva(dr) Then Return False
                ' Each row is saved only after its own pre-save tests pass.
                If Not oCldCofe.DatiOrdineAcq_Salva(False, dr) Then Return False
            Next

            '-- Confermo le modifiche in memoria
            dsDatiOrdine.AcceptChanges()

            ' Returns True once every pending row has passed its tests and been saved and all
            ' changes are accepted.
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
#End Region

End Class
