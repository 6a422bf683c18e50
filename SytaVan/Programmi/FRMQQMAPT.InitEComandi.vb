' Runs a maintenance window for the payment, VAT and document mapping tables, with one tbMap tab
' and one grid with its own binding source for each table. Init must run first: it sets up the
' shared oMenu, oApp and company fields, builds the designer controls, and loads the oCleMapt
' entity that every later step calls. On Load, InitControls fills the combos from
' oCleMapt.GetData, then the table is checked and loadGrid fills the grids. Each toolbar handler
' picks its grid and binding source from the selected tab's Tag string, and saving, row updates
' and closing all depend on Salva returning True.
Imports DevExpress.XtraGrid.Views.Base
Imports System.IO

Partial Public Class FRMQQMAPT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns False when the entity DLL cannot be created or its Init fails, and stops there.
    ''' InitializeComponent runs inside this method, so InitControls and the Load handler rely on
    ''' Init having already completed.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                              ByRef Param As CLE__CLDP, _
                              Optional ByVal Ditta As String = "", _
                              Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        'prende la ditta...se impostata per parametro dal ChiamaGB....
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        'VISUAL STUDIO
        InitializeComponent()
        'Imposto la Mimimun Size
        Me.MinimumSize = Me.Size
        'IMPORTANTE
        Dim strErr As String = ""
        Dim oTmp As Object = Nothing
        ' The entity is created by name from the server and network directories, and comes back as
        ' an untyped object. On failure strErr holds the reason, which is shown between pipe
        ' characters in the error box.
        If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQMAPT", "BEQQMAPT", oTmp, strErr, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 0, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            Return False
        End If
        oCleMapt = CType(oTmp, CLEQQMAPT)
        ' The handler is attached before oCleMapt.Init, so events the entity raises while it
        ' initialises already reach GestisciEventiEntity.
        AddHandler oCleMapt.RemoteEvent, AddressOf GestisciEventiEntity
        ' The entity is bound to the same table name that FRMQQMAPT_Load later checks with
        ' Test_TableExist.
        If oCleMapt.Init(oApp, oScript, oMenu.oCleComm, "HHNTSPJ_FE_Map_ModalitaPagamento", False, "", "") = False Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Configures toolbar icons, grid captions and every editor's caption, type, length and data
    ''' source. Each combo shows the "val" column and stores the "cod" column. Everything between
    ''' the two InitControlsBeginEndInit calls is done in a single begin/end init bracket.
    ''' </summary>
    Public Overridable Sub InitControls()

        Me.InitControlsBeginEndInit(Me, False)

        Try

            ' Icon loading has its own empty Catch, so a missing image file only leaves later
            ' buttons without a glyph, and the rest of the setup still runs.
            Try
                With CType(Me.tlbNuovo, DevExpress.XtraBars.BarButtonItem)
                    .Glyph = Image.FromFile(oApp.ChildImageDir & "\new.png")
                End With
                With CType(Me.tlbSalva, DevExpress.XtraBars.BarButtonItem)
                    .Glyph = Image.FromFile(oApp.ChildImageDir & "\save.png")
                End With
                With CType(Me.tlbCancella, DevExpress.XtraBars.BarButtonItem)
                    .Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.png")
                End With
                With CType(Me.tlbRipristina, DevExpress.XtraBars.BarButtonItem)
                    .Glyph = Image.FromFile(oApp.ChildImageDir & "\restore.png")
                End With
                With CType(Me.tlbZoom, DevExpress.XtraBars.BarButtonItem)
                    .Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                End With
                With CType(Me.tlbGuida, DevExpress.XtraBars.BarButtonItem)
                    .Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                End With
                With CType(Me.tlbEsci, DevExpress.XtraBars.BarButtonItem)
                    .Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
                End With

            Catch ex As Exception

            End Try

            'Tool Bar
            tlbMain.NTSSetToolTip()

            'GRIDS
            grvModPag.NTSSetParam(oMenu, "MODALITA' PAGAMENTO")
            ' Each grid gets its caption text through NTSSetParam, and the same menu object is
            ' passed to every control.
            grvTipPag.NTSSetParam(oMenu, "TIPOLOGIA PAGAMENTO")
            grvCodIva.NTSSetParam(oMenu, "CODICI IVA")
            grvCausPag.NTSSetParam(oMenu, "CAUSALE PAGAMENTO")
            grvCondPag.NTSSetParam(oMenu, "CONDIZIONI PAGAMENTO")
            grvTipCass.NTSSetParam(oMenu, "TIPI CASSA")
            grvTipDoc.NTSSetParam(oMenu, "TIPI DOCUMENTO")
            grvTipRit.NTSSetParam(oMenu, "TIPI RITENUTA")
            grvCarSpec.NTSSetParam(oMenu, "CARATTERI SPECIALI")

            ' One table feeds both payment-type combos (id_tipopagamento and id_tipopagamentofp), so a code added here appears
            ' in both. Codes "1" to "5" are stored as cod and shown as val.
            Dim dtTipoPagamento As New DataTable
            dtTipoPagamento.Columns.Add("cod", GetType(String))
            dtTipoPagamento.Columns.Add("val", GetType(String))
            dtTipoPagamento.Rows.Add("1", "TRATTA")
            dtTipoPagamento.Rows.Add("2", "R.B. o RIBA")
            dtTipoPagamento.Rows.Add("3", "RIM. DIRETTA")
            dtTipoPagamento.Rows.Add("4", "CONTANTI")
            dtTipoPagamento.Rows.Add("5", "ACCR. BANCARIO")
            dtTipoPagamento.AcceptChanges()
            id_tipopagamento.NTSSetParamCMB(oMenu, "Tipologia pagamento", dtTipoPagamento, "val", "cod")
            id_codicepagamento.NTSSetParamNUMTabe(oMenu, "Codice Pagamento", 215)

            id_tipopagamentofp.NTSSetParamCMB(oMenu, "Tipologia pagamento", dtTipoPagamento, "val", "cod")

            Dim dtTipoPagamentoFP As New DataTable
            ' Each GetData call fills a new DataTable for the key it is given. The combo below
            ' expects the entity to return "val" and "cod" columns, the same pair used by the
            ' hand-built payment-type table.
            oCleMapt.GetData("ModalitaPagamentoFP", dtTipoPagamentoFP)
            id_sottotipopagamentofp.NTSSetParamCMB(oMenu, "Sottotipo pagamento", dtTipoPagamentoFP, "val", "cod")

            Dim dtModalitaPagamento As New DataTable
            oCleMapt.GetData("ModalitaPagamento", dtModalitaPagamento)
            ' dtModalitaPagamento is reused by modalitapagamentofp below, so both payment-mode
            ' combos list the same entries.
            modalitapagamento.NTSSetParamCMB(oMenu, "Modalità pagamento", dtModalitaPagamento, "val", "cod")
            ' The descriptive text fields on the grids take at most 50 characters.
            xx_descrpagamento.NTSSetParamSTR(oMenu, "Descrizione pagamento", 50, True)
            ' The caption contains a non-breaking space (ChrW(160)), so it is not the same string
            ' as the caption of modalitapagamento.
            modalitapagamentofp.NTSSetParamCMB(oMenu, "Modalità" & ChrW(160) & " pagamento", dtModalitaPagamento, "val", "cod")

            id_codiceiva.NTSSetParamNUMTabe(oMenu, "Codice Iva", 110)

            Dim dtNature As New DataTable
            oCleMapt.GetData("Natura", dtNature)
            natura.NTSSetParamCMB(oMenu, "Natura", dtNature, "val", "cod")
            xx_descrcodiceiva.NTSSetParamSTR(oMenu, "Descrizione codice iva", 50, True)

            Dim dtCausalePagamento As New DataTable
            oCleMapt.GetData("CausalePagamento", dtCausalePagamento)
            causalepagamento.NTSSetParamCMB(oMenu, "Causale Pagamento", dtCausalePagamento, "val", "cod")
            ' codice_causpag is the one code field limited to 2 characters, and the only one here
            ' that passes False instead of True.
            codice_causpag.NTSSetParamSTR(oMenu, "Codice causale pagamento", 2, False)

            Dim dtCondizionePagamento As New DataTable
            oCleMapt.GetData("CondizionePagamento", dtCondizionePagamento)
            condizionepagamento.NTSSetParamCMB(oMenu, "Condizione Pagamento", dtCondizionePagamento, "val", "cod")
            codice_condpag.NTSSetParamSTR(oMenu, "Codice causale pagamento", 50, True)

            Dim dtTipoCassa As New DataTable
            oCleMapt.GetData("TipoCassa", dtTipoCassa)
            tipocassa.NTSSetParamCMB(oMenu, "Tipo Cassa", dtTipoCassa, "val", "cod")
            codice_tipcass.NTSSetParamSTR(oMenu, "Codice tipo cassa", 50, True)

            Dim dtTipoRitenuta As New DataTable
            oCleMapt.GetData("TipoRitenuta", dtTipoRitenuta)
            tiporitenuta.NTSSetParamCMB(oMenu, "Tipo Ritenuta", dtTipoRitenuta, "val", "cod")
            codice_tiprit.NTSSetParamSTR(oMenu, "Codice tipo ritenuta", 50, True)

            Dim dtTipoDocumento As New DataTable
            oCleMapt.GetData("TipoDocumento", dtTipoDocumento)
            tipodocumento.NTSSetParamCMB(oMenu, "Tipo Documento", dtTipoDocumento, "val", "cod")
            codice_tipdoc.NTSSetParamSTR(oMenu, "Codice tipo documento", 50, True)

            ' The special-character id is numeric with an upper bound of 999. The character (carattere)
            ' and its replacement (sostituzione) are one character each.
            id_char.NTSSetParamNUM(oMenu, "ID Char", "0", 999)
            ' A length of 1 limits each entry to one character. A longer mapping cannot be typed
            ' into these fields.
            carattere.NTSSetParamSTR(oMenu, "Carattere", 1)
            sostituzione.NTSSetParamSTR(oMenu, "Sostizione", 1)

            ' The script hook runs after every editor is configured, so a script can override any
            ' setting above. The form then opens on the first tab.
            NTSScriptExec("InitControls", Me, Nothing)
            tbMap.SelectedTabPageIndex = 0

        Catch ex As Exception
            ' An error at any point leaves the rest of the configuration undone, but the EndInit
            ' below still runs.
            GestErr(ex, Me, "")
        End Try

        ' This runs outside the Try, so EndInit is always paired with the BeginInit above, even
        ' when setup failed and GestErr reported it.
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Entity events go to the base class handler. An exception thrown there is reported through
    ''' GestErr and is not passed back to the entity.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            MyBase.GestisciEventiEntity(sender, e)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Order matters. Controls are configured and roles applied before the table check, and
    ''' loadGrid runs only after the check passes, so the grids are never loaded from a missing
    ''' table.
    ''' </summary>
    Public Overridable Sub FRMQQMAPT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            InitControls()

            GctlSetRoules()

            If oCleMapt.Test_TableExist("HHNTSPJ_FE_Map_ModalitaPagamento", False) = False Then
                oApp.MsgBoxErr("Attenzione!" & vbCrLf & "Impossibile Procedere: Strutture Dati inesistenti." & vbCrLf & "E' necessario creare le strutture dati con l'apposita procedura da Business File.")
                ' Close raises FormClosing, which calls Salva before the window can go. If Salva
                ' returns False, the form stays open after the error message.
                Me.Close()
                Exit Sub
            End If

            'ENTITY::
            loadGrid()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' First runs the business database update, then checks this assembly's name and version with
    ''' the entity. Returns False only when VerificaVersioneDll returns True and also sets
    ''' Cancelbile to True. For example, a True check with Cancelbile False still returns True. Msg
    ''' is filled by the call but is not shown here.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim lenctot As Integer = 0
        Dim lenccur As Integer = 0
        Dim NomeCmp As String = GetType(FRMQQMAPT).Assembly.GetName.Name
        Dim VersCmp As String = GetType(FRMQQMAPT).Assembly.GetName.Version.ToString
        Dim Msg As String = ""
        'esegue l'aggiornamento del database
        oCleMapt.AggiornaDatabaseBusiness(lenctot, lenccur)
        'esegue la verifica della versione della dll
        Dim Cancelbile As Boolean
        If oCleMapt.VerificaVersioneDll(NomeCmp, VersCmp, Msg, Cancelbile) AndAlso Cancelbile = True Then
            'serve una versione aggiornata
            Return False
        End If
        Return True
    End Function

    Public Overridable Sub FRMQQMAPT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closing is refused while Salva fails, so the window cannot be left with rows that were
        ' not saved. Every Close runs this, including the one in FRMQQMAPT_Load when the tables are missing.
        If Salva() = False Then e.Cancel = True

    End Sub

    ''' <summary>
    ''' Disposes the nine binding sources and then the dataset they share. Any exception is
    ''' swallowed so closing always finishes.
    ''' </summary>
    Public Overridable Sub FRMQQMAPT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            dcMapt_ModPag.Dispose()
            dcMapt_TipPag.Dispose()
            dcMapt_CodIva.Dispose()
            dcMapt_CausPag.Dispose()
            dcMapt_CondPag.Dispose()
            dcMapt_TipCass.Dispose()
            dcMapt_TipRit.Dispose()
            dcMapt_TipDoc.Dispose()
            dcMapt_CarSpec.Dispose()

            dsMapt.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The selected tab's Tag chooses the grid that gets a new row. The pairing is
    ''' "ModalitaPagamento" to grvTipPag, "ModalitaPagamentoFP" to grvModPag and "Natura" to
    ''' grvCodIva, and the cancel and restore handlers use the same pairing. A Tag matching no
    ''' branch does nothing, and a missing Tag throws and is reported through GestErr.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try

            If tbMap.SelectedTabPage.Tag.ToString = "ModalitaPagamento" Then

                grvTipPag.NTSNuovo("")

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "ModalitaPagamentoFP" Then

                grvModPag.NTSNuovo("")

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "Natura" Then

                grvCodIva.NTSNuovo("")

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "CausalePagamento" Then

                grvCausPag.NTSNuovo("")

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "CondizionePagamento" Then

                grvCondPag.NTSNuovo("")

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "TipoCassa" Then

                grvTipCass.NTSNuovo("")

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "TipoRitenuta" Then

                grvTipRit.NTSNuovo("")

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "TipoDocumento" Then

                grvTipDoc.NTSNuovo("")

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "Carattere" Then

                ' The special-characters tab takes no new rows. Undo (tlbRipristina) is still allowed on
                ' it.
                oApp.MsgBoxErr("Non è possbile inserire nuove righe")

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Salva's Boolean result is ignored here. Only exceptions it throws reach GestErr.
    ''' </summary>
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try

            'SCRIPT SPECIALIZZABILE:
            'ENTITY::
            Salva()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current row of the selected tab's grid through its binding source. Each branch
    ''' leaves the method when NTSDeleteRigaCorrente returns False, so nothing is saved.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            'SCRIPT SPECIALIZZABILE:

            'ENTITY::
            If tbMap.SelectedTabPage.Tag.ToString = "ModalitaPagamento" Then

                If grvTipPag.NTSDeleteRigaCorrente(dcMapt_TipPag, True, Nothing) = False Then
                    Exit Sub
                End If

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "ModalitaPagamentoFP" Then

                If grvModPag.NTSDeleteRigaCorrente(dcMapt_ModPag, True, Nothing) = False Then
                    Exit Sub
                End If

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "Natura" Then

                If grvCodIva.NTSDeleteRigaCorrente(dcMapt_CodIva, True, Nothing) = False Then
                    Exit Sub
                End If


            ElseIf tbMap.SelectedTabPage.Tag.ToString = "CausalePagamento" Then

                If grvCausPag.NTSDeleteRigaCorrente(dcMapt_CausPag, True, Nothing) = False Then
                    Exit Sub
                End If

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "CondizionePagamento" Then

                If grvCondPag.NTSDeleteRigaCorrente(dcMapt_CondPag, True, Nothing) = False Then
                    Exit Sub
                End If

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "TipoCassa" Then

                If grvTipCass.NTSDeleteRigaCorrente(dcMapt_TipCass, True, Nothing) = False Then
                    Exit Sub
                End If

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "TipoRitenuta" Then

                If grvTipRit.NTSDeleteRigaCorrente(dcMapt_TipRit, True, Nothing) = False Then
                    Exit Sub
                End If

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "TipoDocumento" Then

                If grvTipDoc.NTSDeleteRigaCorrente(dcMapt_TipDoc, True, Nothing) = False Then
                    Exit Sub
                End If

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "Carattere" Then

                ' This branch shows the message but does not exit, so the SalvaTabella call below
                ' still runs for the "Carattere" tag.
                oApp.MsgBoxErr("Non è possbile eliminare righe")

            End If

            ' The tab's Tag is also the table key given to SalvaTabella. The grids are reloaded
            ' only when that save succeeds.
            Dim tabella As String = Me.tbMap.SelectedTabPage.Tag.ToString
            If oCleMapt.SalvaTabella(False, tabella) Then loadGrid()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Each branch follows the same four steps: a Before check that can refuse, the entity
    ''' restoring the row at the binding source's position with its current filter, the grid's After
    ''' step, then a reload. Unlike the new and delete handlers, the "Carattere" tab is handled here
    ''' too.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim position As Integer = 0
        Try
            'SCRIPT SPECIALIZZABILE:

            'ENTITY::
            If tbMap.SelectedTabPage.Tag.ToString = "ModalitaPagamento" Then

                If grvTipPag.NTSRipristinaRigaCorrenteBefore(dcMapt_TipPag, True) = False Then Exit Sub
                oCleMapt.Ripristina(dcMapt_TipPag.Position, dcMapt_TipPag.Filter)
                grvTipPag.NTSRipristinaRigaCorrenteAfter()

                ' The position is saved before loadGrid rebinds the grid and is put back
                ' afterwards. If the cursor was on index 3 before the reload, it is set back to
                ' index 3, so it stays on the same row number.
                position = dcMapt_TipPag.Position
                loadGrid()
                dcMapt_TipPag.Position = position

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "ModalitaPagamentoFP" Then

                If grvModPag.NTSRipristinaRigaCorrenteBefore(dcMapt_ModPag, True) = False Then Exit Sub
                oCleMapt.Ripristina(dcMapt_ModPag.Position, dcMapt_ModPag.Filter)
                grvModPag.NTSRipristinaRigaCorrenteAfter()

                position = dcMapt_ModPag.Position
                loadGrid()
                dcMapt_ModPag.Position = position

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "Natura" Then

                If grvCodIva.NTSRipristinaRigaCorrenteBefore(dcMapt_CodIva, True) = False Then Exit Sub
                oCleMapt.Ripristina(dcMapt_CodIva.Position, dcMapt_CodIva.Filter)
                grvCodIva.NTSRipristinaRigaCorrenteAfter()

                position = dcMapt_CodIva.Position
                loadGrid()
                dcMapt_CodIva.Position = position

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "CausalePagamento" Then

                If grvCausPag.NTSRipristinaRigaCorrenteBefore(dcMapt_CausPag, True) = False Then Exit Sub
                oCleMapt.Ripristina(dcMapt_CausPag.Position, dcMapt_CausPag.Filter)
                grvCausPag.NTSRipristinaRigaCorrenteAfter()

                position = dcMapt_CausPag.Position
                loadGrid()
                dcMapt_CausPag.Position = position

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "CondizionePagamento" Then

                If grvCondPag.NTSRipristinaRigaCorrenteBefore(dcMapt_CondPag, True) = False Then Exit Sub
                oCleMapt.Ripristina(dcMapt_CondPag.Position, dcMapt_CondPag.Filter)
                grvCondPag.NTSRipristinaRigaCorrenteAfter()

                position = dcMapt_CondPag.Position
                loadGrid()
                dcMapt_CondPag.Position = position

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "TipoCassa" Then

                If grvTipCass.NTSRipristinaRigaCorrenteBefore(dcMapt_TipCass, True) = False Then Exit Sub
                oCleMapt.Ripristina(dcMapt_TipCass.Position, dcMapt_TipCass.Filter)
                grvTipCass.NTSRipristinaRigaCorrenteAfter()

                position = dcMapt_TipCass.Position
                loadGrid()
                dcMapt_TipCass.Position = position

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "TipoRitenuta" Then

                If grvTipRit.NTSRipristinaRigaCorrenteBefore(dcMapt_TipRit, True) = False Then Exit Sub
                oCleMapt.Ripristina(dcMapt_TipRit.Position, dcMapt_TipRit.Filter)
                grvTipRit.NTSRipristinaRigaCorrenteAfter()

                position = dcMapt_TipRit.Position
                loadGrid()
                dcMapt_TipRit.Position = position

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "TipoDocumento" Then

                If grvTipDoc.NTSRipristinaRigaCorrenteBefore(dcMapt_TipDoc, True) = False Then Exit Sub
                oCleMapt.Ripristina(dcMapt_TipDoc.Position, dcMapt_TipDoc.Filter)
                grvTipDoc.NTSRipristinaRigaCorrenteAfter()

                position = dcMapt_TipDoc.Position
                loadGrid()
                dcMapt_TipDoc.Position = position

            ElseIf tbMap.SelectedTabPage.Tag.ToString = "Carattere" Then

                If grvCarSpec.NTSRipristinaRigaCorrenteBefore(dcMapt_CarSpec, True) = False Then Exit Sub
                oCleMapt.Ripristina(dcMapt_CarSpec.Position, dcMapt_CarSpec.Filter)
                grvCarSpec.NTSRipristinaRigaCorrenteAfter()

                position = dcMapt_CarSpec.Position
                loadGrid()
                dcMapt_CarSpec.Position = position

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        ' Sends an F1 keystroke to the focused window, so help opens the same way as when the user
        ' presses the key.
        SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        ' Exiting goes through Close, so the Salva check in FormClosing applies here as well.
        Me.Close()

    End Sub

    ''' <summary>
    ''' A row update on this grid is allowed only when Salva succeeds. Setting e.Allow to False
    ''' keeps the user on the edited row. If Salva throws, the error is reported and e.Allow keeps
    ''' the value it already had.
    ''' </summary>
    Public Overridable Sub grvTipPag_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvTipPag.NTSBeforeRowUpdate
        Try

            If Salva() = False Then
                e.Allow = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for the grid on the "Natura" tab: the row can be left only after a successful
    ''' save.
    ''' </summary>
    Public Overridable Sub grvCodIva_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvCodIva.NTSBeforeRowUpdate
        Try

            If Salva() = False Then
                e.Allow = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same save-before-leaving-row rule for the payment reason grid.
    ''' </summary>
    Public Overridable Sub grvCausPag_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvCausPag.NTSBeforeRowUpdate
        Try

            If Salva() = False Then
                e.Allow = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same save-before-leaving-row rule for the payment condition grid.
    ''' </summary>
    Public Overridable Sub grvCondPag_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvCondPag.NTSBeforeRowUpdate
        Try

            If Salva() = False Then
                e.Allow = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same save-before-leaving-row rule for the cash type grid.
    ''' </summary>
    Public Overridable Sub grvTipCass_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvTipCass.NTSBeforeRowUpdate
        Try

            If Salva() = False Then
                e.Allow = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same save-before-leaving-row rule for the document type grid.
    ''' </summary>
    Public Overridable Sub grvTipDoc_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvTipDoc.NTSBeforeRowUpdate
        Try

            If Salva() = False Then
                e.Allow = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same save-before-leaving-row rule for the withholding type grid. Each of these handlers
    ''' calls Salva, so the save step runs for every row update on any of these grids.
    ''' </summary>
    Public Overridable Sub grvTipRit_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvTipRit.NTSBeforeRowUpdate
        Try

            If Salva() = False Then
                e.Allow = False
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
