' Lets the user view, filter and edit rows of the HHNTSPJ_FE_AnagraExt table, which holds customer
' accounts with a type, a status, an office code, a PEC address and a "no recapiti" flag. Init
' loads the CLEQQCLIU entity by name and hooks its RemoteEvent. The Load handler then checks that
' the table exists, builds the controls, picks an opening mode from the call parameters and fills
' the grid through loadGrid. loadGrid has the entity fill dsCliu from the filter controls and
' binds its table to grCliu through dcCliu. Edits are committed by Salva, which the save button,
' the row-update check and form closing all call; the bulk toolbar actions call the entity and
' then reload the grid.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLN__STD


Public Class FRMQQCLIU
    ''' <summary>
    ''' Created in Init by loading a library by name. Every data operation on the form goes through
    ''' this object, so it must exist before the Load handler runs.
    ''' </summary>
    Public oCleCliU As CLEQQCLIU
    ''' <summary>
    ''' Parameters passed to Init. The Load handler reads strParam and dPar1 to choose the opening
    ''' mode; Nothing means a plain opening with all filters available.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Passed to the entity's LoadDati on every reload, and expected to hold the
    ''' HHNTSPJ_FE_AnagraExt table afterwards. It stays Nothing until the first loadGrid call.
    ''' </summary>
    Public dsCliu As DataSet
    ''' <summary>
    ''' Sits between the table and the grid. Its Position and Filter are handed to the entity's
    ''' Ripristina to identify the row being restored, and the grid's save and delete helpers work
    ''' through it.
    ''' </summary>
    Public dcCliu As New BindingSource()

    ''' <summary>
    ''' Stores the menu, the application and the parameters, then chooses the company, builds the
    ''' designer controls and creates the entity. Returns False after showing the load error, or
    ''' when the entity's own Init fails; returns True only when both steps succeed.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Dim strMsgErr As String = ""
        Dim objTmp As Object = Nothing

        Me.oMenu = Menu
        Me.oApp = oMenu.App
        Me.oCallParams = Param

        ' For example, Init(menu, param, "ABC") works on company "ABC", while Init(menu, param)
        ' falls back to the application's current company.
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = Me.oApp.Ditta
        End If

        Me.GctlTipoDoc = ""

        Me.InitializeComponent()

        ' Taken after InitializeComponent, so the designed size becomes the smallest size the user
        ' can shrink the window to.
        Me.MinimumSize = Me.Size

        'crea la Dll specifica
        If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQCLIU", "BEQQCLIU", objTmp, strMsgErr, False, "", "") = False Then
            Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 0, "ERRORE in fase di creazione Entity:" & vbNewLine & "|" & strMsgErr & "|"))
            Return False
        Else
            Me.oCleCliU = CType(objTmp, CLEQQCLIU)
            '****quì inizializzo l' entity collegandolo al MenuEntityBase e al menu parent
            AddHandler oCleCliU.RemoteEvent, AddressOf GestisciEventiEntity
            ' The entity is bound to the HHNTSPJ_FE_AnagraExt table. Its result becomes Init's
            ' result, so a False here stops the form from opening.
            If oCleCliU.Init(oApp, oScript, oMenu.oCleComm, "HHNTSPJ_FE_AnagraExt", False, "", "") = False Then
                Return False
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Sets up toolbar icons, grid columns, combos and filter defaults between the two
    ''' InitControlsBeginEndInit calls. Everything after the icons sits in one Try, so an error
    ''' reported by GestErr skips the remaining setup but still reaches the closing
    ''' InitControlsBeginEndInit call.
    ''' </summary>
    Public Overridable Sub InitControls()

        InitControlsBeginEndInit(Me, False)

        Try


            ' Icons have their own Try with an empty Catch, so a missing image file leaves buttons
            ' without a glyph but lets column and combo setup go on.
            Try

                'Toolbar
                '-------------------------------------------------------------------------------------
                Me.tlbImporta.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\elabora.png")
                Me.tlbNuovo.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\new.png")
                Me.tlbSalva.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\save.png")
                Me.tlbCancella.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\delete.png")
                Me.tlbRipristina.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\restore.png")
                Me.tlbZoom.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                Me.tlbGuida.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\help.png")
                Me.tlbEsci.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\exit.png")

                Me.tlbStrumenti.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\options.png")
                '-------------------------------------------------------------------------------------

            Catch ex As Exception
            End Try

            ' Runs after the glyphs are assigned, whether or not every image loaded.
            Me.tlbMain.NTSSetToolTip()

            'NTSGridColumn
            '-------------------------------------------------------------------------------------
            Me.grvCliu.NTSSetParam(Me.oMenu, "ASSOCIAZ. ANAGRAFICHE")
            Me.hh_conto.NTSSetParamNUMTabe(Me.oMenu, oApp.Tr(Me, 0, "Cod. Conto"), 4)
            Me.xx_conto.NTSSetParamSTR(Me.oMenu, oApp.Tr(Me, 0, "Descr. Conto "), Nothing, False)
            Me.hh_note.NTSSetParamSTR(Me.oMenu, oApp.Tr(Me, 0, "Note"), 200, True)
            Me.hh_destdiv.NTSSetParamNUMTabe(Me.oMenu, "Cod. Destinazione", 8)
            Me.xx_destdiv.NTSSetParamSTR(Me.oMenu, "Descr. Destinazione ", Nothing, False)
            Me.xx_codfis.NTSSetParamSTR(Me.oMenu, "Codice fiscale", Nothing, False)
            Me.xx_pariva.NTSSetParamSTR(Me.oMenu, "Partita Iva", Nothing, False)
            Me.hh_coddest.NTSSetParamSTR(Me.oMenu, oApp.Tr(Me, 0, "Cod.Ufficio"), 7, True)
            ' The checkbox column stores the field as the strings "S" and "N" rather than a
            ' boolean; tlbSetNoRecapForAllNoCong_ItemClick passes the same "S" to the entity.
            Me.hh_invioallegati.NTSSetParamCHK(Me.oMenu, oApp.Tr(Me, 0, "Invio Allegati"), "S", "N")
            Me.hh_rifammne.NTSSetParamSTR(Me.oMenu, oApp.Tr(Me, 0, "Rif.Amministrazione"), 20, True)
            Me.hh_pec_privato.NTSSetParamSTR(Me.oMenu, "PEC fatturaz. privati", 100, True)
            Me.hh_norecapiti.NTSSetParamCHK(Me.oMenu, "No recapiti", "S", "N")
            ' Both account filters accept 0 to 999999999, start at "0" and open the ZOOMANAGRAC
            ' lookup. loadGrid passes them to LoadDati as integers.
            Me.edDaConto.NTSSetParam(Me.oMenu, "Da conto", "0", 9, System.Decimal.Zero, 999999999)
            Me.edAConto.NTSSetParam(Me.oMenu, "A conto", "0", 9, System.Decimal.Zero, 999999999)
            '-------------------------------------------------------------------------------------
            Me.edDaConto.NTSSetParamZoom("ZOOMANAGRAC")
            Me.edAConto.NTSSetParamZoom("ZOOMANAGRAC")

            'Definisco datatable per i tipi
            Dim dtTipo As New DataTable()
            dtTipo.Columns.Add("cod", GetType(String))
            dtTipo.Columns.Add("val", GetType(String))
            dtTipo.Rows.Add("", "NON DEFINITO")
            dtTipo.Rows.Add("A", "Pubblica Amm.")
            dtTipo.Rows.Add("P", "Privato")
            dtTipo.AcceptChanges()
            'Popolo cmb
            Me.hh_tipo.NTSSetParamCMB(Me.oMenu, "Tipo", dtTipo, "val", "cod")


            'Definisco datatable per i tipi
            Dim dtStato As New DataTable()
            dtStato.Columns.Add("cod", GetType(String))
            dtStato.Columns.Add("val", GetType(String))
            dtStato.Rows.Add("C", "NON CONGRUO")
            dtStato.Rows.Add("N", "Non attivo")
            dtStato.Rows.Add("A", "Attivo")
            dtStato.AcceptChanges()
            'Popolo cmb

            Me.hh_stato.NTSSetParamCMB(Me.oMenu, "Stato", dtStato, "val", "cod")


            'Definisco datatable per il filtro
            Dim dtAn_fatel_tipo As New DataTable()
            dtAn_fatel_tipo.Columns.Add("cod", GetType(String))
            dtAn_fatel_tipo.Columns.Add("val", GetType(String))
            dtAn_fatel_tipo.Rows.Add("TT", "(Tutti)")
            dtAn_fatel_tipo.Rows.Add("PA", "Pubblico")
            dtAn_fatel_tipo.Rows.Add("PR", "Privato (No PA)")
            dtAn_fatel_tipo.Rows.Add("", "NON DEFINITO")
            dtAn_fatel_tipo.AcceptChanges()
            'Popolo cmb
            Me.cmbTipoCliente.DataSource = dtAn_fatel_tipo
            Me.cmbTipoCliente.ValueMember = "cod"
            Me.cmbTipoCliente.DisplayMember = "val"
            Me.cmbTipoCliente.NTSSetParam("Tipologia cliente")

            'Definisco datatable per il filtro
            Dim dtStatoFE As New DataTable()
            dtStatoFE.Columns.Add("cod", GetType(String))
            dtStatoFE.Columns.Add("val", GetType(String))
            dtStatoFE.Rows.Add("", "(Tutti)")
            dtStatoFE.Rows.Add("A", "Attivo")
            dtStatoFE.Rows.Add("N", "Non attivo")
            dtStatoFE.Rows.Add("C", "Non congruo")
            dtStatoFE.AcceptChanges()
            'Popolo cmb
            Me.cmbStato.DataSource = dtStatoFE
            Me.cmbStato.ValueMember = "cod"
            Me.cmbStato.DisplayMember = "val"
            Me.cmbStato.NTSSetParam("Stato")

            '-------------------------------------------------------------------------------------

            'Eseguo script personalizzate
            '-------------------------------------------------------------------------------------------
            Me.NTSScriptExec("InitControls", Me, Nothing)

            '-------------------------------------------------------------------------------------------
            Me.hh_coddest.Visible = True
            Me.hh_destdiv.Visible = True
            Me.xx_destdiv.Visible = True
            '-------------------------------------------------------------------------------------------

            Me.edDaConto.Text = "0"
            Me.edAConto.Text = "0"

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Handles events raised by the entity, since Init attaches it to RemoteEvent. An event of type
    ''' "hhntsp_apri_file_sbc" opens the file named in e.Message and is not passed on; every other
    ''' event goes to the base handler.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)


        Try

            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                IS_ShowFileOnSbc(e.Message)
                Exit Sub
            End If

            MyBase.GestisciEventiEntity(sender, e)

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Order matters. The table check comes first so nothing is built on a missing table,
    ''' InitControls runs before setStatus touches the toolbar, and the filters are set from the
    ''' parameters before the first loadGrid so the initial load already uses them.
    ''' </summary>
    Public Overridable Sub FRMQQCLIU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            'Se la tabella non esiste blocco
            '---------------------------------------------------------------------------
            If Me.oCleCliU.Test_TableExist("HHNTSPJ_FE_AnagraExt", False) = False Then
                Me.oApp.MsgBoxErr("Attenzione!" & vbNewLine & "Impossibile Procedere: Strutture Dati inesistenti." & vbNewLine & "E' necessario creare le strutture dati con l'apposita procedura da Business File.")
                Me.Close()
                Exit Sub
            End If

            'Inizializzazione e init controlli
            '--------------------------------------
            InitControls()

            'Setto stato
            '---------------------------------
            setStatus(0)

            ' Example: strParam "APRI;" with dPar1 = 1234 puts 1234 in both filters and selects
            ' status 3, so the grid opens on that single account with the filter panel hidden.
            ' With dPar1 = 0 the form keeps status 0. "APRI;DACONSOLE" selects console mode
            ' (status 1). Any other string leaves the console flag untouched and the status at 0.
            If Me.oCallParams Is Nothing Then
                Me.oCleCliU.bDaConsoleImportazione = False
            ElseIf Me.oCallParams.strParam = "APRI;" Then
                If Me.oCallParams.dPar1 <> 0 Then
                    Dim lCliu As Int32
                    lCliu = CType(Me.oCallParams.dPar1, Int32)
                    Me.edDaConto.Text = lCliu.ToString()
                    Me.edAConto.Text = lCliu.ToString()
                    setStatus(3)
                End If
                Me.oCleCliU.bDaConsoleImportazione = False
            ElseIf Me.oCallParams.strParam = "APRI;DACONSOLE" Then
                Me.oCleCliU.bDaConsoleImportazione = True
                setStatus(1)
            End If

            'Carico Grid
            '--------------------------------------
            Me.loadGrid()

            GctlSetRoules()

            ' Set after GctlSetRoules, so the office-code column stays enabled whatever those
            ' rules decided.
            Me.hh_coddest.Enabled = True



        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Calls the entity's AggiornaDatabaseBusiness, then checks this assembly's name and version
    ''' through VerificaVersioneDll. Returns False only when the check returns True and also sets
    ''' bExtErr; every other combination, including a False result from the check, returns True.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim bRetVal As Boolean
        Dim npos As Integer = 0
        Dim tot As Integer = 0

        Dim strModuleName As String = GetType(FRMQQCLIU).Assembly.GetName().Name
        Dim strModuleVersion As String = GetType(FRMQQCLIU).Assembly.GetName().Version.ToString()

        Dim strErr As String = ""

        Me.oCleCliU.AggiornaDatabaseBusiness(npos, tot)

        Dim bExtErr As Boolean

        If Me.oCleCliU.VerificaVersioneDll(strModuleName, strModuleVersion, strErr, bExtErr) = True AndAlso bExtErr = True Then
            bRetVal = False
        Else
            bRetVal = True
        End If

        Return bRetVal

    End Function
    ''' <summary>
    ''' Status 0 shows the filter panel and enables new, delete and import. Status 1 (console mode)
    ''' hides the panel and disables all three. Status 3 (single account) hides the panel and
    ''' disables only import. Any other value changes nothing, and the save button is never touched
    ''' here.
    ''' </summary>
    Public Overridable Sub setStatus(ByVal stato As Int16)

        Try

            If stato = 0 Then
                Me.NtsPanel1.Visible = True
                Me.tlbNuovo.Enabled = True
                Me.tlbCancella.Enabled = True
                Me.tlbImporta.Enabled = True
            ElseIf stato = 1 Then
                Me.NtsPanel1.Visible = False
                Me.tlbNuovo.Enabled = False
                Me.tlbCancella.Enabled = False
                Me.tlbImporta.Enabled = False
            ElseIf stato = 3 Then
                Me.NtsPanel1.Visible = False
                Me.tlbNuovo.Enabled = True
                Me.tlbCancella.Enabled = True
                Me.tlbImporta.Enabled = False

            End If

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Any pending row edit is saved or discarded before the window goes away. Closing is cancelled
    ''' whenever Salva returns False: when the user picks Cancel, when a check or the save fails, or
    ''' on an exception.
    ''' </summary>
    Public Overridable Sub FRMQQCLIU_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If Salva() = False Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Errors are swallowed. For example, when the Load handler closed the form because the table
    ''' was missing, dsCliu is still Nothing and its Dispose would throw.
    ''' </summary>
    Public Overridable Sub FRMQQCLIU_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            Me.dcCliu.Dispose()
            Me.dsCliu.Dispose()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Import starts with a check for office codes longer than 7 characters, the same length the
    ''' hh_coddest column accepts. If any exist, their "account - description" lines are listed and
    ''' the import stops; for example, two such customers give a message with two lines. Otherwise
    ''' the user confirms, the entity imports, and a successful import reloads the grid.
    ''' </summary>
    Public Overridable Sub tlbImporta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImporta.ItemClick
        '--------------------------------------------------------------------------
        Dim strMSG As String = ""
        Dim dt As DataTable = New DataTable
        Try


            'verifico se ci sono anagrafiche clienti con "Codice Ufficio Pa " più lunghi di 7 caratteri
            If Me.oCleCliU.GetCodiceDestNonValidi(Me.DittaCorrente, dt) = True AndAlso dt.Rows.Count > 0 Then
                strMSG = "Sono presenti delle anagrafiche clienti con ""Codice Ufficio Pa"" più lunghi di 7 caratteri." & _
                "Sistemare le seguenti anagrafiche prima di procedere con l'importazione:" + vbCrLf
                For Each dr As DataRow In dt.Rows
                    strMSG += NTSCStr(dr("an_conto")) & " - " & NTSCStr(dr("an_descr1")) & vbCrLf
                Next
                Me.oApp.MsgBoxErr(strMSG)
                Exit Sub
            End If

            strMSG = "Confermando l'operazione verranno importati i clienti in base alle impostazioni presenti nella sezione 'Parametri' del menu 'Strumenti'" + vbCrLf + _
                    "Conferma ?"
            ' The box defaults to No, so pressing Enter cancels the import.
            If Me.oApp.MsgBoxInfoYesNo_DefNo(strMSG) = DialogResult.No Then Exit Sub

            If (Me.oCleCliU.EseguiImportDaAnagrafica()) = True Then
                Me.oApp.MsgBoxInfo("Importa eseguita con sucesso!")
                Me.loadGrid()
            Else
                Me.oApp.MsgBoxErr("Attenzione!" & vbNewLine & "Errore durante l'importazione.")
            End If

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the FRMQQFEPA child window with strPar2 "IMPORTCLIU". These are the import settings
    ''' that the import confirmation message tells the user about.
    ''' </summary>
    Public Overridable Sub tlbParametri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbParametri.ItemClick
        '--------------------------------------------------------------------------
        Try

            Dim oParam As New CLE__CLDP
            Try

                oParam.strPar1 = "0" 'Numero clienti
                oParam.strPar2 = "IMPORTCLIU"
                If Not Me.oMenu.RunChild("SytaVan", "FRMQQFEPA", "", Me.DittaCorrente, "", "BNQQFEPA", oParam, "", True, True) Then
                    Exit Sub
                End If

            Catch ex As Exception
                SytaVan.CLN__STD.GestErr(ex, Me, "")
            End Try


        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, passes status "A" and type "P", matching the codes in dtStato and
    ''' dtTipo. The grid reloads only on success.
    ''' </summary>
    Public Overridable Sub tlbAttivaTutti_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAttivaTutti.ItemClick
        '---------------------------------------------------------------------------------------
        Dim strMSG As String = ""

        strMSG = "Confermando l'operazione, a tutti i clienti di tipo 'PRIVATO' sarà assegnato lo stato : 'ATTIVO'" + vbCrLf + _
                 "Conferma ?"
        If Me.oApp.MsgBoxInfoYesNo_DefNo(strMSG) = DialogResult.No Then Exit Sub

        If (Me.oCleCliU.AttivaDisattivaPrivati(DittaCorrente, "A", "P")) = True Then
            Me.oApp.MsgBoxInfo("Impostazione eseguita con sucesso!")
            Me.loadGrid()
        Else
            Me.oApp.MsgBoxErr("Attenzione!" & vbNewLine & "Errore durante l'esecuzione dell'azione.")
        End If

    End Sub
    ''' <summary>
    ''' Same flow as tlbAttivaTutti_ItemClick, but writes status "N" to every private customer.
    ''' </summary>
    Public Overridable Sub tlbDisattTutti_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDisattTutti.ItemClick
        '---------------------------------------------------------------------------------------
        Dim strMSG As String = ""

        strMSG = "Confermando l'operazione, a tutti i clienti di tipo 'PRIVATO' sarà assegnato lo stato : 'NON ATTIVO'" + vbCrLf + _
                 "Conferma ?"
        If Me.oApp.MsgBoxInfoYesNo_DefNo(strMSG) = DialogResult.No Then Exit Sub

        If (Me.oCleCliU.AttivaDisattivaPrivati(DittaCorrente, "N", "P")) = True Then
            Me.oApp.MsgBoxInfo("Impostazione eseguita con sucesso!")
            Me.loadGrid()
        Else
            Me.oApp.MsgBoxErr("Attenzione!" & vbNewLine & "Errore durante l'esecuzione dell'azione.")
        End If

    End Sub

    ''' <summary>
    ''' Passes "S", the checked value of the hh_norecapiti column, together with the private type
    ''' "P". The confirmation text limits the action to customers in status "NON CONGRUO".
    ''' </summary>
    Public Overridable Sub tlbSetNoRecapForAllNoCong_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSetNoRecapForAllNoCong.ItemClick
        '---------------------------------------------------------------------------------------
        Dim strMSG As String = ""

        strMSG = "Confermando l'operazione, tutti i clienti di tipo 'PRIVATO' nello stato 'NON CONGRUO' saranno impostati con 'No Recapito'" + vbCrLf + _
                 "Conferma ?"
        If Me.oApp.MsgBoxInfoYesNo_DefNo(strMSG) = DialogResult.No Then Exit Sub

        If (Me.oCleCliU.SetNoRecapForAllNoCong(DittaCorrente, "S", "P")) = True Then
            Me.oApp.MsgBoxInfo("Impostazione eseguita con sucesso!")
            Me.loadGrid()
        Else
            Me.oApp.MsgBoxErr("Attenzione!" & vbNewLine & "Errore durante l'esecuzione dell'azione.")
        End If

    End Sub

    ''' <summary>
    ''' Adds an empty row to the grid. It is committed later through Salva, when the row is left,
    ''' saved or the form closes.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick

        Try

            Me.grvCliu.NTSNuovo("")

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' The result is not checked here, because Salva itself shows errors and either reloads or
    ''' restores the grid.
    ''' </summary>
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

        '--------------------------------------------------------------------------
        Try

            Salva()

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' The grid helper confirms and removes the row from the binding source first; only then does
    ''' the entity persist the removal. The entity's Salva gets True here, whereas the form's Salva
    ''' passes False.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        '--------------------------------------------------------------------------
        Try

            If Me.grvCliu.NTSDeleteRigaCorrente(dcCliu, True, Nothing) = False Then Exit Sub
            Me.oCleCliU.Salva(True)

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Restoring goes in three steps: the grid's Before check, the entity reloading the row at the
    ''' binding source's position under its current filter, and the grid's After call to refresh
    ''' what the user sees.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        '--------------------------------------------------------------------------
        Try

            If Me.grvCliu.NTSRipristinaRigaCorrenteBefore(dcCliu, True) = False Then Exit Sub
            Me.oCleCliU.Ripristina(Me.dcCliu.Position, Me.dcCliu.Filter)
            Me.grvCliu.NTSRipristinaRigaCorrenteAfter()

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' For the hh_destdiv grid column, runs the ZOOMDESTDIV lookup filtered by the focused row's
    ''' account. The cell is overwritten only when the lookup returns a non-empty value that differs
    ''' from the current one. For example, with "3" in the cell and "5" chosen, the cell becomes
    ''' "5". Any other focused control gets the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        '--------------------------------------------------------------------------
        Try

            'Eseguo lo zoom solo se il focus è sul controllo
            '---------------------------------------------------------------------------------------
            If Me.NTSFindControlForZoom() Is Nothing Then
                Exit Sub
            End If

            Dim oParamFilter As New CLE__CLDP

            If Me.grvCliu.Focused = True And Me.grvCliu.FocusedColumn.Name.ToLower = "hh_destdiv" Then

                Dim strConto As String
                strConto = NTSCStr(Me.grvCliu.EditingValue)
                Me.SetFastZoom(strConto, oParamFilter)
                'passo il conto del documento
                oParamFilter.lContoCF = NTSCInt(CType(Me.grvCliu.GetRowCellValue(Me.grvCliu.FocusedRowHandle, Me.hh_conto), Object))


                Me.NTSZOOM.strIn = NTSCStr(Me.grvCliu.EditingValue)
                Me.NTSZOOM.ZoomStrIn("ZOOMDESTDIV", Me.DittaCorrente, oParamFilter)

                If (Me.NTSZOOM.strIn <> NTSCStr(Me.grvCliu.EditingValue)) And (Me.NTSZOOM.strIn <> "") Then
                    Me.grvCliu.SetFocusedValue(Me.NTSZOOM.strIn)
                End If
                Me.grvCliu.Focus()

            Else

                Me.NTSCallStandardZoom()
            End If

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub


    ''' <summary>
    ''' Sends F1 to the focused control, so help opens through the normal key handling.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        '--------------------------------------------------------------------------
        SendKeys.Send("{F1}")
    End Sub
    ''' <summary>
    ''' Closing goes through FormClosing, so pending edits are handled by Salva.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        '--------------------------------------------------------------------------
        Me.Close()
    End Sub
    ''' <summary>
    ''' When Salva fails or the user cancels, the grid keeps the focus on the edited row instead of
    ''' leaving it.
    ''' </summary>
    Public Overridable Sub grvCliu_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCliu.NTSBeforeRowUpdate
        '--------------------------------------------------------------------------
        Try

            If Me.Salva() = False Then
                e.Allow = False
            End If

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' First pushes any value still in an open editor into the row. NTSSalvaRigaCorrente then
    ''' decides, from the entity's RecordIsChanged, what happens. Yes runs the control checks, saves
    ''' through the entity and reloads. No discards the edits through Ripristina. Cancel returns
    ''' False. Any other result falls through to True.
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Try

            'Converto il controllo vuoto -> VALORE VUOTO
            '------------------------------------------------
            Me.ValidaLastControl()

            Select Case Me.grvCliu.NTSSalvaRigaCorrente(Me.dcCliu, Me.oCleCliU.RecordIsChanged, False)

                Case System.Windows.Forms.DialogResult.Yes

                    If Me.GctlControllaOutNotEqual = False Then
                        Return False
                    End If

                    If Me.oCleCliU.Salva(False) = False Then
                        Return False
                    End If

                    ' Reloading after a save re-reads the table with the current filters, so the
                    ' grid shows what was actually stored.
                    Me.loadGrid()

                Case System.Windows.Forms.DialogResult.No

                    Me.oCleCliU.Ripristina(Me.dcCliu.Position, Me.dcCliu.Filter)

                Case System.Windows.Forms.DialogResult.Cancel

                    Return False

            End Select

            Return True

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reloads with whatever filter values are currently set.
    ''' </summary>
    Public Overridable Sub cmdRicerca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click

        Try
            loadGrid()
        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Passes the company, the account range, the type code and the status code to LoadDati. If
    ''' LoadDati fails, the form closes. In console mode an empty result also closes the form.
    ''' </summary>
    Public Overridable Sub loadGrid()

        Try

            'Carico i dati in base al tipo documento e ai filtri
            '---------------------------------------------------------------------------------------
            If Not Me.oCleCliU.LoadDati(Me.DittaCorrente, NTSCInt(Me.edDaConto.Text), NTSCInt(Me.edAConto.Text), NTSCStr(cmbTipoCliente.SelectedValue), NTSCStr(cmbStato.SelectedValue), Me.dsCliu) Then
                Me.Close()
                Exit Sub
            End If

            If Me.oCleCliU.bDaConsoleImportazione Then
                'se è richiesta la console ma non identificat ho anagrafiche da sistemare allora esco
                If Me.dsCliu.Tables("HHNTSPJ_FE_AnagraExt").Rows.Count = 0 Then
                    Me.Close()
                End If
            End If
            '---------------------------------------------------------------------------------------

            Me.dcCliu.DataSource = Me.dsCliu.Tables("HHNTSPJ_FE_AnagraExt")
            ' Marks every loaded row as unchanged, so only edits made after this point count as
            ' pending changes in the DataSet.
            Me.dsCliu.AcceptChanges()
            ' The grid is bound to the BindingSource rather than to the table, so the Position and
            ' Filter used by restore refer to the same rows the grid shows.
            Me.grCliu.DataSource = Me.dcCliu

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Only resets the filter controls; the grid is not reloaded until the search button is
    ''' pressed. Index 0 selects "(Tutti)" in both combos.
    ''' </summary>
    Public Overridable Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click

        'reset dei filtri
        '-------------------------------------
        Me.edDaConto.Text = "0"
        Me.edAConto.Text = "0"
        Me.cmbTipoCliente.SelectedIndex = 0
        cmbStato.SelectedIndex = 0

    End Sub
    Public Overridable Sub grvCliu_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvCliu.NTSFocusedRowChanged

        Try
            ' For any other status the column's enabled state is reapplied through GctlSetVisEnab,
            ' undoing the lock left by a previous "C" row.
            If CLN__STD.NTSCStr(Me.grvCliu.GetFocusedRowCellValue(Me.hh_stato)) = "C" Then
                'Se lo stato del Cliente è Non Congruo: l'utente non può manualmente cambiare lo stato dalla griglia!
                Me.hh_stato.Enabled = False
            Else
                Me.GctlSetVisEnab(Me.hh_stato, False)
            End If

        Catch ex As Exception
            SytaVan.CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub
    Private Sub lbTipologia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTipologia.Click

    End Sub
    ''' <summary>
    ''' Typing 1500 in the first field also sets the second to 1500, so the default search is a
    ''' single account; the user widens the range by editing the second field afterwards. Clearing
    ''' the first field sets it to "0", which fires this event again and copies "0" into the second.
    ''' </summary>
    Private Sub edDaConto_Modified(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaConto.EditValueChanged

        If Me.edDaConto.Text.Trim = "" Then
            Me.edDaConto.Text = "0"
        Else
            Me.edAConto.Text = Me.edDaConto.Text
        End If

    End Sub

End Class
