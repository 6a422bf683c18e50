Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.IO
Imports Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN
    'CLDHHBUSF
    'END CLDHHBUSF

    'OGGETTI PER INTEGRAZIONE CON BUSINESS TRAMITE SDK

    Public dtLottiAllPreElab As DataTable


#Region "LOTTI ARTICOLI"

    'GESTIONE AGGIUNTA E CANCELLAZIONE CREAZIONE CARTELLA DA SDK LOTTI ARTICOLI TRAMITE SALVATAGGIO E ARCHIVIO AUTOMATICO
    ' La funzione viene chiamata solo al salvataggio della riga, lato business, in seguito al movimento di magazino

    Public Overridable Sub LottiArticoli_Cancellazione(ByVal codiceDitta As String, ByVal codLotto As Integer, ByVal codArticolo As String)
        Dim oInformazioniCancellazione As ClsBusSalvataggio = Nothing
        Try
            ' Both flags are read on every call, because VB's Or does not short-circuit. A lot
            ' deletion is mirrored only when the integration module is on and archiving is enabled
            ' for non-interactive operations; otherwise it returns silently.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            oInformazioniCancellazione = New ClsBusSalvataggio()
            ' The lot number goes to the key builder as text through CStr, with an empty fifth
            ' argument. If no keys can be built, nothing is deleted and no message is shown.
            If Not CLEHHCRAR.LottiArticoli_CreazioneChiaviSalvataggio(Me.oApp.Db.Nome, codiceDitta, codArticolo, CStr(codLotto), "", oInformazioniCancellazione.ListaInfoSalvataggio) Then Exit Sub

            ' The deletion is handed over under the "LOTTO" document type, using only the keys
            ' built above.
            CancellaDati("LOTTO", oInformazioniCancellazione)

        Catch ex As Exception

            GestException(ex)
        End Try
    End Sub

    ' La funzione viene chiamata prima della funzione di cancellazione Lotti non utilizzati, che viene chiamata dal gestionale business tradizionale

    Public Overridable Sub LottiArticoli_CancellazioneLottiInutilizzati_PreElaborazione(ByVal codiceDitta As String)
        Try
            ' This uses the same gate as the single-lot deletion. When the modules are off, no
            ' snapshot is taken, and the post-processing step then finds dtLottiAllPreElab still
            ' Nothing.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            ' Snapshot of every lot of the company, taken before the traditional cleanup runs. It
            ' is kept in the shared field so that
            ' LottiArticoli_CancellazioneLottiInutilizzati_PostElaborazione can compare against
            ' it; the two calls must come in this order for the same company.
            dtLottiAllPreElab = ocldHhBusF.Lotto_GetAll(codiceDitta)

        Catch ex As Exception

            GestException(ex)
        End Try
    End Sub

    ' La funzione viene chiamata al termine della funzione di cancellazione Lotti non utilizzati, che viene chiamata dal gestionale business tradizionale

    Public Overridable Sub LottiArticoli_CancellazioneLottiInutilizzati_PostElaborazione(ByVal codiceDitta As String)
        Dim dtLottiAllPostElab As DataTable = Nothing
        Dim listaDifferenze As List(Of DataRow) = Nothing
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            ' With no snapshot (pre-processing not called, gated off, or failed), post-processing
            ' does nothing, so no archive deletions are sent.
            If Not dtLottiAllPreElab Is Nothing Then

                ' A second read of the same table after the cleanup. Both tables come from
                ' Lotto_GetAll, so they have the same shape for the comparison.
                dtLottiAllPostElab = ocldHhBusF.Lotto_GetAll(codiceDitta)
                ' The two snapshots are compared on the "cod" column. Every row returned is
                ' treated as a lot the cleanup removed, so it must still carry alo_lotto and
                ' alo_codart.
                listaDifferenze = objSdk.DifferenceBetweenDatatable(dtLottiAllPreElab, dtLottiAllPostElab, "cod")

                If Not listaDifferenze Is Nothing Then
                    For Each drRow As DataRow In listaDifferenze
                        ' Each differing row becomes one single-lot deletion. That call repeats
                        ' the module check and swallows its own errors, so one failing lot does
                        ' not stop the loop.
                        LottiArticoli_Cancellazione(codiceDitta, NTSCInt(drRow("alo_lotto")), NTSCStr(drRow("alo_codart")))
                    Next
                End If
            End If

        Catch ex As Exception

            GestException(ex)
        End Try
    End Sub

