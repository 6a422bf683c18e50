Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars

Public Class FRMQQFEPA
    Inherits SytaVan.FRM__CHIL

    Public oCleFepa As CLEQQFEPA
	Public oCallParams As CLE__CLDP

    'dataset che verrà usato come datasource per il datacontrol della griglia
    Public dsFepa As DataSet
    Public dcFepa As New System.Windows.Forms.BindingSource

    'parametri inizializza
    Public intParam_Anno As Integer = -1
    Public strParam_Gruppo As String = ""

#Region " Windows Form Designer generated code "


	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'Init di una form di un nuovo oggetto

        MyBase.oMenu = Menu

        oApp = oMenu.App
		oCallParams = Param

        ' An empty Ditta falls back to the company currently open in the application.
        If Ditta <> "" Then
            MyBase.DittaCorrente = Ditta
        Else
            MyBase.DittaCorrente = oApp.Ditta
        End If

        MyBase.GctlTipoDoc = "" 'impostato solo per fare riconocere alla form un tipo documento per il default della gestione pubblicazione sul primo tab

        Call InitializeComponent()

        ' The form cannot be shrunk below the size it has after InitializeComponent.
        Me.MinimumSize = Me.Size

        Dim Errore As String = ""
        Dim objResident As Object = Nothing
        ' If the entity cannot be created, Init returns False and the message shows the error text
        ' between pipes.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
                            "BNQQFEPA", "BEQQFEPA", _
                           objResident, _
                           Errore, False, "", "") Then

            oApp.MsgBoxErr(oApp.Tr(Me, 0, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & Errore & "|"))
            Return False
        Else
            oCleFepa = objResident

            ' The handler is attached before oCleFepa.Init, so events the entity raises while it
            ' initialises already reach the form.
            AddHandler oCleFepa.RemoteEvent, AddressOf GestisciEventiEntity 'AGGANCIO LEVENTO PER GESTRIF LA PUBBLICAZIONE DEL FILE

            'inizializzazione entita
            If Not oCleFepa.Init(oApp, oScript, oMenu.oCleComm, _
                                "HHNTSPJ_FE_Parametri", _
                                False, "", "") Then
                Return False
            End If
        End If

        Return True
	End Function 'Init

	Public Overridable Sub InitControls()
		InitControlsBeginEndInit(Me, False)
		Try
            ' Failures loading images are ignored, so a missing file leaves the glyph set by the
            ' designer.
            Try  'titolo form , iconcine , tooltip

                Me.tlbNuovo.Glyph = Image.FromFile(oApp.ChildImageDir & "\new.png")
                Me.tlbSalva.Glyph = Image.FromFile(oApp.ChildImageDir & "\save.png")
                Me.tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.png")
                Me.tlbRipristina.Glyph = Image.FromFile(oApp.ChildImageDir & "\restore.png")
                Me.tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                Me.tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                Me.tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
            Catch exImage As Exception

            End Try

            Me.tlbMain.NTSSetToolTip()

            'inizializzazione dei controlli della form
            Me.grvFepa.NTSSetParam(oMenu, "PARAMETRI FATTURAZIONE ELETTRONICA")

            Me.hh_anno.NTSSetParamNUM(oMenu, "Anno", "0", 9)
            Me.hh_codice.NTSSetParamSTR(oMenu, "Codice", 50, False)
            Me.hh_valore.NTSSetParamSTR(oMenu, "Valore", 255, False)
            Me.hh_descrizione.NTSSetParamSTR(oMenu, "Descrizione", 200, False)
            Me.hh_gruppo.NTSSetParamSTR(oMenu, "Raggruppamento", 200, False)

        Catch ex As Exception
            Call GestErr(ex, Me, "")
		End Try
		' This closing call always runs, because both try blocks catch every error.
		InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)
        'routine di gestione eventi provenienti dall'entita
        Try
            Select Case e.TipoEvento
                ' This event opens the file named in e.Message. Every other event is left to the
                ' base form.
                Case "hhntsp_apri_file_sbc" ' Apro il file salvato sullo SBC
                    IS_ShowFileOnSbc(e.Message)
                Case Else
                    Call MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

