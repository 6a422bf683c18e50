' Implements the toolbar actions of the electronic-invoice console form, which act on the checked
' header rows of the TESTA table in dsCofe. Most actions first save pending edits, then pick the
' checked rows with a state filter and hand them to the oCleCofe entity, which does the real work.
' They finish by calling ApriConsole so the changes show. EseguiAzioni is the central dispatcher:
' it runs the entity pre-check, shows the FRMAZIONI chooser and routes the returned code to one
' action method. Modal dialogs exchange values through a CLE__CLDP object whose fields the dialog
' fills before it closes, while lblStatoAzione and the wait cursor report progress and are reset
' in Finally blocks.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports System.IO
Imports BusinessFile
Imports System.Xml
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRMQQCOFE
    Inherits FRM__CHIL



#Region " Dichiarazione "

#End Region

#Region " Controlli "

    ''' <summary>
    ''' Progress label: actions write their step text here, and EseguiAzioni clears it in its
    ''' Finally block whatever the outcome.
    ''' </summary>
    Public WithEvents lblStatoAzione As NTSLabel

#Region " Pulsanti "

    

#End Region

#Region " Grid "

#End Region

#End Region

#Region " Metodi Generali "

    ''' <summary>
    ''' Restores the current grid row in three steps. The grid's Before check can veto the restore,
    ''' the entity's Ripristina reloads using the binding source position and filter, and the grid's
    ''' After call must follow to complete the restore. An exception between the steps skips the
    ''' After call and goes to GestErr.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try

            ' A False from the grid pre-check cancels the restore with nothing changed.
            If grvCofa.NTSRipristinaRigaCorrenteBefore(dcCofe, True) = False Then Exit Sub

            'controllo datatable completa

            oCleCofe.Ripristina(dcCofe.Position, dcCofe.Filter)

            grvCofa.NTSRipristinaRigaCorrenteAfter()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub EseguiAzioni()
        Dim frmGrid As FRMAZIONI = Nothing
        Dim oCleCLDP As New CLE__CLDP
        Dim i_idAzioneSelezionata As Integer = 0
        Dim strCodiceAzioneSelezionata As String = ""
        Dim strAzioneSelezionata As String = ""
        Dim bSviluppoTest As Boolean = False

        Try
            
            ' Saves pending edits first; if the save fails, no chooser is shown. Each action
            ' method runs this check again, so on this path the save and the reset of
            ' l_idDatiGenerali happen twice.
            If Not ValidazioniPreAzioni() Then Return

            ' Nothing to act on when the header table is missing or has no rows.
            If dsCofe Is Nothing OrElse dsCofe.Tables(TESTA) Is Nothing OrElse dsCofe.Tables(TESTA).Rows.Count = 0 Then Exit Sub

            ' Normal mode: the entity pre-check must pass, and the two values given to it are then
            ' passed to the chooser through strPar1 and dPar1.
            If Me.oCleCofe.bFatturazioneSemplificata = False Then
                'controllo dati prima di procedere
                If Not Me.oCleCofe.TestPreAzione(strCodiceAzioneSelezionata, i_idAzioneSelezionata) Then Exit Sub
                oCleCLDP.strPar1 = strCodiceAzioneSelezionata
                oCleCLDP.dPar1 = i_idAzioneSelezionata

                ' The chooser reports back through the same CLE__CLDP object: bPar1 tells whether
                ' the operator confirmed, and strPar2 carries the chosen action code.
                frmGrid = Me.NTSNewFormModal("FRMAZIONI")
                frmGrid.Init(oMenu, oCleCLDP, Me.DittaCorrente, Nothing)
                frmGrid.InitEntity(Me.oCleCofe)
                frmGrid.ShowDialog()

                'controlli bottone premuto....
                If oCleCLDP.bPar1 = False Then Exit Sub

                strAzioneSelezionata = oCleCLDP.strPar2

                Me.Cursor = Cursors.WaitCursor

                ' The code is uppercased and every Case literal is uppercase, so matching ignores
                ' case; for example "archi" runs the ARCHI branch. The two arguments to
                ' GenerazioneFatturaElettronica are the simulation and regeneration flags: SIMUL
                ' is True, False; ARCHI is False, False; RIGEN is False, True.
                Select Case strAzioneSelezionata.ToUpper
                    Case "SIMUL".ToUpper
                        'Simulazione GENERAZIONE FATTURE E ARCHIVIAZIONE
                        Me.lblStatoAzione.Text = "Elaborazione simulazione in corso..."
                        If Not GenerazioneFatturaElettronica(True, False) Then Exit Sub
                    Case "ARCHI"
                        'GENERAZIONE FATTURE E ARCHIVIAZIONE
                        Me.lblStatoAzione.Text = "Generazione ed archiviazione XML in corso..."
                        If Not GenerazioneFatturaElettronica(False, False) Then Exit Sub
                    Case "RIGEN"
                        'Rigenerazione e ARCHIVIAZIONE
                        Me.lblStatoAzione.Text = "Rigenerazione ed archiviazione XML in corso..."
                        If Not GenerazioneFatturaElettronica(False, True) Then Exit Sub
                    Case "FIRMA"
                        'FIRMA FATTURE
                        Me.lblStatoAzione.Text = "Firma documenti in corso..."
                        If Not FirmaDocumenti() Then Exit Sub
                    Case "INSDI"
                        'INVIO DOCUMENTi a SDI
                        Me.lblStatoAzione.Text = "Invio documenti a SDI in corso..."
                        If Not InvioDocumentiASdi() Then Exit Sub
                    Case "INDEA"
                        'INVIO DOCUMENTI a Doc Easy
                        Me.lblStatoAzione.Text = "Invio documenti a Doc Easy in corso..."
                        If Not InvioDocumentiDocEasy() Then Exit Sub
                    Case "INPRO"
                        'INVIO DOCUMENTI a provider
                        Me.lblStatoAzione.Text = "Invio documenti a provider in corso..."
                        If Not InvioDocumentiProvider() Then Exit Sub
                    Case "STDEA"
                        'LETTURA STATI DI DOC EASY
                        Me.lblStatoAzione.Text = "Aggiornamento stato da Doc Easy in corso..."
                        If Not LetturaStatoDocEasy() Then Exit Sub
                    Case "AGGIO"
                        'Letture aggiornamenti dati dal Business (Spedizioni e ordini di acquisto)
                        Me.lblStatoAzione.Text = "Aggiornamento dati in corso..."
                        If Not AggiornamentoDati() Then Exit Sub
                    Case "CANC"
                        'CANCELLAZIONE DOCUMENTI
                        Me.lblStatoAzione.Text = "Cancellazione documenti in corso..."
                        If Not CancellaDocumenti() Then Exit Sub
                    Case Else
                        ' Any code the chooser returns that this Select does not handle ends here
                        ' without running anything.
                        Me.oApp.MsgBoxInfo("Azione " & strAzioneSelezionata & " non censita")
                        Exit Sub
                End Select
            Else
                ' Simplified invoicing skips the chooser and runs a plain generation.
                ' bSviluppoTest is still False, so this is neither a simulation nor a
                ' regeneration, and the returned result is ignored.
                Me.GenerazioneFatturaElettronica(False, bSviluppoTest)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' Runs on every exit, including each Exit Sub inside the Select, so the label and
            ' cursor never stay busy; in simplified mode frmGrid is still Nothing here.
            Me.DisposeFormSecondaria(frmGrid)
            Me.lblStatoAzione.Text = ""
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Commits the control being edited and saves the form. Only when the save succeeds does it
    ''' reset the per-run state: a new empty l_idDatiGenerali list in the entity and the grid colour
    ''' marker set to OK. When an exception is caught, the function reaches End Function without a
    ''' Return and so yields False.
    ''' </summary>
    Public Overridable Function ValidazioniPreAzioni() As Boolean
        Try
            'verifico che l'ultimo campo sia valido
            Me.ValidaLastControl()

            If Me.Salva = False Then Return False
            Me.oCleCofe.l_idDatiGenerali = New List(Of Integer)
            Me.strGrvCofaBackColorType = "OK"
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Same validate-and-save check, but it leaves l_idDatiGenerali and the colour marker as they
    ''' were; on a caught exception it also yields False.
    ''' </summary>
    Public Overridable Function ValidazioniPreAzioniFiltra() As Boolean
        Try
            'verifico che l'ultimo campo sia valido
            Me.ValidaLastControl()

            If Me.Salva = False Then Return False
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Runs the full pre-action check and returns the grid's current row through drRow. It returns
    ''' False on a failed save, when there is no data, or when there is no current row; in that last
    ''' case the operator is asked to move onto a document.
    ''' </summary>
    Public Overridable Function ValidazioniOperazioniSingoloDocumento(ByRef drRow As DataRow) As Boolean
        Try
            If ValidazioniPreAzioni() = False Then Return False

            If dsCofe Is Nothing OrElse dsCofe.Tables(TESTA) Is Nothing OrElse dsCofe.Tables(TESTA).Rows.Count = 0 Then Return False
            drRow = grvCofa.NTSGetCurrentDataRow
            If drRow Is Nothing Then
                oApp.MsgBoxInfo("Posizionarsi in griglia sopra un documento")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Generates the XML for the chosen invoices one row at a time through the entity, counting
    ''' successes and failures. bSimulazione is passed on to the entity and adds SIMULAZIONE to the
    ''' log header. bRigenerazione widens the row filter, adds the manual-import check and offers a
    ''' data refresh from Business.
    ''' </summary>
    Public Overridable Function GenerazioneFatturaElettronica(ByVal bSimulazione As Boolean, ByVal bRigenerazione As Boolean) As Boolean
        Dim oDrConfermati() As DataRow = Nothing
        Dim strFiltroGrid As String = ""
        Dim strSuffissoAvviso As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            If ValidazioniPreAzioni() = False Then
                Return False
            End If

            ' Any checked row that already has a DocEasy state blocks the whole run, in every
            ' mode.
            If Me.dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato_doceasy<>''").Length > 0 Then
                oApp.MsgBoxInfo("Ci sono delle fatture che sono state archiviate in DocEasy, per poterle rigenerare occorre prima cancellarle da DocEasy e rileggere lo stato" & vbCrLf &
                                "Per stati tipo ScartoSdi non è possibile eseguire la cancellazione in DocEasy, ma si può comunque cancellare la fattura da questa console, rigenerarla e rimandarla a DocEasy")
                Return False
            End If

            If bRigenerazione Then
                ' Rows with a manual invoice number were imported by hand, so their presence
                ' blocks regeneration of the whole selection.
                If Me.dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND hh_num_fatt_manuale<>''").Length > 0 Then
                    oApp.MsgBoxInfo("Nella selezione ci sono delle fatture che sono state importate manualmente, l'azione non consentita in questo caso")
                    Return False
                End If
            End If

            ' Row filter: normal generation takes only checked rows in state IMP, while
            ' regeneration and simplified mode take every checked row. For example, three checked
            ' rows in states IMP, ARC and IMP give two rows to generate but three to regenerate.
            ' Simplified mode leaves the warning text empty.
            strFiltroGrid = "xx_selezionato='S'"
            If Not Me.oCleCofe.bFatturazioneSemplificata Then
                If Not bRigenerazione Then
                    strFiltroGrid = strFiltroGrid & " AND xx_stato=" & CStrSQL("IMP")
                    strSuffissoAvviso = "Nessun documento selezionato è nello stato di importato"
                Else
                    strSuffissoAvviso = "Nessun documento selezionato"
                End If
            End If
            oDrConfermati = Me.dsCofe.Tables(TESTA).Select(strFiltroGrid)

            If oDrConfermati.Length = 0 Then
                If Not Me.oCleCofe.bFatturazioneSemplificata Then oApp.MsgBoxInfo(strSuffissoAvviso)
                Return False
            End If

            ' Answering Yes rereads CIG, CUP and purchase-order data from Business for the chosen
            ' rows before generating. As the prompt warns, this overwrites CIG and CUP values
            ' entered by hand.
            If bRigenerazione AndAlso Me.oApp.MsgBoxInfoYesNo_DefYes("Vuoi aggiornare i dati CIG, CUP e i dati ordini di acquisto rileggendoli da Business?" & vbCrLf &
                                                                      "ATTENZIONE: in caso affermativo verranno cancellati i dati CIG e CUP inseriti manualmente") = DialogResult.Yes Then
                Me.oCleCofe.AggiornaDatiFatture(True, True, oDrConfermati)
            End If

            Dim strIntestazioneLog As String = IIf(bSimulazione, "SIMULAZIONE ", "").ToString & "GENERAZIONE FATTURE E ARCHIVIAZIONE IN BUSINESSFILE"
            Dim iNumeroFattureInviateSuccessivamente As Integer = 0
            Dim iNumeroFattureInviateFallite As Integer = 0
            Dim bOkFattura As Boolean
            ' The log opened here is closed by ChiudiFileLog in Finally, so it is released on
            ' every exit, including exceptions raised inside the loop.
            Me.oCleCofe.LogStart("BNQQCOFE_Archiviazione", strIntestazioneLog, False)
            For i As Integer = 0 To oDrConfermati.Length - 1
                ' The label is set before each row, so its counts cover only rows already
                ' finished. For example, at the third of five rows with one success and one
                ' failure it reads "Elaborazione 3 di 5 - Riuscite: 1 - Fallite: 1".
                Me.lblStatoAzione.Text = String.Format("Elaborazione {0} di {1} - Riuscite: {2} - Fallite: {3}",
                    i + 1, oDrConfermati.Length, iNumeroFattureInviateSuccessivamente, iNumeroFattureInviateFallite)
                'SERVE A GENERARE LE fattureElettroniche COME DA BH E CONSERVA.
                Me.oCleCofe.GenerazioneFatturaElettronica(bSimulazione, False, oDrConfermati(i), bOkFattura)
                ' The outcome for each row is taken from bOkFattura as left by the entity call for
                ' that row.
                If bOkFattura Then
                    iNumeroFattureInviateSuccessivamente += 1
                Else
                    iNumeroFattureInviateFallite += 1
                End If
            Next
            ' Final label with the row counter set to the total and the completed counts.
            Me.lblStatoAzione.Text = String.Format("Elaborazione {0} di {1} - Riuscite: {2} - Fallite: {3}",
                    oDrConfermati.Length, oDrConfermati.Length, iNumeroFattureInviateSuccessivamente, iNumeroFattureInviateFallite)
            ' Accepts the changes the generation left on the entity's shared header table, so
            ' those rows are no longer marked as modified.
            Me.oCleCofe.dsShared.Tables(TESTA).AcceptChanges()

            'Apro la console di lavorazione per rendere effettive le modifiche.
            ApriConsole()

            ' Simplified mode stays silent here, as it does for an empty selection.
            If Not Me.oCleCofe.bFatturazioneSemplificata Then oApp.MsgBoxInfo("Operazione completata")
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.oCleCofe.ChiudiFileLog()

            Me.Cursor = Cursors.Default
        End Try
    End Function


    ''' <summary>
    ''' Signs checked rows in state IMP or ARC. Device login is asked for only after the selection
    ''' is known to be non-empty, and a failed login stops before any document is touched or the
    ''' wait cursor is set.
    ''' </summary>
    Public Overridable Function FirmaDocumenti() As Boolean
        Dim oDrConfermati() As DataRow = Nothing
        Dim sStatoSelezione As String

        Try
            If ValidazioniPreAzioni() = False Then
                Return False
            End If

            sStatoSelezione = "xx_selezionato='S' AND (xx_stato=" & CStrSQL("IMP") & " OR xx_stato=" & CStrSQL("ARC") & ")"
            oDrConfermati = Me.dsCofe.Tables(TESTA).Select(sStatoSelezione)

            If oDrConfermati.Length = 0 Then
                Me.oApp.MsgBoxInfo("Nessun documento selezionato è nello stato di importato o archiviato")
                Return False
            End If

            If Not LoginDispositivoFirma() Then Return False

            Me.Cursor = Cursors.WaitCursor

            Me.oCleCofe.FirmaDocumenti(oDrConfermati)

            'Apro la console di lavorazione per rendere effettive le modifiche.
            ApriConsole()

            Me.oApp.MsgBoxInfo("Operazione completata")
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Function

    ''' <summary>
    ''' Deletes every checked row through the entity, whatever its state; this method shows no
    ''' confirmation prompt of its own.
    ''' </summary>
    Public Overridable Function CancellaDocumenti() As Boolean
        Dim oDrConfermati() As DataRow = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor

            If ValidazioniPreAzioni() = False Then
                Return False
            End If

            oDrConfermati = Me.dsCofe.Tables(TESTA).Select("xx_selezionato='S'")
            If oDrConfermati.Length = 0 Then
                oApp.MsgBoxInfo("Nessun documento selezionato")
                Return False
            End If

            Me.oCleCofe.CancellazioneDocumenti(oDrConfermati)

            'Apro la console di lavorazione per rendere effettive le modifiche.
            ApriConsole()

            oApp.MsgBoxInfo("Operazione completata")
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Sends checked rows in state FIR or ARC to SDI. CheckDocumenti with code INV sets bAnomalie;
    ''' when anomalies are found, the operator must confirm, with No as the default answer.
    ''' Declining returns True, so EseguiAzioni treats the stop as a normal end rather than a
    ''' failure.
    ''' </summary>
    Public Overridable Function InvioDocumentiASdi() As Boolean
        Dim oDrConfermati() As DataRow = Nothing
        Dim iNumeroFattureInviate As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor

            If ValidazioniPreAzioni() = False Then
                Return False
            End If

            ' Controlli formali
            oDrConfermati = Me.dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND ( xx_stato=" & CStrSQL("FIR") & " or xx_stato=" & CStrSQL("ARC") & ")")
            If oDrConfermati.Length = 0 Then
                oApp.MsgBoxInfo("Nessun documento selezionato.")
                Return False
            End If
            'verifico il controllo dei documenti ....

            Dim bAnomalie As Boolean = False

            Call CheckDocumenti("INV", bAnomalie)

            If bAnomalie Then
                If oApp.MsgBoxInfoYesNo_DefNo("Attenzione : sono state rilevate della anomalie ne documenti selezionati perl'invio." & vbCrLf &
                                              "Confermi l'invio dei documenti ?") = DialogResult.No Then
                    oApp.MsgBoxInfo("Azione interrotta dall'operatore")
                    Return True
                End If
            End If

            ' The count in the final message is whatever value the entity leaves in
            ' iNumeroFattureInviate.
            Me.oCleCofe.InvioDocumentiASdi(oDrConfermati, iNumeroFattureInviate)

            'Apro la console di lavorazione per rendere effettive le modifiche.
            ApriConsole()

            oApp.MsgBoxInfo("Operazione completata" & vbCrLf & "Inviate " & iNumeroFattureInviate & " fatture")
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Reads SDI notifications. FRMPARAMNOTIF returns the confirmation in bPar1, the start date as
    ''' text in strPar1 (converted with NTSCDate) and a flag in bPar2, and all of these go to the
    ''' entity. It neither runs ValidazioniPreAzioni nor looks at the selection, and the Select in
    ''' EseguiAzioni has no code that leads here.
    ''' </summary>
    Public Overridable Function LeggiNotificheSdi() As Boolean
        Dim frmSettaggio As FRMPARAMNOTIF = Nothing
        Dim oCLDP As New CLE__CLDP

        Try

            '   parametri per leggere le notifiche
            '       -   data inizio
            '       -   notifiche 

            frmSettaggio = Me.NTSNewFormModal("FRMPARAMNOTIF")
            frmSettaggio.InitEntity(Me.oCleCofe)
            frmSettaggio.Init(Me.oMenu, oCLDP, Me.DittaCorrente, Nothing)
            frmSettaggio.ShowDialog()
            ' Closing the dialog without confirming ends here; the form is still disposed in
            ' Finally.
            If oCLDP.bPar1 = False Then Return False
            Me.Cursor = Cursors.WaitCursor

            Me.oCleCofe.LetturaNotificheDaSdi(NTSCDate(oCLDP.strPar1), oCLDP.bPar2)

            ApriConsole()

            oApp.MsgBoxInfo("Operazione completata")

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            DisposeFormSecondaria(frmSettaggio)
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Sends checked rows in state ARC to the provider, using the same anomaly check and
    ''' confirmation as the SDI send. Errors go to GestError with the application's error info and
    ''' error log file instead of GestErr.
    ''' </summary>
    Public Overridable Function InvioDocumentiProvider() As Boolean
        Dim oDrConfermati() As DataRow = Nothing
        Dim iNumeroFattureInviate As Integer = 0
        Dim strMessaggio As String = ""
        Try
            '   invio fattura provider

            Me.Cursor = Cursors.WaitCursor

            If ValidazioniPreAzioni() = False Then
                Return False
            End If

            '   cerco le fatture attive o firmate
            '   controllo che gli xml esistano e continuo o meno
            '   invio fatture
            '   refresh

            oDrConfermati = Me.dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato=" & CStrSQL("ARC"))
            If oDrConfermati.Length = 0 Then
                oApp.MsgBoxInfo("Nessun documento selezionato è nello stato di archiviato o firmato")
                Return False
            End If

            Dim bAnomalie As Boolean = False

            CheckDocumenti("INV", bAnomalie)

            If bAnomalie Then
                If oApp.MsgBoxInfoYesNo_DefNo("Attenzione : sono state rilevate della anomalie ne documenti selezionati perl'invio." & vbCrLf &
                                              "Confermi l'invio dei documenti ?") = DialogResult.No Then
                    oApp.MsgBoxInfo("Azione interrotta dall'operatore")
                    Return True
                End If
            End If

            Me.oCleCofe.InvioDocumentiProvider(oDrConfermati, False, iNumeroFattureInviate, strMessaggio)

            'Apro la console di lavorazione per rendere effettive le modifiche.
            ApriConsole()

            oApp.MsgBoxInfo("Operazione completata" & vbCrLf & "Inviate " & iNumeroFattureInviate & " fatture")

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Sends to DocEasy the checked ARC rows that have no DocEasy state yet. The isnull in the
    ''' filter makes a null state count as empty.
    ''' </summary>
    Public Overridable Function InvioDocumentiDocEasy() As Boolean
        Dim oDrConfermati() As DataRow = Nothing
        Dim iNumeroFattureInviate As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor

            If ValidazioniPreAzioni() = False Then
                Return False
            End If

            ' Controlli formali
            oDrConfermati = Me.dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato=" & CStrSQL("ARC") & " AND isnull(xx_stato_doceasy,'') = ''")
            ' When no row qualifies, checked ARC rows in state DaInviare mean DocEasy already
            ' holds them and is waiting to send them to SDI, so the operator is warned. Either way
            ' the method returns False without sending anything.
            If oDrConfermati.Length = 0 Then
                ' trovo le fatture selezionate e archiviate in attesa di invio ad sdi, in modo tale da informare l'utente di un possibile problema 
                ' ossia lo stato di invio a sdi di doc easy potrebbe non riallinearsi con il nostro e creare un po' di confusione.
                ' a questo punto potremmo dirgli di cercare tali documenti in doc easy e cancellarli, reimportandoli solo alla conclusione del processo di invio
                ' in questo modo lo stato si riallinea in entrambe parti ed evitiamo ulteriori problemi.

                oDrConfermati = Me.dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato=" & CStrSQL("ARC") & " AND isnull(xx_stato_doceasy,'') = 'DaInviare'")
                If oDrConfermati.Length > 0 Then
                    oApp.MsgBoxInfo("Attenzione! La fattura è stata già acquisita da DocEasy ed è in attesa di essere inviata a SDI")
                End If

                Return False
            End If
            'verifico il controllo dei documenti ....

            Dim bAnomalie As Boolean = False

            Call CheckDocumenti("INV", bAnomalie)

            If bAnomalie Then
                If oApp.MsgBoxInfoYesNo_DefNo("Attenzione : sono state rilevate della anomalie ne documenti selezionati perl'invio." & vbCrLf &
                                              "Confermi l'invio dei documenti ?") = DialogResult.No Then
                    oApp.MsgBoxInfo("Azione interrotta dall'operatore")
                    Return True
                End If
            End If

            Me.oCleCofe.InvioDocumentiDocEasy(oDrConfermati, iNumeroFattureInviate)

            'Apro la console di lavorazione per rendere effettive le modifiche.
            ApriConsole()

            oApp.MsgBoxInfo("Operazione completata" & vbCrLf & "Inviate " & iNumeroFattureInviate & " fatture")
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the DocEasy state of the checked ARC rows through the entity, then reloads the
    ''' console.
    ''' </summary>
    Public Overridable Function LetturaStatoDocEasy() As Boolean
        Dim oDrConfermati() As DataRow = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor

            If ValidazioniPreAzioni() = False Then
                Return False
            End If

            oDrConfermati = Me.dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato=" & CStrSQL("ARC"))
            If oDrConfermati.Length = 0 Then
                oApp.MsgBoxInfo("Nessun documento selezionato è nello stato di archiviato o firmato")
                Return False
            End If

            Me.oCleCofe.LetturaStatoDocEasy(oDrConfermati)

            ApriConsole()

            oApp.MsgBoxInfo("Operazione completata")
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Rereads data from Business for every checked row, whatever its state. FRMRIELAB confirms
    ''' through bPar5 and sets two choices in bPar1 and bPar2. These are the two flags that
    ''' regeneration passes as True, True to AggiornaDatiFatture.
    ''' </summary>
    Public Overridable Function AggiornamentoDati() As Boolean
        Dim oFrm As FRMRIELAB = Nothing
        Dim oCLDP As New CLE__CLDP()
        Dim oDr() As DataRow = Nothing

        Try
            If ValidazioniPreAzioni() = False Then
                Return False
            End If

            oDr = Me.dsCofe.Tables(TESTA).Select("xx_selezionato='S'")
            If oDr.Length = 0 Then
                oApp.MsgBoxInfo("Nessun documento selezionato")
                Return False
            End If

            oFrm = Me.NTSNewFormModal("FRMRIELAB")
            oFrm.InitEntity(Me.oCleCofe)
            oFrm.Init(oMenu, oCLDP, Me.DittaCorrente, Nothing)
            oFrm.ShowDialog()
            If Not oCLDP.bPar5 Then
                Return False
            End If
            Me.Cursor = Cursors.WaitCursor

            Me.oCleCofe.AggiornaDatiFatture(oCLDP.bPar1, oCLDP.bPar2, oDr)

            'Apro la console di lavorazione per rendere effettive le modifiche.
            ApriConsole()

            Me.oApp.MsgBoxInfo("Operazione completata")

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            DisposeFormSecondaria(oFrm)
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Imports invoice files picked by the operator (.xml or .p7m, several at once) through
    ''' ImportFiles. The log text gets a header with the assembly version and start time before the
    ''' import and a footer with the end time after it.
    ''' </summary>
    Public Overridable Function AggiuntaManualeDocumento() As Boolean
        Dim aFilesSelected() As String
        Dim oOpenFileDialog As NTSOpenFileDialog = New NTSOpenFileDialog
        Dim sLog As String = ""

        Try
            If ValidazioniPreAzioni() = False Then
                Return False
            End If

            oOpenFileDialog.Title = "Scegli fattura elettronica"
            oOpenFileDialog.Filter = "Fattura elettronica|*.xml;*.p7m"
            oOpenFileDialog.Multiselect = True
            oOpenFileDialog.oMenu = Me.oMenu
            If oOpenFileDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Return False
            End If
            aFilesSelected = oOpenFileDialog.FileNames

            Me.Cursor = Cursors.WaitCursor
            Me.lblStatoAzione.Text = "Importazione in corso di " & aFilesSelected.Length & " files..."

            sLog = "===========================================================" & vbCrLf
            sLog = sLog & " BNQQCOFE versioe " & Me.GetType.Assembly.GetName.Version().ToString & vbCrLf
            sLog = sLog & " IMPORTAZIONE FATTURE ATTIVE" & vbCrLf
            sLog = sLog & " Operazione avviata il " & Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString() & vbCrLf
            sLog = sLog & "===========================================================" & vbCrLf & vbCrLf
            Call ImportFiles(aFilesSelected, sLog)
            sLog = sLog & vbCrLf & vbCrLf & "===========================================================" & vbCrLf
            sLog = sLog & " Operazione terminata il " & Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString() & vbCrLf
            sLog = sLog & "===========================================================" & vbCrLf

            Me.lblStatoAzione.Text = "Lavorazione completata"

            ' The log overwrites ImportFattElettrAttivePath.txt in oApp.AscDir on each import and
            ' is then shown. When the entity reports IsSbc it goes through IS_ShowFileOnSbc;
            ' otherwise Process.Start opens it with the program associated with .txt files.
            If sLog.Trim() <> "" Then
                Dim strPathFile As String = Path.Combine(oApp.AscDir, "ImportFattElettrAttivePath.txt")

                File.WriteAllText(strPathFile, sLog)

                If Me.oCleCofe.IsSbc Then
                    Me.IS_ShowFileOnSbc(strPathFile)
                Else
                    System.Diagnostics.Process.Start(strPathFile)
                End If
            End If
            Me.ApriConsole()
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The file dialog is disposed on every exit, including cancel and errors.
            If oOpenFileDialog IsNot Nothing Then
                oOpenFileDialog.Dispose()
            End If
            oOpenFileDialog = Nothing

            Me.Cursor = Cursors.Default

        End Try
    End Function

#End Region

End Class