#End Region '#Region "LOTTI ARTICOLI"


#Region "VETTORI"

    Public Overridable Sub Vettori_ArchiviazioneDaToolbar(drCorrente As DataRow)
        Dim oInformazioniSalvataggio As ClsBusSalvataggio = Nothing
        Try
            ' Archiving from the toolbar checks the interactive archiving flag. The save and
            ' delete hooks below check the non-interactive one instead.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub
            ' This stops for a missing row or an unsaved row, after the user has been told why.
            If Not Vettori_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' The supplier code from the row is part of the keys here. The delete and
            ' automatic-filing paths pass 0 for it instead.
            If Not Vettori_CreaArrayValoriChiavi(oInformazioniSalvataggio, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("tb_codvett")), NTSCInt(drCorrente("tb_codforn"))) Then Exit Sub

            InserimentoDaSdk("VETTORI", "", "*", "*", oInformazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub Vettori_VisualizzazioneDaToolbar(drCorrente As DataRow)
        Dim oInformazioniSalvataggio As ClsBusSalvataggio = Nothing
        Try
            ' Viewing needs only the integration module, not archiving, so it stays available when
            ' archiving is off.
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub
            If Not Vettori_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not Vettori_CreaArrayValoriChiavi(oInformazioniSalvataggio, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("tb_codvett")), NTSCInt(drCorrente("tb_codforn"))) Then Exit Sub

            VisualizzazioneDaSdk("VETTORI", "", "*", "*", oInformazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called after a carrier is deleted. It needs no DataRow, only the company and carrier code.
    ''' </summary>
    Public Overridable Sub Vettori_Cancellazione(ByVal codditt As String, ByVal codVettore As Integer)
        Dim oInformazioniSalvataggio As ClsBusSalvataggio = Nothing
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            ' Vettori_CreaArrayValoriChiavi also requires FormChiamante. Without a calling form,
            ' the deletion is skipped silently.
            If Not Vettori_CreaArrayValoriChiavi(oInformazioniSalvataggio, codditt, codVettore, 0) Then Exit Sub

            CancellaDati("VETTORI", oInformazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub Vettori_Salvataggio(ByVal codditt As String, ByVal codVettore As Integer)
        Dim infoSalvataggio As ClsBusSalvataggio = Nothing
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            ' This runs for real (not temporary) and without the "filing not automatic" message.
            ' The Boolean result is ignored, so a save never reports a filing failure.
            Vettori_FascicolazioneAutomatica(False, infoSalvataggio, codditt, codVettore, False)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub Vettori_VisualizzaFascicoloAutomaticoDaToolbar(drCorrente As DataRow)
        Dim oInformazioniFacicolazione As ClsBusSalvataggio = Nothing
        Try
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub
            If Not Vettori_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' Here the "not automatic" message is allowed, because the user asked for the folder
            ' from the toolbar. Nothing is shown if filing cannot be done.
            If Not Vettori_FascicolazioneAutomatica(False, oInformazioniFacicolazione, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("tb_codvett")), True) Then Exit Sub

            VisualizzaFascicoloAutomatico("VETTORI", oInformazioniFacicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when keys are built, automatic filing is configured for "VETTORI", and the
    ''' filing runs, checked in that order. An exception is logged and the function falls through to
    ''' VB's default False. informazioniFascicolazione is always replaced, so callers get a new
    ''' object even on failure.
    ''' </summary>
    Public Overridable Function Vettori_FascicolazioneAutomatica(ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, ByVal codditt As String, ByVal codVettore As Integer, ByVal bVisMsgFascicoloNonAutomatico As Boolean) As Boolean
        Try
            informazioniFascicolazione = New ClsBusSalvataggio()

            ' The supplier code is fixed at 0, so the folder is keyed by company and carrier only.
            If Not Vettori_CreaArrayValoriChiavi(informazioniFascicolazione, codditt, codVettore, 0) Then Return False
            ' If filing is not configured, the execution step below is never reached.
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "VETTORI", "", "*", "", bVisMsgFascicoloNonAutomatico) Then Return False
            If Not EseguiFascicolazioneAutomatica("VETTORI", "", bTemporaneo, informazioniFascicolazione) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Sub Vettori_StampaBarcodeDaToolbar(drCorrente As DataRow)

        Dim sCodice2dCreato As String = ""
        Dim sTestoBarcode As String = ""
        Dim sMessaggioRisultatoCreazioneCodiceSdi As String = ""

        Try
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub
            If Not Vettori_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' This is the human-readable caption printed with the 2D code, built from the carrier
            ' description.
            sTestoBarcode = "Vettore: " & NTSCStr(drCorrente("tb_desvett"))

            ' The barcode content depends only on the carrier code. If it cannot be built, the
            ' SDK's message is shown only when it is not blank; otherwise the method exits
            ' silently.
            If Not objSdk.CosruisciStringaPerBarcode_Vettori(NTSCInt(drCorrente("tb_codvett")), sCodice2dCreato, sMessaggioRisultatoCreazioneCodiceSdi) Then
                If sMessaggioRisultatoCreazioneCodiceSdi.Trim <> "" Then
                    GestMessaggi("", True, sMessaggioRisultatoCreazioneCodiceSdi)
                End If

                Exit Sub
            End If

            ' The code string and the caption go to the printer routine, with False and an empty
            ' third argument.
            StampaBarcode(False, sCodice2dCreato, "", sTestoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#Region "FUNZIONI AUSILIARIE VETTORI"

    ''' <summary>
    ''' Common gate for all toolbar actions. It requires the BusinessFile check to pass and a row
    ''' that is already stored. An exception falls through to the default False.
    ''' </summary>
    Public Overridable Function Vettori_TestEventiBusinessFilePossibili(drCorrente As DataRow) As Boolean
        Try
            If Not Test_BusinessFile() Then Return False

            ' A missing row means no carrier is selected; the user is asked to position on an
            ' existing one.
            If drCorrente Is Nothing Then
                Call GestMessaggi("", True, "Prima di effettuare l'operazione occorre posizionarsi in un vettore già esistente")
                Return False
            End If
            ' Only rows with Added or Modified state are blocked, since their keys may not yet
            ' exist in the database. Unchanged rows pass.
            If drCorrente.RowState = DataRowState.Added Or drCorrente.RowState = DataRowState.Modified Then
                Call GestMessaggi("", True, "Prima di effettuare l'operazione occorre salvare il vettore")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the key list into a new ClsBusSalvataggio returned ByRef. It returns False when
    ''' BusinessFile is unavailable, when there is no calling form, or when the key builder fails,
    ''' and on exception through the default value.
    ''' </summary>
    Public Overridable Function Vettori_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByVal codditt As String, ByVal codVettore As Integer, ByVal codFornitore As Integer) As Boolean
        Try
            If Not Test_BusinessFile() Then Return False
            ' With no calling form the method returns False without a message. Non-interactive
            ' callers are then skipped.
            If Me.FormChiamante Is Nothing Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio()

            ' The keys are written into the ListaInfoSalvataggio of the object just created, using
            ' the current database name.
            If Not CLEHHCRAR.Vettori_CreazioneChiaviSalvataggio(Me.oApp.Db.Nome, codditt, codVettore, codFornitore, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region '#Region "FUNZIONI AUSILIARIE VETTORI"

#End Region '#Region "VETTORI"

#Region "FATTURAZIONE ELETTRONICA PASSIVE"


#Region "Provider scarico fatture elettroniche"

    Public Overridable Function EsecuzioneProvider(ByVal bBatch As Boolean, ByRef strWarning As String, ByVal folder As String, ByVal folderBackUp As String, ByVal sDateRaggruppamento As String, ByRef ElencoCartelle As List(Of String), ByRef msgErrore As String) As Boolean

        ' Unlike the checks below, a missing integration module is reported by a message box and
        ' leaves msgErrore untouched.
        If Not Me.IsModuloIntegrazioneAbilitato Then
            GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
            Return False
        End If

        ' The folder checks run in a fixed order: import folder set, import folder exists, backup
        ' folder set, backup folder exists. The first failure fills msgErrore and returns False,
        ' without any message box.
        If folder.Trim = String.Empty Then
            msgErrore = "Chiave registro HHNTSPJ_FE_PASS_CartellaDaImportare non impostata."
            Return False
        End If

        If Not System.IO.Directory.Exists(folder) Then
            msgErrore = "Cartella import impostata in: HHNTSPJ_FE_PASS_CartellaDaImportare non esistente o non raggiungibile."
            Return False
        End If

        If folderBackUp.Trim = String.Empty Then
            msgErrore = "Chiave registro HHNTSPJ_FE_PASS_CartellaBackUp non impostata."
            Return False
        End If

        If Not System.IO.Directory.Exists(folderBackUp) Then
            msgErrore = "Cartella import impostata in: HHNTSPJ_FE_PASS_CartellaBackUp non esistente o non raggiungibile."
            Return False
        End If

        ' The folder list is created only after all checks pass. On an early return, the caller's
        ' ElencoCartelle keeps whatever it held before.
        ElencoCartelle = New List(Of String)
        Try
            ' The download is delegated to the SDK with the current database, company and user.
            ' Its Boolean, warnings, folder list and errors are passed straight back.
            Return Me.objSdk.SDK_FE_EsecuzioneProviderScaricoFE_Passive(oApp.Db.Nome, strDittaCorrente, oApp.User.Nome, folder, folderBackUp, sDateRaggruppamento, ElencoCartelle, strWarning, msgErrore)
        Catch ex As Exception
            ' On exception the error is shown as a message rather than put in msgErrore, and the
            ' function ends with VB's default False.
            GestMessaggi("", True, ex.ToString())
        End Try
    End Function

#End Region

#Region "FattElettrPassivePec"

    Public Overridable Sub FattElettrPassivePec_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String)

        Dim msgErrore As String = ""
        Try
            If Not Me.IsModuloIntegrazioneAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Exit Sub
            End If

            ' A failed PEC view shows the SDK's error text to the user.
            If Not objSdk.SDK_FE_PassiveVisualizzaPec(oApp.Db.Nome, codditt, oApp.User.Nome, nomeFattura, idSdi, msgErrore) Then
                GestMessaggi("", True, msgErrore)
                Exit Sub
            End If
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