#Region "INIT FORM"

    Public Overridable Sub FRMQQFEPA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'Inizializza i controlli della form
            Me.InitControls()            'DESCRIZIONE: Impostazione iniziale dei valori sui componenti della form.

            'setto le eventuali proibizioni del contesto: in lettura, per le regole di configura login, ....
            Me.GctlSetRoules()          'DESCRIZIONE: Implementazione delle regole utente per le eventuali proibizioni impostate nella configura

            ' The database and version checks run only when the entity has a business file.
            ' Without one, the form opens without them.
            If Not (oCleFepa.ObjBusf Is Nothing) Then
                'caricamento eventuale Schermata dei Messaggi
                If Not oCleFepa.Init_BusinessFile() Then
                    Me.Close()
                    Exit Sub
                End If

                'verifico il corretto allineamento degli elementi del Business Manager (BMR)
                If Not VerificaComponentiBf() Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim strErroreVersione As String = ""

        'Allineamento dei dati sul db
        Dim nRecordAggiornati As Integer = 0
        Dim nRecordVerificati As Integer = 0
        Dim strNomeComponente As String = GetType(FRMQQFEPA).Assembly.GetName().Name
        Dim strVersione As String = GetType(FRMQQFEPA).Assembly.GetName().Version.ToString()

        oCleFepa.AggiornaDatabaseBusiness(nRecordAggiornati, nRecordVerificati)

        'Allinamento versione del fonte
        Dim bEsito As Boolean
        ' The form stays open only when this call returns False or leaves bEsito False; True with
        ' bEsito True makes this return False, and the Load handler then closes the form.
        If oCleFepa.VerificaVersioneDll(strNomeComponente, strVersione, strErroreVersione, bEsito) AndAlso bEsito Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Overridable Sub FRMQQFEPA_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Try
            'valorizzo le variabili
            If Not oCallParams Is Nothing Then
                ' The year and group come from the first two call parameters. -1 and the empty
                ' string are the values used when there are no parameters.
                intParam_Anno = SytaVan.CLN__STD.NTSCInt(oCallParams.strPar1)
                strParam_Gruppo = SytaVan.CLN__STD.NTSCStr(oCallParams.strPar2)
            Else
                intParam_Anno = -1
                strParam_Gruppo = ""
            End If

            'carico le righe in griglia
            Call loadGrid()

            'inizializzazione della form estesa con filtri
            Dim strTitolo As String = ""

            Me.Width = 1000

            ' The two known group codes get a readable suffix. Any other code is appended as it
            ' is, and an empty group leaves the title unchanged. For example, "QQCOFE" gives
            ' "PARAMETRI FATTURAZIONE ELETTRONICA(Importazione documenti FE Attive)", with no
            ' space before the bracket.
            Select Case strParam_Gruppo
                Case "IMPORTCLIU" ' Importazione clienti FE
                    strTitolo = "(Importazione clienti FE)"
                Case "QQCOFE" 'importazione Documenti FE Attive
                    strTitolo = "(Importazione documenti FE Attive)"
                Case Else
                    strTitolo = strParam_Gruppo
            End Select

            'assegno al titolo il valore aggiunto dalla strTitolo
            Me.Text = Me.Text & strTitolo

            'gestisco visibilità, disponibilità nella griglia FEPA
            Me.tlbCancella.Visible = False
            ' Only the read-only description and the value stay visible, so the user can edit
            ' values but cannot add or delete rows from the toolbar.
            Me.tlbNuovo.Visible = False
            Me.tlbZoom.Visible = False
            Me.hh_anno.Visible = False
            Me.hh_codice.Visible = False
            Me.hh_gruppo.Visible = False

            With Me.hh_descrizione
                .VisibleIndex = 0
                .Enabled = False
                .Width = 800

                .AppearanceCell.Options.UseTextOptions = True
                .AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
            End With


            Me.hh_valore.VisibleIndex = 1

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "CHIUSURA FORM"
    ''' <summary>
    ''' Closing goes through Salva, so a Cancel answer, a failed save or an exception keeps the form
    ''' open.
    ''' </summary>
    Public Overridable Sub FRMQQFEPA_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'mette in pausa la chiusura della form per eventuali modifiche all'ultima riga della griglia che non sono state salvate
        If Not Salva() Then 'la routine torna FALSO nel caso L'OPERATORE DECIDA DI N0N CHIUDERE LA FORM PER salvare i dati in maniera corretta
            e.Cancel = True
        End If
    End Sub

    Public Overridable Sub FRMQQFEPA_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Errors while disposing are ignored.
            dcFepa.Dispose()
            dsFepa.Dispose()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "TOOLBAR PRINCIPALE"

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            Me.grvFepa.NTSNuovo("")
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Call Salva()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        ' A deleted row is written at once through the entity, not through Salva.
        Try
            'cancella riga in griglia
            If Me.grvFepa.NTSDeleteRigaCorrente(Me.dcFepa, True, Nothing) Then

                'salvataggio su file della struttura
                oCleFepa.Salva(True)
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' Order matters here: the grid prepares the row, the entity restores it using position
            ' and filter, and then the grid refreshes.
            If Me.grvFepa.NTSRipristinaRigaCorrenteBefore(Me.dcFepa, True) Then
                'MODIFICA x icore824  -- RIPRISTINO AL VALORE INIZIALE TUTTE LE RIGHE E POI LI RICARICO SENZA CONSIDERARE AGGIUNTE O MODIFICHE SUCCESSIVE
                oCleFepa.Ripristina(Me.dcFepa.Position, Me.dcFepa.Filter)
                Me.grvFepa.NTSRipristinaRigaCorrenteAfter()
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is reached by sending F1, which goes to whatever control has focus.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub
#End Region

