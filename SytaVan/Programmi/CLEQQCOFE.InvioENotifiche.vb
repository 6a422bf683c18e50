' Passes the electronic-invoice console's actions to ObjBusf, always with strDittaCorrente as the
' company. These actions are signing, sending, reading SdI notifications, changing a document's
' state and recalculating invoice data. The batch methods turn the selected DataRows into a list
' of hh_Id_BusinessFile ids, filtered by xx_stato, and skip the remote call when the list ends up
' empty. Most methods handle errors the same way: GestError builds the message, then either an
' NTSException is thrown or a remote event is raised, after which a Function falls off its end and
' returns False. The logging methods rely on the order LogStart, then LogWrite, then
' ChiudiFileLog.
Imports SytaVan.CLN__STD
Imports System.IO
Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

    '-------------------
    '- Oggetti Classe -
    '-------------------

    '---------------------
    '- Metodi Pubblici  -
    '---------------------

    Public Overridable Sub CopiaInLocaleFattElettrSemplificata(ByVal pathFatturaGenerata As String)
        ' dstFile is reused: it first holds the target folder and then the full target file path.
        Dim dstFile As String = ""
        Try

            dstFile = Path.Combine(oApp.AscDir, "Fatture_Elettroniche_Xml")
            'creo cartella se non esiste
            If Not System.IO.Directory.Exists(dstFile) Then System.IO.Directory.CreateDirectory(dstFile)

            ' Only the file name of the source is kept, so "C:\tmp\IT01.xml" is copied to
            ' AscDir\Fatture_Elettroniche_Xml\IT01.xml.
            dstFile = Path.Combine(dstFile, Path.GetFileName(pathFatturaGenerata))
            ' Overwrite is True, so an older copy with the same name is replaced. Any failure,
            ' such as a missing source or a denied folder, is swallowed by the empty Catch, and
            ' the caller gets no signal.
            File.Copy(pathFatturaGenerata, dstFile, True)

        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Function FirmaDocumenti(ByVal drRows As DataRow()) As Boolean
        ' Collects the business-file ids to sign; rows with a zero id are never added.
        Dim idFatturaList As List(Of Integer) = New List(Of Integer)
        Try
            ' The generation step runs first on the same rows, and a False result stops the method
            ' before anything is signed.
            If Not GenerazioneFatturaElettronica(False, True, drRows) Then
                Return False
            End If

            For Each dr As DataRow In drRows
                ' Only archived rows are signed. Their state is read from the rows after the
                ' generation call has run.
                If NTSCStr(dr("xx_stato")) = STATO_ARCHIVIATO_COD AndAlso NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                    idFatturaList.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                End If
            Next

            ' With no qualifying rows the remote call is skipped and True is still returned, so
            ' True does not mean that anything was signed.
            If idFatturaList.Count > 0 Then
                If Not ObjBusf.FattElettr_Console_FirmaDocumenti(strDittaCorrente, idFatturaList) Then Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function InvioDocumentiASdi(ByVal drRows As DataRow(), ByRef numFattureInviate As Integer) As Boolean
        Dim idFatturaList As List(Of Integer) = New List(Of Integer)
        Try
            ' Not (stato <> FIRMATO And stato <> ARCHIVIATO) is, by De Morgan, stato = FIRMATO Or
            ' stato = ARCHIVIATO, so both signed and archived rows are sent.
            For Each dr As DataRow In drRows
                'solo se firmato o archiviato
                If Not (NTSCStr(dr("xx_stato")) <> STATO_FIRMATO_COD And NTSCStr(dr("xx_stato")) <> STATO_ARCHIVIATO_COD) _
                AndAlso NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                    idFatturaList.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                End If
            Next

            ' When no rows qualify, numFattureInviate keeps whatever value the caller passed in,
            ' because only the remote call writes to it.
            If idFatturaList.Count > 0 Then
                If Not ObjBusf.FattElettr_Console_InvioASdi(strDittaCorrente, idFatturaList, numFattureInviate) Then Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function NumeroGiorniRecuperoEmail(ByRef numGiorniRecupero As Integer) As Boolean
        Try
            ' Pure pass-through: numGiorniRecupero is filled by the remote call, and its value is
            ' meaningful only when True comes back.
            If Not ObjBusf.FattElettr_Console_NumeroGiorniRecuperoEmail(strDittaCorrente, numGiorniRecupero) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function LetturaNotificheDaSdi(ByVal dataInizioRecupero As Date, ByVal bMantieniNotifiche As Boolean) As Boolean
        Try
            ' dataInizioRecupero and bMantieniNotifiche are passed unchanged; all reading of
            ' notifications happens in ObjBusf.
            If Not ObjBusf.FattElettr_Console_LetturaNotificheSdi(strDittaCorrente, dataInizioRecupero, bMantieniNotifiche) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function GetNotificheSdiFattura(ByVal idFattura As Integer, ByRef dsNotifiche As DataSet) As Boolean
        Dim dtNotifiche As DataTable = Nothing
        Try
            ' dtNotifiche is created by the remote call; until then it is Nothing.
            If Not ObjBusf.FattElettr_Console_GetNotificheSdiFattura(strDittaCorrente, idFattura, dtNotifiche) Then
                Return False
            End If

            ' Renaming columns does not create row changes. The whole table is renamed before it
            ' is handed to the caller, so the caller's bindings see the lowercase names and
            ' TABELLA_DATI_NOTIFICHE.
            For Each dc As DataColumn In dtNotifiche.Columns
                dc.ColumnName = dc.ColumnName.ToLower() 'minuscole per rispetto tabelle
            Next
            dtNotifiche.TableName = TABELLA_DATI_NOTIFICHE
            ' AcceptChanges marks every row as Unchanged, so the caller starts from a table with
            ' no pending edits.
            dtNotifiche.AcceptChanges()

            'setto il risultato in un dataset
            dsNotifiche = New DataSet
            dsNotifiche.Tables.Add(dtNotifiche)

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function VisualizzaNotifica(ByVal idNotifica As Integer) As Boolean
        Try
            ' Shows the notification identified by idNotifica; the display itself is done by
            ' ObjBusf.
            If Not ObjBusf.FattElettr_Console_VisualizzaNotifica(strDittaCorrente, idNotifica) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function CancellaNotifica(ByVal idNotifica As Integer) As Boolean
        Try
            ' Deletion is done entirely by ObjBusf, and its Boolean is passed back unchanged.
            If Not ObjBusf.FattElettr_Console_CancellaNotifica(strDittaCorrente, idNotifica) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function InvioDocumentiDocEasy(ByVal drRows As DataRow(), ByRef numFattureInviate As Integer) As Boolean
        Dim idFatturaList As List(Of Integer) = New List(Of Integer)
        Try
            For Each dr As DataRow In drRows
                'solo se archivaio (perchè se inviato occorr aspettare stato provider)
                If NTSCStr(dr("xx_stato")) = STATO_ARCHIVIATO_COD AndAlso NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                    idFatturaList.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                End If
            Next

            If idFatturaList.Count > 0 Then
                If Not ObjBusf.FattElettr_Console_InvioDocEasy(strDittaCorrente, idFatturaList, numFattureInviate) Then Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' byBatch changes how errors are reported: it is passed to the remote call, and in the Catch
    ''' it makes the method return the message in strError instead of throwing or raising an event.
    ''' </summary>
    Public Overridable Function InvioDocumentiProvider(ByVal drRows As DataRow(), ByVal byBatch As Boolean, ByRef numFattureInviate As Integer, ByRef strError As String) As Boolean
        Dim idFatturaList As List(Of Integer) = New List(Of Integer)
        Try
            For Each dr As DataRow In drRows
                'solo se archivaio
                If NTSCStr(dr("xx_stato")) = STATO_ARCHIVIATO_COD AndAlso NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                    idFatturaList.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                End If
            Next

            ' strError is filled only by the remote call or by the batch Catch; otherwise it keeps
            ' the caller's value.
            If idFatturaList.Count > 0 Then
                If Not ObjBusf.FattElettr_Console_InvioProvider(strDittaCorrente, idFatturaList, byBatch, strError, numFattureInviate) Then Return False
            End If

            Return True

        Catch ex As Exception
            ' In batch mode GestError still formats the exception, but the text goes to strError
            ' and False is returned directly, so no user-facing event is raised.
            If byBatch Then
                strError = GestError(ex, Me, "", oApp.InfoError, "", False)
                Return False
            End If

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    'Lettura stato del documento elettronico segnato al provider
    Public Overridable Function LetturaStatoDocEasy(ByVal drRows As DataRow()) As Boolean
        Dim idFatturaList As List(Of Integer) = New List(Of Integer)
        Try
            For Each dr As DataRow In drRows
                'solo se archivaio (tanto gli antri son già in stati definitivi)
                If NTSCStr(dr("xx_stato")) = STATO_ARCHIVIATO_COD AndAlso NTSCInt(dr("hh_Id_BusinessFile")) <> 0 Then
                    idFatturaList.Add(NTSCInt(dr("hh_Id_BusinessFile")))
                End If
            Next

            If idFatturaList.Count > 0 Then
                ' Asks ObjBusf for the state of each archived document; no row state is changed
                ' here.
                If Not ObjBusf.FattElettr_Console_StatoDocEasy(strDittaCorrente, idFatturaList) Then Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Guards that run before any remote call: a document in the importato state cannot be moved,
    ''' and no document can be moved into importato. Each refusal raises a message event and returns
    ''' False.
    ''' </summary>
    Public Overridable Function CambioStato(ByVal drRow As DataRow, ByVal statoDestinazione As String) As Boolean
        Try
            'test su stato sorgente
            If NTSCStr(drRow("xx_stato")) = STATO_IMPORTATO_COD Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, "Non è possibile modificare manualmente lo stato di importato"))
                Return False
            End If

            'test su stato destinazione
            If statoDestinazione = STATO_IMPORTATO_COD Then
                ThrowRemoteEvent(New NTSEventArgs(String.Empty, "Lo stato di destinazione non può essere importato"))
                Return False
            End If

            ' hh_Id_BusinessFile is converted with NTSCInt, and the destination code is passed
            ' exactly as the caller gave it.
            If Not ObjBusf.FattElettr_Console_CambioStato(strDittaCorrente, NTSCInt(drRow("hh_Id_BusinessFile")), statoDestinazione) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Opens the named log, writes one entry and closes it again, so each call produces a complete
    ''' log on its own.
    ''' </summary>
    Public Overridable Sub ScriviLog(ByVal nomeLog As String, ByVal intestazioneLog As String, ByVal strLog As String)
        Try
            LogStart(nomeLog, intestazioneLog, False)
            LogWrite(strLog, True)
            ChiudiFileLog()

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Must follow a LogStart. Exceptions are swallowed here, so this method cannot raise out of
    ''' the Finally in AggiornaDatiFatture.
    ''' </summary>
    Public Overridable Sub ChiudiFileLog()
        Try

            'chiudo il file di Log
            LogStop()

            'apro il file di log
            If LogError Then
                ' Only when LogError is set is the log shown. In SBC mode the file name is sent to
                ' the client through EVENTO_APERTURA_FILE_SBC; otherwise Process.Start opens it
                ' with the shell's default program, but only if bVisualizzaLog is set.
                If IsSbc() Then
                    ThrowRemoteEvent(New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, LogFileName))
                Else
                    If bVisualizzaLog Then Process.Start(LogFileName)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Overridable Function IsSbc() As Boolean
        Try

            ' Delegates to the shared CLEHHBUSF.IsSBC, so the answer does not depend on this
            ' instance.
            Return CLEHHBUSF.IsSBC()

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Processes each row in turn: it raises a progress event, recalculates the due dates, then
    ''' updates the document tables through oCldCofe. The two steps fail differently. A
    ''' CalcolaScadenze failure ends the whole run with False at once and is not logged. An
    ''' AggiornaTabelleDocumento failure is only logged, and the loop goes on to the next row.
    ''' </summary>
    Public Overridable Function AggiornaDatiFatture(ByVal bRielabDatiCig As Boolean,
                                                    ByVal bRielabDatiBollo As Boolean,
                                                    ByVal drRows As DataRow()) As Boolean
        Dim strMsg As String = ""
        Dim sIntestazione As String = ""
        Dim sDescDoc As String = ""
        ' nCont starts at 1 and goes up once per row, so with 3 rows the events read "1 di 3", "2
        ' di 3" and "3 di 3".
        Dim nCont As Integer = 1

        Try
            sIntestazione = "AGGIORNAMENTO DATI FATTURE"

            'Storizzazione File LOG (Parziale)
            LogStart("BNQQCOFE_Aggiornamento", sIntestazione, False)

            For Each drRow As DataRow In drRows

                ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", "Aggiornamento in corso : " & nCont.ToString & " di " & drRows.Count.ToString))

                'Creo la stringa di descrizione documento da visualizzare nel LOG in caso di errore nella prima riga.
                sDescDoc = NTSCStr(drRow("xx_tipork")) & " numero: " & NTSCInt(drRow("hh_numdoc")) & " - serie: '" & NTSCStr(drRow("hh_serie")) & "' - anno: " & NTSCInt(drRow("hh_anno"))

                'Aggiorno sempre le scadenze
                If Not CalcolaScadenze(NTSCStr(drRow("codditt")),
                                       NTSCStr(drRow("hh_tipork")),
                                       NTSCInt(drRow("hh_anno")),
                                       NTSCStr(drRow("hh_serie")),
                                       NTSCInt(drRow("hh_numdoc")), strMsg) Then Return False

                With oCldCofe
                    If Not .AggiornaTabelleDocumento(CLDQQCOFE.EnumTipoOperazAggTabelleFatt.UPDATE,
                                                     NTSCStr(drRow("codditt")),
                                                     NTSCStr(drRow("hh_tipork")),
                                                     NTSCInt(drRow("hh_anno")),
                                                     NTSCStr(drRow("hh_serie")),
                                                     NTSCInt(drRow("hh_numdoc")),
                                                     bRielabDatiCig,
                                                     bRielabDatiBollo,
                                                     bModuloCOGEAttivo,
                                                     bModuloCONAIAttivo,
                                                     bForzaScadSaldate,
                                                     NTSCInt(drRow("hh_Id_DatiGenerali")),
                                                     bPopolAutomaticoBeneficiario,
                                                     bAddNoteADescrRiga,
                                                     False,
                                                     sStringaDescrRigaVuota,
                                                     Nothing,
                                                     strMsg) Then

                        ' The entry uses sDescDoc, built from xx_tipork, while the update calls
                        ' use hh_tipork. strMsg holds the cause returned by the data layer.
                        LogWrite(sDescDoc & vbNewLine & "AGGIORNAMENTO FALLITO" & vbNewLine & "Cause errore:" & vbNewLine & strMsg & vbNewLine & vbNewLine, True)
                    End If

                    nCont += 1

                End With

            Next

            ' True means that the scheduling step succeeded for every row; individual table-update
            ' failures appear only in the log.
            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs(String.Empty, GestError(ex, Me, "", oApp.InfoError, "", False)))

        Finally

            ' Runs on every exit path, including the early Return False and the handled exception,
            ' so the log is always stopped.
            ChiudiFileLog()

        End Try
    End Function

    ''' <summary>
    ''' Checks that run before archiving, both on the order-detail rows linked through
    ''' hh_Id_DatiGenerali. The first check always runs; the second runs only when a CIG is
    ''' required. The first failing check sets strErrore and returns False.
    ''' </summary>
    Public Overridable Function TestPreArchivia(ByVal drRow As DataRow, ByRef strErrore As String) As Boolean
        Dim bErrorePresente As Boolean

        Try
            'BNLQQCOFE-394
            bErrorePresente = oCldCofe.IsRigheOrdineSenzaNumOrdine(NTSCInt(drRow("hh_Id_DatiGenerali")))
            If bErrorePresente Then
                'Attenzione: nelle righe devono comparire i seguenti dati (BNLQQCOFE-334) (COF.09.00.45.07.2016)
                'BNEQQCOFG-154
                strErrore = "Nel dettaglio dati ordine ci sono delle righe con il campo numero ordine non valorizzato"
                Return False
            End If

            'BNEQQCOFG-118
            If NTSCStr(drRow("hh_Obbl_Cig")).ToUpper = "S" Then
                ' hh_Obbl_Cig is compared after ToUpper, so both "s" and "S" make the CIG
                ' mandatory.
                bErrorePresente = Not oCldCofe.IsCigValidoInRigheOrdine(NTSCInt(drRow("hh_Id_DatiGenerali")))
                If bErrorePresente Then
                    strErrore = "Nel dettaglio dati ordine non c'è nessuna riga valorizzata oppure ci sono delle righe senza CIG"
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            ' On an exception the full exception text goes to strErrore, and the function falls
            ' through to return False.
            strErrore = ex.ToString
        End Try

    End Function

End Class
