' Drives a form for loading and importing passive electronic invoices, and also runs those imports
' unattended when started in batch mode. Interactive use starts at Load, which configures controls
' from the call parameters, and ActivatedFirst, which loads the list or shows the right import
' button. Each import routine (Importa, ImportaProvider, ImportaDocEasy, ImportaFEPassive_Manuale)
' asks for parameters only when not in batch, hands the work to oCleFaep, and reports the
' resulting text. In batch, ActivatedFirst reads the scheduling type from the parameter file and
' dispatches to one routine. All routines share oCleFaep, whose bInElaborazione flag blocks a
' second run and blocks closing, and most call Save before starting so pending grid edits are not
' lost.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList


Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

    ''' <summary>
    ''' Routes events raised by the entity: "hhntsp_apri_file_sbc" carries a file path to display,
    ''' "AGGLBLS" carries text for the status bar, and any other type falls through to the base
    ''' form's handling.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(sender As Object, ByRef e As NTSEventArgs)
        Try
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                IS_ShowFileOnSbc(e.Message)
            ElseIf e.TipoEvento = "AGGLBLS" Then
                AggiornaBarraStato(NTSCStr(e.Message))
            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Any exception from ChiusuraForm is discarded here, so a failure during entity cleanup never
    ''' interrupts the form's closing.
    ''' </summary>
    Public Overridable Sub FRMQQFAEP_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            oCleFaep.ocleBusf.ChiusuraForm()
        Catch ex As Exception

        End Try
    End Sub

    Public Overridable Sub FRMQQFAEP_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+Alt+F5 without Shift creates BNQQFAEP.BUB in the application's AscDir; the
            ' comparisons bind before And, so the Shift test applies on its own.
            If (e.KeyCode = Keys.F5 And e.Control And e.Alt And e.Shift = False) Then
                If File.Exists(oApp.AscDir & "\" & "BNQQFAEP.BUB") Then
                    ' Declining the overwrite prompt leaves the existing file untouched and the
                    ' key unhandled.
                    If oApp.MsgBoxInfoYesNo_DefNo(
                        oApp.Tr(Me, 128744957738192000 _
                                  , "Esiste già un file con nome |" & oApp.AscDir & "\" & "BNQQFAEP.BUB|: sovrascriverlo?")) = DialogResult.No Then Exit Sub
                End If
                ' Opening with append set to False truncates any existing file, so the result is
                ' always an empty file.
                Dim oSW As StreamWriter = New StreamWriter(oApp.AscDir & "\" & "BNQQFAEP.BUB", False)
                Call oSW.Flush()
                Call oSW.Close()
                oApp.MsgBoxInfo(
                    oApp.Tr(Me, 128744371685129000 _
                              , "Creato file |" & oApp.AscDir & "\" & "BNQQFAEP.BUB| correttamente"))
                ' Marking the key handled stops it from reaching the focused control once the file
                ' has been created.
                e.Handled = True
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub FRMQQFAEP_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            InitControls()

            NTSCorreggiTabIndex(Me)

            GctlSetRoules()

            ' Non-null call parameters mean the form was opened from another program, so the state
            ' filter is fixed to "A" and every editing, import and tool command is hidden, leaving
            ' only the list and the confirm button.
            If Not oCallParams Is Nothing Then
                '####################### CHIAMATA DA ZOOM ######################
                '##### quindi faccio vedere solo le fatture passive da accettare
                cmbStato.SelectedValue = "A"
                cmbStato.Enabled = False
                tlbSalvaRiga.Visible = False
                tlbImporta.Visible = False
                tlbImportaDocEasy.Visible = False
                tlbElimina.Visible = False
                tlbEliminaFatturePassiveFs.Visible = False
                tlbRipristinaRiga.Visible = False
                tlbViewNotifiche.Visible = False
                tlbStrumenti.Visible = False

                ' Chiamata di ACCETTATA FE da elenco documenti
                cmdConferma.Visible = True
                Dim CodiceBabel As Integer
                ' ctlPar2 gives a single account code; zero leaves the account range empty, while
                ' any other value sets both ends, so for code 1234 the range becomes 1234 to 1234.
                CodiceBabel = NTSCInt(oCallParams.ctlPar2)
                If CodiceBabel <> 0 Then
                    edDaConto.Text = CodiceBabel.ToString
                    edAConto.Text = CodiceBabel.ToString
                End If
                ' strParam is compared with the enum member names as text, so the caller must pass
                ' exactly the ToString form of a enumFattElettrPassZoomFrom value.
                If oCallParams.strParam = SytaVan.CLEHHBUSF.enumFattElettrPassZoomFrom.cleA_Contabilizzazione.ToString Then
                    ' In the accounting case the causal code comes from dPar1, and the
                    ' registered-entry and linked-by-hand filters are locked so the user cannot
                    ' widen the list.
                    codCausaleContab = NTSCInt(oCallParams.dPar1)
                    ckEscludiLegateAMano.Checked = True
                    ckEscludiLegateAMano.Enabled = False
                    cmbRegPN.SelectedValue = "N"
                    cmbRegPN.Enabled = False
                ElseIf oCallParams.strParam = SytaVan.CLEHHBUSF.enumFattElettrPassZoomFrom.cleA_ZoomFePassive.ToString _
                    Or oCallParams.strParam = SytaVan.CLEHHBUSF.enumFattElettrPassZoomFrom.cleA_FePassive_ScollegaDocumento.ToString Then
                    cmbRegPN.SelectedValue = "N"
                    ckEscludiLegateAMano.Checked = True
                    ' In the two zoom cases the filters stay editable, but
                    ' bEscludiDocumentiCollegati is set so Apri passes the exclusion to
                    ' ApriElencoFattElettr.
                    bEscludiDocumentiCollegati = True
                End If

            Else
                cmdConferma.Visible = False
                ckEscludiLegateAMano.Checked = False
            End If

            ' The archive button needs both the integration module and the archiving module; the
            ' view button needs only integration.
            If oCleFaep.ocleBusf.IsModuloIntegrazioneAbilitato Then
                If oCleFaep.ocleBusf.IsModuloArchiviazioneAbilitato Then
                    GctlSetVisEnab(tlbArchivia, True)
                Else
                    tlbArchivia.Visible = False
                End If
                GctlSetVisEnab(tlbVisualizza, True)
            Else
                tlbArchivia.Visible = False
                tlbVisualizza.Visible = False
            End If

            ' Both delete buttons start disabled.
            tlbElimina.Enabled = False
            tlbEliminaFatturePassiveFs.Enabled = False

            ' The business file and component checks run after the controls are configured; on
            ' failure the form closes, and Finally still restores the cursor because it runs on
            ' Exit Sub.
            If oCleFaep.Init_BusinessFile() = False Then
                Me.Close()
                Exit Sub
            End If
            If Not VerificaComponentiBf() Then
                Me.Close()
                Exit Sub
            End If

            Dim DB_TABLE As String = ""
            Dim DB_DT As DataTable
            ' The accounting-state table is requested twice: first with "(qualsiasi)" as the first
            ' argument for the filter combo, then with an empty first argument for the edit combo
            ' and the grid column.
            GetDataTableStatiContabili("(qualsiasi)", DB_TABLE, DB_DT)
            cmbFiltroStatoContabile.DataSource = DB_DT
            cmbFiltroStatoContabile.ValueMember = "cod"
            cmbFiltroStatoContabile.DisplayMember = "val"

            GetDataTableStatiContabili("", DB_TABLE, DB_DT)
            cmbStatoContabile.DataSource = DB_DT
            cmbStatoContabile.DisplayMember = "val"
            cmbStatoContabile.ValueMember = "cod"

            ' The grid column's combo gets the same table and value/display columns as
            ' cmbStatoContabile, so cell values and the edit combo share codes.
            ie_statocontabile.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131921938674606966, "Stati Contabili"), DB_DT, "val", "cod")

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when VerificaVersioneDll succeeds and flags a version error. A False
    ''' return from VerificaVersioneDll, or a True return without the flag, both yield True.
    ''' AggiornaDatabaseBusiness runs first on every call, and the error and warning counts it fills
    ''' are not inspected here.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim res As Boolean = True
        Dim errore As Int32 = 0
        Dim warning As Int32 = 0
        Dim ass_name As String = GetType(FRMQQFAEP).Assembly.GetName.Name
        Dim ass_vers As String = GetType(FRMQQFAEP).Assembly.GetName.Version.ToString
        Dim Message As String = ""
        Dim ErrVersion As Boolean
        oCleFaep.AggiornaDatabaseBusiness(errore, warning)
        If oCleFaep.VerificaVersioneDll(ass_name, ass_vers, Message, ErrVersion) = True Then
            If ErrVersion = True Then
                res = False
            End If
        Else
            res = True
        End If
        Return res
    End Function

    ''' <summary>
    ''' The form closes on both success and failure, so a scheduled run always ends the process's
    ''' window after one execution.
    ''' </summary>
    Public Overridable Sub EsecuzioneSchedulataBatch()
        Try
            oCleFaep.EsecuzioneSchedulata()
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me)
            Me.Close()
        End Try
    End Sub

    Public Overridable Sub FRMQQFAEP_ActivatedFirst(sender As Object, e As System.EventArgs) Handles Me.ActivatedFirst
        ' IMPORT_DA_PEC is the fallback when no recognised scheduling type is read.
        Dim tipoSched As Integer = TipoSchedulazione.IMPORT_DA_PEC
        Try
            ' Batch mode with a non-blank parameter path means an unattended run: the form is
            ' hidden and moved off screen before the chosen routine starts.
            If oApp.Batch = True And oApp.AvvioProgrammaParametri.Trim <> "" Then
                Me.Visible = False
                Me.Top = -10000
                Me.Left = -10000
                tipoSched = Me.GetTipoSchedulazione()
                ' Only three scheduling types are dispatched; any other value read from the file
                ' starts nothing, and the form stays open but hidden.
                If tipoSched = TipoSchedulazione.IMPORT_DA_PEC Then
                    Importa()
                ElseIf tipoSched = TipoSchedulazione.EXPORT_CONTAB Then
                    EsecuzioneSchedulataBatch()

                ElseIf tipoSched = TipoSchedulazione.FE_PASSIVE_PROVIDER Then
                    EsecuzioneSchedulataBatchFE_PassiveProvider()
                End If
            Else
                ' Passo perchè tanto viene già fatto partire il primissimo elenco da FRM_ELENCO.
                If Not oCallParams Is Nothing Then
                    ' strPar1 and strPar2 are passed as the specific invoice name and SDI id, so a
                    ' caller can open the list on one invoice.
                    Apri(oCallParams.strPar1, oCallParams.strPar2, False)
                Else
                    ' Exactly one import button is left visible. With bGestioneProvider set, only
                    ' the provider button shows. Otherwise bGestioneProviderDocEasy picks between
                    ' the DocEasy button and the plain import button; for example, with both flags
                    ' true only tlbImportaProvider shows.
                    tlbImporta.Visible = CType(IIf(oCallParams Is Nothing AndAlso oCleFaep.bGestioneProviderDocEasy, False, True), Boolean)
                    tlbImportaDocEasy.Visible = CType(IIf(oCallParams Is Nothing AndAlso oCleFaep.bGestioneProviderDocEasy, True, False), Boolean)
                    tlbImportaProvider.Visible = CType(IIf(oCallParams Is Nothing AndAlso oCleFaep.bGestioneProvider, True, False), Boolean)
                    If tlbImportaProvider.Visible Then
                        tlbImportaDocEasy.Visible = False
                        tlbImporta.Visible = False
                    End If

                End If

            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file named by AvvioProgrammaParametri as lines of KEY=value; keys are matched
    ''' case-insensitively, so "tipo_schedulazione=2" gives 2, and a later TIPO_SCHEDULAZIONE line
    ''' overrides an earlier one.
    ''' </summary>
    Public Overridable Function GetTipoSchedulazione() As TipoSchedulazione
        Dim tipoSched As Integer = 0
        Dim DB_PARAMS As TipoSchedulazione = TipoSchedulazione.IMPORT_DA_PEC
        Try
            Using oSR As New System.IO.StreamReader(oApp.AvvioProgrammaParametri)
                While Not oSR.EndOfStream
                    Dim CurLine As String = oSR.ReadLine
                    Dim lst() As String = CurLine.Split("="c)
                    ' Only the key is upper-cased and it is not trimmed, so a leading space before
                    ' the key stops it from matching.
                    Dim varName As String = lst(0).ToUpper
                    If varName = "TIPO_SCHEDULAZIONE" Then
                        ' NTSCInt converts the text after the first "="; a missing key leaves
                        ' tipoSched at 0.
                        tipoSched = NTSCInt(lst(1))

                    End If
                End While
            End Using
            Try
                DB_PARAMS = CType(tipoSched, TipoSchedulazione)
            Catch ex As Exception
                DB_PARAMS = TipoSchedulazione.IMPORT_DA_PEC
            End Try

            Return DB_PARAMS

        Catch ex As Exception
            ' Read errors, including a matching key with no "=", are reported through GestErr.
            GestErr(ex, Me)
        End Try

    End Function

    Public Overridable Sub FRMQQFAEP_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing is refused while the entity is mid-run, because the running routine still
            ' uses the form and the entity.
            If oCleFaep.bInElaborazione Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128744093853082000, "Attendere il termine dell'elaborazione prima di chiudere il programma"))
                e.Cancel = True
                Exit Sub
            End If
            ' Interactive closes require a successful Save; batch closes skip saving so an
            ' unattended run never stops on a prompt.
            If Not oApp.Batch Then
                If Not Save() Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is reached by simulating F1, so it goes through the same keyboard path as pressing
        ' the key.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Empty name and SDI id mean no specific invoice, so the list uses only the on-screen filters.
    ''' </summary>
    Public Overridable Sub Apri()
        Try
            Apri("", "", False)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub


    Public Overridable Sub Apri(daFiltra As Boolean)
        Try
            Apri("", "", daFiltra)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub


    Public Overridable Sub Apri(nomeFattSpecifica As String, idSdiFattSpecifica As String, daFiltra As Boolean)
        Try
            ' ValidaLastControl commits the value still being typed in the focused editor, so Save
            ' and the filters see it.
            Me.ValidaLastControl()

            If Not Save() Then Exit Sub

            ' All filters are read from the screen: both account bounds, the state and
            ' registration combos, the exclusion checks, the accounting-state filter and the
            ' reception and document date ranges. A False return leaves the grid bound to its
            ' previous data.
            If Not oCleFaep.ApriElencoFattElettr(NTSCInt(edDaConto.Text), NTSCInt(edAConto.Text), cmbStato.SelectedValue, cmbRegPN.SelectedValue, _
                                                       ckEscludiLegateAMano.Checked, nomeFattSpecifica, idSdiFattSpecifica, bEscludiDocumentiCollegati, _
                                                       cmbFiltroStatoContabile.SelectedValue.ToString, _
                                                       dsFaep, NTSCDate(edDaRicez.Text), NTSCDate(edARicez.Text), _
                                                       NTSCDate(edDaDataDoc.Text), NTSCDate(edADataDoc.Text)) Then Exit Sub

            cmbTipoAnteprima.SelectedIndex = 0
            ' The binding source is pointed at the refreshed NOME_TAB table before the grid, so
            ' the grid always shows the table just filled.
            dcFaep.DataSource = dsFaep.Tables(NOME_TAB)
            grFatt.DataSource = dcFaep

            If dsFaep.Tables(NOME_TAB).Rows.Count > 0 Then
                ' Focus moves to the first row only when rows exist, since an empty grid has
                ' nothing to select.
                grvFatt.NTSMoveFirstRowColunn()
                grvFatt.Focus()
            End If

            SetNumRigheTrovate()

            If daFiltra Then
                ' When filtering, l_idDatiGenerali is replaced with an empty list after the load.
                oCleFaep.l_idDatiGenerali = New Generic.List(Of Integer)
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub ImportaFEPassive_Manuale()
        Dim testoErrore As String = ""
        Dim testoWarning As String = ""
        Dim nomeFile As String = ""
        Try
            ' Unlike the other import routines, the start line is written to the schedule log even
            ' in interactive mode.
            ScriviFileSchedulazioni("Inizio sched. import fatt. elettr. passive - ora: " & _
                                     DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
            If Not oApp.Batch Then

                Me.Cursor = Cursors.WaitCursor
            End If
            lblStato.Text = "Importazione in corso"
            Application.DoEvents()

            ' The first argument is passed as True, and any error text comes back through
            ' testoErrore.
            oCleFaep.EsecuzioneImportFE_PassiveManuale(True, testoErrore)

            If Not oApp.Batch Then

                If testoErrore.Trim <> "" Then
                    '================================
                    ' Messaggio di errore
                    '================================
                    oApp.MsgBoxErr(testoErrore)
                Else
                    oApp.MsgBoxInfo("Procedura terminata")
                End If

                ' Errors are shown in a message box and also saved to ImportFattElettrMassiva.txt,
                ' which is overwritten on each run. The file is opened through IS_ShowFileOnSbc
                ' when IsSbc is set, otherwise with the shell's default program.
                If testoErrore.Trim <> "" Then
                    '================================
                    ' Da visualizzare file
                    '================================
                    nomeFile = Path.Combine(oApp.AscDir, "ImportFattElettrMassiva.txt")
                    File.WriteAllText(nomeFile, testoErrore)
                    If oCleFaep.IsSbc Then
                        IS_ShowFileOnSbc(nomeFile)
                    Else
                        Process.Start(nomeFile)
                    End If
                End If
                ' The list is reloaded so newly imported invoices appear.
                Apri()
            End If
            If oApp.Batch = True Then
                ScriviFileSchedulazioni("Fine sched. import fatt. elettr. passive - ora: " & _
                                     DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                ' Batch runs write the end line and close the form, which ends the scheduled
                ' execution.
                Me.Close()
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' The status text is set in both modes but cleared only interactively; in batch the
            ' form is already closing.
            If Not oApp.Batch Then
                lblStato.Text = ""
                Application.DoEvents()

                Me.Cursor = Cursors.Default
            End If
        End Try

    End Sub

    Public Overridable Sub Importa()
        Dim testoErrore As String = ""
        Dim testoWarning As String = ""
        Dim nomeFile As String = ""
        Dim dtmDa As DateTime = New DateTime(1900, 1, 1)
        Dim dtmA As DateTime = New DateTime(2099, 12, 31)
        Dim oParams As CLE__CLDP = New CLE__CLDP
        Dim bForzaReimport As Boolean = True
        Dim bFiltraProtocollo As Boolean = True
        Dim bAggiornaProtSeForzaReimport As Boolean = True
        Try
            ' A second import is ignored while one is running, so repeated clicks cannot start
            ' overlapping runs.
            If oCleFaep.bInElaborazione Then Exit Sub

            ' The default window covers giorniLettura days up to today; for example, with
            ' giorniLettura 7 the range starts seven days before today. In batch this window and
            ' the three flags, all True, are used unchanged.
            dtmDa = Date.Today.AddDays(oCleFaep.giorniLettura * -1)
            dtmA = Date.Today

            If Not oApp.Batch Then
                If Not Save() Then Exit Sub

                oParams.strPar1 = dtmDa.ToString
                oParams.strPar2 = dtmA.ToString
                Dim oFrm As New FRMDATERANGE()
                oFrm.Init(oMenu, oParams, Me.DittaCorrente)
                oFrm.InitEntity(oCleFaep)
                oFrm.ShowDialog()
                ' bPar1 False means the date-range dialog was cancelled. Otherwise strPar1 and
                ' strPar2 return the chosen bounds, and bPar2 to bPar4 return the re-import,
                ' protocol-filter and protocol-update flags in that order.
                If oParams.bPar1 = False Then
                    Exit Sub
                End If
                dtmDa = NTSCDate(oParams.strPar1)
                dtmA = NTSCDate(oParams.strPar2)
                bForzaReimport = oParams.bPar2
                bFiltraProtocollo = oParams.bPar3
                bAggiornaProtSeForzaReimport = oParams.bPar4
            Else
                ScriviFileSchedulazioni("Inizio sched. import fatt. elettr. passive - ora: " & _
                                 DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
            End If
            If Not oApp.Batch Then

                Me.Cursor = Cursors.WaitCursor
            End If
            lblStato.Text = "Importazione in corso"
            Application.DoEvents()

            ' Esecuzione returns two separate texts: errors go to a message box, and warnings go
            ' to the report file.
            oCleFaep.Esecuzione(oApp.Batch, bForzaReimport, bFiltraProtocollo, bAggiornaProtSeForzaReimport, dtmDa, dtmA, testoWarning, testoErrore)

            If Not oApp.Batch Then

                If testoErrore.Trim <> "" Then
                    '================================
                    ' Messaggio di errore
                    '================================
                    oApp.MsgBoxErr(testoErrore)
                Else
                    oApp.MsgBoxInfo("Procedura terminata")
                End If

                ' Warnings are written to ImportFattElettr.txt, overwriting the previous run's
                ' file, and opened the same way as in the manual import.
                If testoWarning.Trim <> "" Then
                    '================================
                    ' Da visualizzare file
                    '================================
                    nomeFile = Path.Combine(oApp.AscDir, "ImportFattElettr.txt")
                    File.WriteAllText(nomeFile, testoWarning)
                    If oCleFaep.IsSbc Then
                        IS_ShowFileOnSbc(nomeFile)
                    Else
                        Process.Start(nomeFile)
                    End If

                End If
                Apri()
            End If
            If oApp.Batch = True Then
                ScriviFileSchedulazioni("Fine sched. import fatt. elettr. passive - ora: " & _
                                 DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                Me.Close()
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            If Not oApp.Batch Then
                lblStato.Text = ""
                Application.DoEvents()

                Me.Cursor = Cursors.Default
            End If
        End Try
    End Sub

    Public Overridable Sub ImportaProvider()
        Dim testoErrore As String = ""
        Dim testoWarning As String = ""

        Dim testoErroreSingolo As String = ""
        Dim testoWarningSingolo As String = ""
        Dim nomeFile As String = ""

        Dim a_directories As List(Of String)
        Dim a_files() As String
        Dim current_dir As String
        Dim strTs As String
        Try
            If oCleFaep.bInElaborazione Then Exit Sub

            If Not oApp.Batch Then
                If Not Save() Then Exit Sub
            End If
            If Not oApp.Batch Then

                Me.Cursor = Cursors.WaitCursor
            End If
            ' One timestamp names the whole run; it is passed to the provider download, to each
            ' folder import and to the report and log names, so all outputs of a run can be
            ' matched.
            strTs = DateTime.Now.ToString("yyyyMMdd_HH_mm_ss")
            ' EsecuzioneProvider returns through a_directories the folders to process; a Nothing
            ' or empty result skips both folder loops.
            oCleFaep.EsecuzioneProvider(oApp.Batch, strTs, a_directories, testoWarning, testoErrore)
            If Not a_directories Is Nothing AndAlso a_directories.Count > 0 Then
                For Each current_dir In a_directories
                    a_files = Directory.GetFiles(current_dir)
                    If a_files.Length > 0 Then
                        ' Each non-empty folder is imported separately, and its texts are appended
                        ' under the folder path. Because the header is appended even when the
                        ' folder's own text is blank, any processed folder makes the final report
                        ' non-empty.
                        oCleFaep.EsecuzioneManuale(a_files, testoWarningSingolo, True, True, strTs, testoErroreSingolo)
                        testoWarning &= Environment.NewLine & current_dir & Environment.NewLine & testoWarningSingolo
                        testoErrore &= Environment.NewLine & current_dir & Environment.NewLine & testoErroreSingolo
                        ' The per-folder texts are reset so the next folder does not repeat the
                        ' previous one's messages.
                        testoErroreSingolo = ""
                        testoWarningSingolo = ""
                    End If
                Next
            End If
            If Not a_directories Is Nothing AndAlso a_directories.Count > 0 Then
                ' A second pass deletes folders left with no files after import; folders that
                ' still hold files stay for a later run. A non-recursive delete on a folder with
                ' subfolders raises, and GestErr reports it.
                For Each dirDaVerificare As String In a_directories
                    a_files = Directory.GetFiles(dirDaVerificare)
                    If a_files.Length = 0 Then
                        Directory.Delete(dirDaVerificare)
                    End If
                Next
            End If

            If Not oApp.Batch Then

                ' For example, one folder imported without messages still leaves "newline, folder,
                ' newline" in testoWarning, which is not blank after Trim, so the report file
                ' opens instead of the "Procedura terminata" message.
                If testoWarning.Trim <> "" Or testoErrore.Trim <> "" Then
                    '================================
                    ' Da visualizzare file
                    '================================
                    nomeFile = Path.Combine(oApp.AscDir, strTs & "_" & "ImportFattElettrProvider.txt")
                    File.WriteAllText(nomeFile, testoWarning & testoErrore)
                    If oCleFaep.IsSbc Then
                        IS_ShowFileOnSbc(nomeFile)
                    Else
                        Process.Start(nomeFile)
                    End If
                Else
                    oApp.MsgBoxInfo("Procedura terminata")
                End If
                Apri()
            Else
                ' In batch, warnings and errors go to two separate logs, each opened, written and
                ' closed in turn; this routine does not write the schedule file or close the form.
                oCleFaep.LogStart(strTs & "_Warning_Esecuzione Batch", "Esecuzione Batch Warning " & strTs, False, False)
                oCleFaep.LogWrite(testoWarning, True)
                oCleFaep.LogStop()
                oCleFaep.LogStart(strTs & "_Errore_Esecuzione Batch", "Esecuzione Batch Errore" & strTs, False, False)
                oCleFaep.LogWrite(testoErrore, True)
                oCleFaep.LogStop()
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            If Not oApp.Batch Then
                lblStato.Text = ""
                Application.DoEvents()

                Me.Cursor = Cursors.Default
            End If
        End Try
    End Sub

    Public Overridable Sub ImportaDocEasy()
        Dim strRisultatoEsecuz As String = ""   ' esito dell'esecuzione
        Dim strLogEventi As String = ""         ' eventi registrati
        Dim nomeFile As String = ""

        Dim frmParams As FRMIMPDOCEASY = Nothing
        Dim paramsFromForm As New CLE__CLDP
        ' In batch these defaults are used unchanged: all three flags True, an empty import type
        ' and zero for both ids.
        Dim checkAggiornaStatoBabel As Boolean = True
        Dim checkSkipProtocollo As Boolean = True
        Dim checkMatchByDataTipoNum As Boolean = True
        ' Parametri per l'acquisizione mirata mediante importa da ID o da documento
        Dim strImportType As String = ""
        Dim intAcqStartID As Integer = 0
        Dim intAcqSingoloIdDoc As Integer = 0
        Try
            If oCleFaep.bInElaborazione Then Exit Sub

            If Not oApp.Batch Then

                If Not Save() Then Exit Sub

                frmParams = New FRMIMPDOCEASY()
                frmParams.Init(oMenu, paramsFromForm, Me.DittaCorrente)
                frmParams.InitEntity(oCleFaep)
                frmParams.ShowDialog()
                ' bPar1 False means the dialog was cancelled; Finally still disposes the dialog.
                If Not paramsFromForm.bPar1 Then
                    Exit Sub
                End If

                checkAggiornaStatoBabel = paramsFromForm.bPar2                  ' aggiornaStatoBabel
                checkSkipProtocollo = paramsFromForm.bPar3                      ' skipProtocollo
                checkMatchByDataTipoNum = paramsFromForm.bPar4                  ' matchByDataTipoNum
                strImportType = paramsFromForm.strPar1
                ' NTSCInt turns the dialog's text ids into integers.
                intAcqStartID = CLN__STD.NTSCInt(paramsFromForm.strPar2)        ' se lavoriamo con acquisizione da data usiamo intAcqStartID
                intAcqSingoloIdDoc = CLN__STD.NTSCInt(paramsFromForm.strPar3)   ' se lavoriamo da documento intAcqSingoloIdDoc
            Else
                ScriviFileSchedulazioni("Inizio sched. import fatt. elettr. passive - ora: " &
                                 DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                ' END IF BATCH
            End If

            If Not oApp.Batch Then

                Me.Cursor = Cursors.WaitCursor
            End If
            lblStato.Text = "Importazione in corso"

            ' acquisizione mirata: parametro utilizzato solo per la acq. mirate
            oCleFaep.strImportType = strImportType

            ' setto la var pubb con l'ID di partenza usato solo per l'acq da data
            oCleFaep.intAcqStartID = intAcqStartID

            ' setto la var pubb usata solo per acquisizione mirata su singolo doc
            oCleFaep.intAcqSingoloIdDoc = intAcqSingoloIdDoc


            ' Scrivo sul file log
            strLogEventi = "Acquisizione Fatture Elettroniche Ricevute da DocEasy"
            ' The log starts with a header of title, company and run time, so it is never blank,
            ' and the interactive path always writes and opens the log file.
            strLogEventi &= ControlChars.NewLine & "Ditta : " & Me.DittaCorrente
            strLogEventi &= ControlChars.NewLine & "Data elaborazione : " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

            ' Chiamata alla routine principale
            oCleFaep.EsecuzioneDocEasy(oApp.Batch, checkAggiornaStatoBabel, checkSkipProtocollo, checkMatchByDataTipoNum, strLogEventi, strRisultatoEsecuz)

            If Not oApp.Batch Then

                If strRisultatoEsecuz.Trim <> "" Then
                    '================================
                    ' Messaggio di errore
                    '================================
                    oApp.MsgBoxErr(strRisultatoEsecuz)
                    ' A non-blank result is shown as an error and appended to the log after a
                    ' separator line.
                    strLogEventi &= ControlChars.NewLine & "==================================" & ControlChars.NewLine & strRisultatoEsecuz
                Else
                    oApp.MsgBoxInfo("Procedura terminata")
                End If

                If strLogEventi.Trim <> "" Then
                    '================================
                    ' Da visualizzare file
                    '================================
                    nomeFile = System.IO.Path.Combine(oApp.AscDir, "ImportFattElettrDocEasy.txt")
                    ' ImportFattElettrDocEasy.txt is overwritten on each run.
                    IO.File.WriteAllText(nomeFile, strLogEventi)
                    If oCleFaep.IsSbc Then
                        IS_ShowFileOnSbc(nomeFile)
                    Else
                        System.Diagnostics.Process.Start(nomeFile)
                    End If
                End If
                Apri()
            End If
            If oApp.Batch = True Then
                ScriviFileSchedulazioni("Fine sched. import fatt. elettr. passive - ora: " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                Me.Close()
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' The parameter dialog exists only in interactive runs; disposing it in Finally frees
            ' it on every exit path, including cancel.
            If frmParams IsNot Nothing Then
                frmParams.Dispose()
            End If
            If Not oApp.Batch Then
                lblStato.Text = ""
                Application.DoEvents()

                Me.Cursor = Cursors.Default
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line to SchedBF.txt in AscDir. It appends with a leading newline, but starts a
    ''' fresh file when the file is missing or already has more than MAX_LINEE_FILE_SCHED lines. For
    ''' example, with a limit of 1000, a file of 1001 lines is replaced by one containing only the
    ''' new line.
    ''' </summary>
    Public Overridable Sub ScriviFileSchedulazioni(text As String)
        Dim nomeFile As String = ""
        Dim append As Boolean = True
        Try
            nomeFile = Path.Combine(oApp.AscDir, "SchedBF.txt")
            If System.IO.File.Exists(nomeFile) Then
                ' The whole file is read to count lines, so the check costs one full read per
                ' call.
                If System.IO.File.ReadAllLines(nomeFile).Length > Me.MAX_LINEE_FILE_SCHED Then
                    append = False
                End If
            Else
                append = False
            End If
            If append Then
                File.AppendAllText(nomeFile, ControlChars.NewLine & text)
            Else
                File.WriteAllText(nomeFile, text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Overridable Sub tlbImporta_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImporta.ItemClick
        Try
            Importa()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbImportaDocEasy_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaDocEasy.ItemClick
        Try
            ImportaDocEasy()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

End Class