#Region "FattElettrPassive"


    Public Overridable Sub FattElettrPassive_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String)
        Dim oInformazioniSalvataggio As ClsBusSalvataggio = Nothing
        Try
            ' Archiving needs both modules; the message names both. Viewing below needs only the
            ' integration module.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Exit Sub
            End If

            ' The invoice keys are built from the company, invoice name and SdI identifier.
            If Not FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, oInformazioniSalvataggio) Then Exit Sub

            ' The archive insert for passive e-invoices uses the "FATT_ELETTR_PASS" document type.
            InserimentoDaSdk("FATT_ELETTR_PASS", "", "*", "*", oInformazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub FattElettrPassive_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String)
        Dim oInformazioniSalvataggio As ClsBusSalvataggio = Nothing
        Try
            If Not IsModuloIntegrazioneAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Exit Sub
            End If
            If Not FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, oInformazioniSalvataggio) Then Exit Sub

            VisualizzazioneDaSdk("FATT_ELETTR_PASS", "", "*", "*", oInformazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

#Region "FUNZIONI AUSILIARIE FATTELETTPASSIVE"

    ''' <summary>
    ''' Same pattern as the carrier key builder, but with no calling-form check, so it also works
    ''' without a form.
    ''' </summary>
    Public Overridable Function FattElettrPassive_CreaArrayValoriChiavi(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Try
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio()

            If Not CLEHHCRAR.FattElettrPassive_CreazioneChiaviSalvataggio(Me.oApp.Db.Nome, codditt, nomeFattura, idSdi, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' The non-interactive archiving path. Every failure is reported only through strErrore, and
    ''' any exception text also goes there.
    ''' </summary>
    Public Overridable Function FattElettrPassive_ArchiviazioneAutomatica(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByVal nomeFile As String, ByRef strErrore As String) As Boolean
        Dim arrayValoriOriginale() As String = Nothing
        Dim lIndiceAllegatoCorrente As Integer = 0
        Dim oInformazioniSalvataggio As ClsBusSalvataggio = Nothing
        Try
            If Not Test_BusinessFile() Then Return False

            ' lIndiceAllegatoCorrente starts at 0 and is passed here. The same variable is later
            ' handed to EseguiArchiviazioneAutomatica.
            If Not ArchiviazioneAutomaticaPossibile("FATT_ELETTR_PASS", "", "*", "*", lIndiceAllegatoCorrente, False) Then
                strErrore = "Archiviazione automatica non impostata per il tipo documento in esame"
                Return False
            End If

            If Not FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, oInformazioniSalvataggio) Then Return False

            ' The file is checked after the keys are built. A missing file stops archiving with
            ' its name in strErrore.
            If Not File.Exists(nomeFile) Then
                strErrore = "File " & nomeFile & " non esistente/raggiungibile"
                Return False
            End If

            ' ReDim with upper bound 1 gives two elements. Only index 0 receives the file path;
            ' index 1 stays Nothing.
            ReDim arrayValoriOriginale(1)
            arrayValoriOriginale(0) = nomeFile

            ' The archiving step gets the keys, the index and the file array, and writes its own
            ' failure into strErrore.
            If Not EseguiArchiviazioneAutomatica("FATT_ELETTR_PASS", "", "*", "*", oInformazioniSalvataggio, lIndiceAllegatoCorrente, arrayValoriOriginale, False, strErrore) Then Return False

            Return True

        Catch ex As Exception
            strErrore = ex.ToString
            Return False
        End Try

    End Function

#End Region '#Region "FUNZIONI AUSILIARIE FATTELETTPASSIVE"

#Region "FUNZIONI AUSILIARIE PER IL RECUPERO DEL BINARIO DELLA FATTURA"

    Public Overridable Function FattElettrPassive_Renderizzazione(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        ' Default overload: it renders the invoice with its attachments.
        Return FattElettrPassive_Renderizzazione(nomeFattura, idSdi, True)
    End Function

    Public Overridable Function FattElettrPassive_Renderizzazione(ByVal nomeFattura As String, ByVal idSdi As String, ByVal conAllegati As Boolean) As Boolean
        Dim msgMessageError As String = ""
        Dim oFatturaElettronica As Object = Nothing
        Dim strXML() As Byte = Nothing
        ' This starts at V1_2 and is passed to the retrieval along with the object and raw XML.
        ' Only the object and XML are used afterwards.
        Dim eVersioneDellaFattura As ClsVersione.VersioneFatturaElettronica = ClsVersione.VersioneFatturaElettronica.V1_2
        Try
            ' Every rendering and extraction method below begins with this same retrieval. A
            ' failure shows msgMessageError and returns False, or Nothing in
            ' FattElettrPassive_GetXML.
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, oFatturaElettronica, strXML, eVersioneDellaFattura, msgMessageError) Then
                GestMessaggi("", True, msgMessageError)
                Return False
            End If

            If Not FattElettrPassive_RenderizzaFattura(nomeFattura, oFatturaElettronica, strXML, conAllegati, msgMessageError) Then
                GestMessaggi("", True, msgMessageError)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    <System.Obsolete()>
    Public Overridable Function FattElettrPassive_ScaricaAllegati(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        ' The obsolete overload passes an empty path and asks for the destination folder to be
        ' opened. The path value that comes back is discarded.
        Return FattElettrPassive_ScaricaAllegati(nomeFattura, idSdi, "", True)

    End Function

    Public Overridable Function FattElettrPassive_ScaricaAllegati(ByVal nomeFattura As String, ByVal idSdi As String, ByRef strPathAllegati As String, ByVal bApriCartellaDestinazione As Boolean) As Boolean
        Dim msgMessageError As String = ""
        Dim oFatturaElettronica As Object = Nothing
        Dim strXML() As Byte = Nothing
        Dim eVersioneDellaFattura As ClsVersione.VersioneFatturaElettronica = ClsVersione.VersioneFatturaElettronica.V1_2
        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, oFatturaElettronica, strXML, eVersioneDellaFattura, msgMessageError) Then
                GestMessaggi("", True, msgMessageError)
                Return False
            End If

            If Not ScaricaAllegati(nomeFattura, oFatturaElettronica, msgMessageError, strPathAllegati, bApriCartellaDestinazione) Then
                ' An attachment failure is shown as an info message, unlike the error shown for a
                ' failed retrieval.
                GestMessaggi("MSG_INFO", True, msgMessageError)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function FattElettrPassive_RenderizzazioneXslt2(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        Dim msgMessageError As String = ""
        Dim oFatturaElettronica As Object = Nothing
        Dim strXML() As Byte = Nothing
        Dim eVersioneDellaFattura As ClsVersione.VersioneFatturaElettronica = ClsVersione.VersioneFatturaElettronica.V1_2
        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, oFatturaElettronica, strXML, eVersioneDellaFattura, msgMessageError) Then
                GestMessaggi("", True, msgMessageError)
                Return False
            End If

            ' Renders from the raw XML bytes rather than the deserialized object, with True as the
            ' second argument.
            If Not FattElettr_RenderizzaFatturaElettronica(strXML, True) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function
    Public Overridable Function FattElettrPassive_RenderizzazioneXML(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        Dim msgMessageError As String = ""
        Dim oFatturaElettronica As Object = Nothing
        Dim strXML() As Byte = Nothing
        Dim eVersioneDellaFattura As ClsVersione.VersioneFatturaElettronica = ClsVersione.VersioneFatturaElettronica.V1_2
        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, oFatturaElettronica, strXML, eVersioneDellaFattura, msgMessageError) Then
                GestMessaggi("", True, msgMessageError)
                Return False
            End If

            ' The file name is the current time as day, month, two-digit year, 12-hour hour,
            ' minutes and seconds. WriteAllBytes overwrites an existing file, so two exports in
            ' the same second share one file.
            Dim strFileName As String = IO.Path.Combine(Me.oApp.AscDir, DateTime.Now.ToString("ddMMyyhhmmss") & ".xml")
            IO.File.WriteAllBytes(strFileName, strXML)
            ' On an SBC client the file is passed to the SBC viewer. Otherwise Process.Start opens
            ' it with the program associated to .xml.
            If IsSBC() Then
                VisualizzaFileSuSbc(strFileName)
            Else
                System.Diagnostics.Process.Start(strFileName)
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Returns the raw XML bytes, or Nothing after showing the error. Callers must test for
    ''' Nothing.
    ''' </summary>
    Public Overridable Function FattElettrPassive_GetXML(ByVal nomeFattura As String, ByVal idSdi As String) As Byte()
        Dim msgMessageError As String = ""
        Dim oFatturaElettronica As Object = Nothing
        Dim strXML() As Byte = Nothing
        Dim eVersioneDellaFattura As ClsVersione.VersioneFatturaElettronica = ClsVersione.VersioneFatturaElettronica.V1_2
        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, oFatturaElettronica, strXML, eVersioneDellaFattura, msgMessageError) Then
                GestMessaggi("", True, msgMessageError)
                Return Nothing
            End If


            Return strXML

        Catch ex As Exception
            GestException(ex)
            Return Nothing
        End Try

    End Function

    Public Overridable Function FattElettrPassive_RenderizzazioneAllegati(ByVal nomeFattura As String, ByVal idSdi As String) As Boolean
        Dim msgMessageError As String = ""
        Dim oFatturaElettronica As Object = Nothing
        Dim strXML() As Byte = Nothing
        Dim eVersioneDellaFattura As ClsVersione.VersioneFatturaElettronica = ClsVersione.VersioneFatturaElettronica.V1_2
        Dim bEseguiDownload As Boolean = False
        Dim lAllegato As Integer = 0
        Dim strAllegato As String = ""
        Dim strFileName As String = ""

        Try
            If Not FattElettrPassive_GetFatturaArchiviata(nomeFattura, idSdi, oFatturaElettronica, strXML, eVersioneDellaFattura, msgMessageError) Then
                GestMessaggi("", True, msgMessageError)
                Return False
            End If

            ' Late-bound access on Object: only the first FatturaElettronicaBody is examined. A
            ' body array with no elements raises an exception, which is logged and returns False.
            If oFatturaElettronica.FatturaElettronicaBody(0).Allegati IsNot Nothing Then
                If Not IsSBC() Then
                    bEseguiDownload = True
                Else
                    ' On SBC the attachments are not opened, but the method still returns True.
                    GestMessaggi("MSG_INFO", False, "La fattura contiene allegati ma non è possibile estrarli quando si usa un client SBC")
                End If
            Else
                GestMessaggi("MSG_INFO", False, "Non sono presenti allegati")
            End If

            If bEseguiDownload Then
                ' objAllegato is late-bound as Object, so FormatoAttachment and Attachment are
                ' resolved at run time.
                For Each objAllegato In oFatturaElettronica.FatturaElettronicaBody(0).Allegati
                    lAllegato += 1

                    ' With no declared format, the file gets no extension.
                    If objAllegato.FormatoAttachment Is Nothing Then
                        strAllegato = ""
                    Else
                        ' A dot is added only when missing. For example, "PDF" becomes ".PDF" and
                        ' ".pdf" stays as it is. IIf evaluates both branches, which is harmless
                        ' here because the value is not Nothing.
                        strAllegato = NTSCStr(IIf(objAllegato.FormatoAttachment.StartsWith("."), objAllegato.FormatoAttachment, "." & objAllegato.FormatoAttachment).ToString)
                    End If

                    ' The counter starts at 1 for the first attachment. For nomeFattura "INV" and
                    ' a third attachment with format "pdf", the name is "INV_3.pdf".
                    strFileName = nomeFattura & "_" & lAllegato & strAllegato
                    ' The result is ignored, so a refused or failed attachment does not stop the
                    ' others.
                    FattElettr_RenderizzaFatturaElettronicaAllegato(objAllegato.Attachment, strFileName)
                Next
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function

    Public Overridable Function FattElettr_RenderizzaFatturaElettronicaAllegato(ByVal streamAllegato() As Byte, NomeFile As String) As Boolean
        Dim strFileName As String = ""

        Try
            ' The name is appended straight to the temp folder path, which ends with a separator.
            ' A same-named file there is overwritten.
            strFileName = Path.GetTempPath() & NomeFile
            System.IO.File.WriteAllBytes(strFileName, streamAllegato)

            ' The bytes are already on disk before this check. An executable-type attachment is
            ' kept but not opened, and the method returns False after telling the user where it
            ' is.
            If IsEstensioneEseguibile(strFileName) Then
                GestMessaggi("MSG_INFO", True, "Allegato salvato in " & strFileName & " ma non aperto: tipo di file non visualizzabile")
                Return False
            End If

            If IsSBC() Then
                VisualizzaFileSuSbc(strFileName)
            Else
                Process.Start(strFileName)
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function

    Private Function IsEstensioneEseguibile(ByVal strFileName As String) As Boolean
        ' Trailing dots and spaces are removed first, and the extension is lowercased. So "a.EXE."
        ' and "a.exe " both give ".exe". A name with no extension gives "" and is not in the list.
        Dim strEstensione As String = Path.GetExtension(strFileName.TrimEnd("."c, " "c)).ToLowerInvariant()
        Dim arrEseguibili() As String = {".exe", ".com", ".bat", ".cmd", ".scr", ".pif", ".vbs", ".vbe", ".js", ".jse", ".wsf", ".wsh", ".ps1", ".msi", ".msp", ".hta", ".chm", ".lnk", ".cpl", ".reg", ".jar", ".msc", ".scf", ".url", ".inf", ".dll", ".application", ".appref-ms"}
        ' This is an exact match against the fixed list: ".exe" matches, but ".exe1" does not.
        Return Array.IndexOf(arrEseguibili, strEstensione) >= 0
    End Function

#End Region

#End Region

#End Region

End Class