#Region "EVENTI DELLA GRIGLIA"

    Public Overridable Sub grvCliu_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvFepa.NTSBeforeRowUpdate
        Try
            ' The row cannot be left while Salva returns False.
            If Not Me.Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' A False result cancels both form closing and the grid row update. An exception is reported
    ''' by GestErr and the function falls through, so it also returns False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Try
            'salva i dati della griglia, ritorna FALSE se l'utente dice di NO alla richiesta "Salvare?"
            Me.ValidaLastControl()

            ' Yes runs the out-of-context check, saves and reloads the grid. No puts the rows back
            ' through the entity using the current position and filter. Cancel returns False.
            Dim intRispostaSalvaRigaCorrente As DialogResult = Me.grvFepa.NTSSalvaRigaCorrente(Me.dcFepa, Me.oCleFepa.RecordIsChanged, False)
            Select Case intRispostaSalvaRigaCorrente
                Case Windows.Forms.DialogResult.Yes

                    If Not MyBase.GctlControllaOutNotEqual() Then
                        Return False
                    End If
                    If Not Me.oCleFepa.Salva(False) Then
                        Return False
                    Else
                        Call Me.loadGrid()
                    End If
                Case Windows.Forms.DialogResult.No
                    Call Me.oCleFepa.Ripristina(Me.dcFepa.Position, Me.dcFepa.Filter)
                Case Windows.Forms.DialogResult.Cancel
                    Return False
            End Select

            Return True
        Catch ex As Exception
            Call GestErr(ex, Me, "")

        End Try

    End Function

#End Region

#Region "cmdRicerca_Click"

    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Call Me.loadGrid()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub loadGrid()
        Try
            'recupero i dati dall'entity e li carico nel dataset utilizzato come datasource della griglia
            If Not oCleFepa.LoadDati(DittaCorrente, dsFepa, intParam_Anno, strParam_Gruppo) Then
                Me.Close()
                Exit Sub
            End If

            'se sono in Data controllo che sia stata chiamate da dentro un prg
            If oCleFepa.bDaConsoleImportazione = True Then
                If dsFepa.Tables("HHNTSPJ_FE_Parametri").Rows.Count = 0 Then
                    Me.Close()
                End If
            End If

            'carico la griglia
            dcFepa.DataSource = dsFepa.Tables("HHNTSPJ_FE_Parametri")
            ' This marks the loaded rows as unchanged, so later edits are measured against what
            ' was just read.
            dsFepa.AcceptChanges()
            grFepa.DataSource = dcFepa

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Gestione Evento Cambio Riga Griglia"

    Public Overridable Sub grvFepa_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvFepa.NTSFocusedRowChanged
    End Sub

#End Region

End Class
