' Sets up a form for maintaining templates and wires its toolbar and form events. InitControls
' loads the toolbar icons, builds small in-memory code/description tables for the header combos
' and the grid columns, and configures the header fields, three editable grids (VAT,
' counter-accounts, suppliers) and a read-only template list. The Load handler runs InitControls
' first, then loads the templates through CaricaModelli, restores the saved splitter width, and
' either starts a new template or moves to the one named in the call parameters. Toolbar handlers
' hand their work to Salva, Ripristina, NuovoModello, SalvaRiga, RipristinaGriglie and
' DuplicaModello. These share the dataset dsMrfp, the dc* position sources and the oCleMrfp
' object. Closing checks oCleMrfp.RecordIsChanged, and the Closed handler disposes the dataset and
' the dc* objects.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Partial Public Class FRMQQMRFP
    Inherits FRM__CHIL

    ''' <summary>
    ''' Every setup step sits inside one Try whose errors go to GestErr. The closing
    ''' InitControlsBeginEndInit call with True is outside that Try, so it runs even when setup
    ''' fails partway.
    ''' </summary>
    Public Overridable Sub InitControls()

        'LAYOUT
        InitControlsBeginEndInit(CType(Me, Control), False)
        Try
            ' This inner Try ignores any error while loading an icon file. The first failure skips
            ' every glyph after it, and InitControls carries on with the combos and grids.
            Try
                ' Each icon path is oApp.ChildImageDir with a backslash and a fixed file name
                ' appended, so a directory value ending in a backslash gives a doubled separator.
                CType(Me.tlbNuovo, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\new.png")
                CType(Me.tlbApri, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\open.png")
                CType(Me.tlbSalva, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\save.png")
                CType(Me.tlbRipristina, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\restore.png")
                CType(Me.tlbCancella, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.png")
                CType(Me.tlbZoom, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                CType(Me.tlbPrimo, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\movefirst.png")
                CType(Me.tlbPrecedente, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\moveprevious.png")
                CType(Me.tlbSuccessivo, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\movenext.png")
                CType(Me.tlbUltimo, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\movelast.png")
                CType(Me.tlbRecAggiorna, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\recagg.png")
                CType(Me.tlbRecRipristina, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\recrestore.png")
                CType(Me.tlbGuida, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                CType(Me.tlbEsci, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
                CType(Me.tlbCancellaRiga, DevExpress.XtraBars.BarButtonItem).Glyph = Image.FromFile(oApp.ChildImageDir & "\recdelete.png")
            Catch ex As Exception

            End Try

            ' The integer codes 1 to 3 feed the counter-party type combo. The dtModello variable
            ' is later pointed at a new table for the period combo, and edtb_tipocontrop keeps the
            ' first table because its DataSource holds that object, not the variable.
            Dim dtModello As New DataTable
            'Popolazione della combo
            dtModello.Columns.Add("cod", GetType(Integer)) : dtModello.Columns.Add("val", GetType(String))

            ' The codes are passed as strings, and DataTable converts them to the Integer type of
            ' the "cod" column.
            dtModello.Rows.Add("1", "Abituale Fornitore")
            dtModello.Rows.Add("2", "Conto Fisso")
            dtModello.Rows.Add("3", "Contropartita Multipla")

            ' AcceptChanges marks these lookup rows Unchanged, so they are not left in the Added
            ' state.
            dtModello.AcceptChanges()

            ' DATI TESTATA

            edtb_codmodello.NTSSetParam(oMenu, "Cod.Modello", "0")
            edtb_descrmodello.NTSSetParam(oMenu, oApp.Tr(Me, 128734598429920451, "Descrizione Modello"), 50, True)
            edtb_nota.NTSSetParam(oMenu, oApp.Tr(Me, 128734598429920451, "Nota Modello"), 50, True)

            edtb_causale.NTSSetParamTabe(oMenu, "Causale Contabile", 86)

            edtb_operat.NTSSetParam(oMenu, "Operatore Ultima Modifica", 20)
            CType(edtb_operat, NTSTextBox).NTSSetParamZoom("ZOOMOPERAT")
            edtb_ultagg.NTSSetParam(oMenu, "Ultimo Aggiornamento", 20)
            CType(edtb_ultagg, NTSTextBox).NTSForzaVisZoom = False
            edtb_dtfinval.NTSSetParam(oMenu, "Inizio Validità", False)
            edtb_dtinival.NTSSetParam(oMenu, "Fine Validità", False)

            ' The automatic-registration field is set up with S and N as its two values, the same
            ' pair the supplier Default check column uses below.
            edtb_regauto.NTSSetParam(oMenu, "Registrazione Automatica", "S", "N")

            edtb_tipocontrop.NTSSetParam("Tipo Contropartita")
            edtb_tipocontrop.DataSource = dtModello
            edtb_tipocontrop.ValueMember = "cod"
            edtb_tipocontrop.DisplayMember = "val"

            ' The template code field is disabled, so the user cannot type a code into it.
            CType(edtb_codmodello, Control).Enabled = False

            Dim dtTipodocbus As New DataTable
            'Popolazione della combo
            dtTipodocbus.Columns.Add("cod", GetType(String)) : dtTipodocbus.Columns.Add("val", GetType(String))

            ' The "to be set" entry uses a single space as its code, not an empty string. The
            ' natura-type and period combos below follow the same pattern.
            dtTipodocbus.Rows.Add(" ", "Da impostare")
            dtTipodocbus.Rows.Add("F", "Fattura")
            dtTipodocbus.Rows.Add("N", "Nota di credito")

            dtTipodocbus.AcceptChanges()

            edtb_tipodocbus.DataSource = dtTipodocbus
            edtb_tipodocbus.ValueMember = "cod"
            edtb_tipodocbus.DisplayMember = "val"

            dtModello = New DataTable

            'Popolazione della combo
            dtModello.Columns.Add("cod", GetType(String)) : dtModello.Columns.Add("val", GetType(String))

            ' A blank code means the period comes from the invoice XML. A and B take the month of
            ' the document date or the month before it, and C and D do the same with the
            ' registration date.
            dtModello.Rows.Add(" ", "Da XML fattura")
            dtModello.Rows.Add("A", "Il periodo è inizio e fine mese rispetto al mese della data documento")
            dtModello.Rows.Add("B", "Il periodo è inizio e fine mese rispetto al mese precedente la data documento")
            dtModello.Rows.Add("C", "Il periodo è inizio e fine mese rispetto al mese della data registrazione di prima nota")
            dtModello.Rows.Add("D", "Il periodo è inizio e fine mese rispetto al mese precedente la data di registrazione")

            dtModello.AcceptChanges()

            edtb_periodocomp.DataSource = dtModello
            edtb_periodocomp.ValueMember = "cod"
            edtb_periodocomp.DisplayMember = "val"

            ' DATI RIGHE GRIGLIA

            Dim dsTipacq As New DataSet

            Dim dtTipNat As New DataTable
            'Popolazione della combo
            dtTipNat.Columns.Add("cod", GetType(String)) : dtTipNat.Columns.Add("val", GetType(String))

            dtTipNat.Rows.Add(" ", "Da impostare")
            dtTipNat.Rows.Add("M", "Merci")
            dtTipNat.Rows.Add("S", "Servizi")

            dtTipNat.AcceptChanges()

            ' IVA
            Dim dtTipacq As New DataTable
            'Popolazione della combo
            dtTipacq.Columns.Add("cod", GetType(String)) : dtTipacq.Columns.Add("val", GetType(String))

            ' GetTipacq fills dsTipacq, and only its first table is read. If that table is
            ' missing, the exception ends InitControls here through GestErr, and none of the grids
            ' after this point get configured.
            oCleMrfp.GetTipacq(dsTipacq)

            'La combo prende tutti i campi dell'anagrafica che contengono l'IVA

            For Each drTmp As DataRow In dsTipacq.Tables(0).Rows
                ' Each tb_codtacq/tb_destacq pair becomes a cod/val row, the same column layout
                ' the other combos use. This lets mi_tipacq be bound with "val" shown and "cod"
                ' stored.
                dtTipacq.Rows.Add(drTmp("tb_codtacq").ToString, drTmp("tb_destacq").ToString)
            Next
            dtTipacq.AcceptChanges()

            grvIva.NTSSetParam(oMenu, oApp.Tr(Me, 129627296968489217, "Iva"))
            mi_codmodello.NTSSetParamNUM(oMenu, "CodModello", "0", 9999999)
            mi_codiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022948771492, "Cod. IVA"), 110)
            ' The rate column uses oApp.FormatSconti with 6 as its length argument and accepts
            ' values from -100 to 100.
            mi_aliqiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230022948927665, "Aliq."), oApp.FormatSconti, 6, -100, 100)
            mi_riga.NTSSetParamNUM(oMenu, "Riga", "0", 9999999)
            mi_tipacq.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230022949396184, "Tipo Acq."), dtTipacq, "val", "cod")
            xx_desciva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022950177049, "Descr. IVA"), 30, True)
            mi_rifnormativo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230022950177049, "Riferimento"), 100, False)

            ' The operation-nature column uses the local M/S table built above, with a blank code
            ' meaning not set.
            mi_flcee.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230022950489395, "Natura operaz."), dtTipNat, "val", "cod")
            mi_natura.NTSSetParamSTR(oMenu, "Natura", 4)
            xx_natura.NTSSetParamSTR(oMenu, "DescrNatura", 50)

            ' mi_natura is forced to show a zoom, and tlbZoom_ItemClick answers it with its own
            ' lookup for this column. mi_codiva uses the named standard zoom.
            mi_natura.NTSForzaVisZoom = True
            mi_codiva.NTSSetParamZoom("ZOOMTABCIVA")

            ' The VAT code, nature and regulatory reference columns are the three VAT-grid columns
            ' marked with NTSSetRichiesto.
            mi_codiva.NTSSetRichiesto()
            mi_natura.NTSSetRichiesto()
            mi_rifnormativo.NTSSetRichiesto()

            grvContro.NTSSetParam(oMenu, oApp.Tr(Me, 129627296968489217, "Contropartite"))
            mc_codmodello.NTSSetParamNUM(oMenu, "CodModello", "0", 9999999)
            mc_codcontocontr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022948459146, "Sottoconto IVA"), 6)
            mc_riga.NTSSetParamNUM(oMenu, "Riga", "0", 9999999)
            mc_percentuale.NTSSetParamNUM(oMenu, "Percentuale", oApp.FormatPrzUn, 6)
            xx_descontrop.NTSSetParamSTR(oMenu, "Descr.Conto", 50)
            mc_codcena.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022948459146, "CodCentro"), 97)
            xx_descena.NTSSetParamSTR(oMenu, "Descr.Centro", 50)
            mc_codcfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128230022948459146, "CodFamiglia"), 99, True)
            xx_descfam.NTSSetParamSTR(oMenu, "Descr.Famiglia", 50)
            mc_contoana.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230022948459146, "CodConto"), 12)
            xx_contoana.NTSSetParamSTR(oMenu, "Descr.Conto", 50)
            mc_commessa.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128230022948459146, "CodCommessa"), 10, True)
            xx_commessa.NTSSetParamSTR(oMenu, "Descr.Commessa", 50)

            grvFornitori.NTSSetParam(oMenu, "Fornitori")
            mf_codmodello.NTSSetParamNUM(oMenu, "CodModello", "0", 9999999)
            mf_codconto.NTSSetParamNUMTabe(oMenu, "Fornitore", 5)
            mf_riga.NTSSetParamNUM(oMenu, "Riga", "0", 99999)
            mf_dtinival.NTSSetParamDATA(oMenu, "Data Ini.Val", False)
            mf_dtfinval.NTSSetParamDATA(oMenu, "Data Ini.Val", False)

            mf_default.NTSSetParamCHK(oMenu, "Default", "S", "N")

            xx_conto.NTSSetParamSTR(oMenu, "Desc.Conto", 50)

            ' The script hook runs after the base configuration. The grid permissions set below
            ' come afterward and take effect whatever the script did to them.
            NTSScriptExec("InitControls", Me, Nothing)

            'A costo di sovrascrivere  - qualora serviva -  posticipo l'abilitazione della griglia iva / contropartita 
            'a fine inizializzaz
            grvIva.Enabled = True
            grvIva.NTSAllowUpdate = True
            grvIva.NTSAllowInsert = True
            grvIva.NTSAllowDelete = True

            CType(edLista, NTSTextBox).NTSForzaVisZoom = False
            tb_descrmodello.NTSSetParamSTR(oMenu, "Descr.Modello", 50)
            tb_codmodello.NTSSetParamNUM(oMenu, "Cod.Modello", "0", 9999999)

            ' griglia contropartite
            grvContro.NTSAllowDelete = True
            grvContro.NTSAllowInsert = True
            grvContro.NTSAllowUpdate = True
            grvContro.Enabled = True

            ' The footer of the counter-account grid is hidden.
            CType(grvContro, DevExpress.XtraGrid.Views.Grid.GridView).OptionsView.ShowFooter = False

            ' griglia fornitori
            grvFornitori.NTSAllowDelete = True
            ' The supplier grid gets full update, insert and delete permission, like the VAT and
            ' counter-account grids.
            grvFornitori.NTSAllowInsert = True
            grvFornitori.NTSAllowUpdate = True

            ' The template list is a read-only navigation list, so all three edit permissions are
            ' turned off.
            grvLista.NTSSetParam(oMenu, "Elenco Modelli")

            grvLista.NTSAllowDelete = False
            grvLista.NTSAllowInsert = False
            grvLista.NTSAllowUpdate = False

        Catch ex As Exception

            GestErr(ex, Me, "")

        End Try
        InitControlsBeginEndInit(CType(Me, Control), True)

    End Sub

    ''' <summary>
    ''' InitControls runs before SetStato and CaricaModelli, so the grids and combos are configured
    ''' before any template data is loaded into dsMrfp.
    ''' </summary>
    Public Overridable Sub FRMQQMRFP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            InitControls()
            SetStato(0)
            GctlSetRoules()
            CaricaModelli()

            ' The saved splitter width is read from the BSQQMRFP settings under spSplitter, with
            ' "0" as the default. It is applied only when it is above zero and no more than the
            ' form width minus 100. For example, on a form 1000 wide a saved 600 is applied, but
            ' 950 or the default 0 leaves fmLista at its designed width.
            Dim nSplitter As Integer = NTSCInt(oMenu.GetSettingBus("BSQQMRFP", "Recent", ".", "spSplitter", "0", " ", "0"))
            If nSplitter <= Me.Width - 100 AndAlso nSplitter > 0 Then fmLista.Width = nSplitter

            GctlSetRoules()

            ' When the main table has no rows after loading, a new template is started right away.
            ' Otherwise the form enters state 1.
            If dsMrfp.Tables(CType(oCleMrfp, CLE__BASN).strNomeTabella).Rows.Count = 0 Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            Else
                SetStato(1)
            End If

            CType(tsGriglie, DevExpress.XtraTab.XtraTabControl).SelectedTabPageIndex = 0

            If Not oCallParams Is Nothing Then
                ' A parameter starting with "NUOV;" asks for a new template. A second one is not
                ' created when the only row in the template table is already an Added row, as
                ' happens when the table was empty at load.
                If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    If Not (dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count = 1 And dsMrfp.Tables(oCleMrfp.strTabModelli).Rows(0).RowState = DataRowState.Added) Then
                        tlbNuovo_ItemClick(Me, Nothing)
                    End If
                ElseIf Mid(oCallParams.strParam, 6) <> "" Then
                    Dim nPos As Integer = dcModelli.Find("tb_codmodello", Mid(oCallParams.strParam, 6))
                    If nPos >= 0 Then dcModelli.Position = nPos
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMQQMRFP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' With pending changes, closing depends on Ripristina. When it returns False, the
            ' close is cancelled and the form stays open.
            If oCleMrfp.RecordIsChanged AndAlso Not Ripristina() Then
                e.Cancel = True
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Errors while disposing the dataset or the dc* objects are ignored, so closing always
    ''' finishes.
    ''' </summary>
    Public Overridable Sub FRMQQMRFP_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            dsMrfp.Dispose()
            dcModelli.Dispose()
            dcFornitori.Dispose()
            dcAnalitica.Dispose()
            dcControp.Dispose()
            dcIva.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' The current template must pass Salva(False) first. If it fails, no new template is
            ' created.
            If Not Salva(False) Then Exit Sub

            CType(tabIva, Control).Select()
            ' The VAT tab is selected before the new template is created, and focus then moves to
            ' the description field so the user can start typing.
            NuovoModello(0)
            CType(edtb_descrmodello, Control).Select()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva(False)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            Ripristina()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' bDelete is True only while a confirmed deletion is running, and the Finally block clears it
    ''' on every path, including errors and early exits.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim bRemoveBinding As Boolean = False
        Try
            Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128491173732031440, "Confermi la cancellazione?"))
                Case Windows.Forms.DialogResult.Yes
                    bDelete = True
                    ' When the template being deleted is the last one, the form's data bindings
                    ' are cleared first. They are restored on the failure paths, and after success
                    ' CaricaModelli reloads the list.
                    If dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count = 1 Then
                        bRemoveBinding = True
                        NTSFormClearDataBinding(CType(Me, Control))
                    End If

                    ' The grid rows of the template are deleted before the template row itself. If
                    ' that step fails, the template is kept and only the bindings are restored.
                    If Not oCleMrfp.CancellaGriglie(NTSCInt(CType(edtb_codmodello, NTSTextBox).Text)) Then
                        oApp.MsgBoxErr("Errore cancellazione griglie")
                        If bRemoveBinding Then NTSFormAddDataBinding(dcModelli, CType(Me, Control))
                        Exit Sub
                    End If

                    ' Only after the grid rows are gone is the current template row removed from
                    ' dcModelli. SalvaModello(True) then persists the removal, and the list is
                    ' reloaded.
                    dcModelli.RemoveAt(dcModelli.Position)
                    oCleMrfp.SalvaModello(True)
                    bDelete = False
                    CaricaModelli()
                ' Only Yes and No are handled. Any other dialog result leaves everything
                ' unchanged.
                Case Windows.Forms.DialogResult.No
                    Exit Sub
            End Select
        Catch ex As Exception
            If bRemoveBinding Then NTSFormAddDataBinding(dcModelli, CType(Me, Control))
            GestErr(ex, Me, "")
        Finally
            bDelete = False
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oParam As New CLE__CLDP
        Dim dttTmp As New DataTable
        Dim ctrlTmp As NTSTextBoxNum = Nothing
        Dim oFrmZoom As New FRMHHZOOM
        Dim strSQL As String = ""
        Try
            Dim arrTmp() As String

            If Not ctrlTmp Is Nothing Then
                SetFastZoom(CType(ctrlTmp, NTSTextBox).Text, oParam)
                oParam.bVisGriglia = True
                oParam.bTipoProposto = False
                NTSZOOM.strIn = CType(ctrlTmp, NTSTextBox).Text
                NTSZOOM.ZoomStrIn("ZOOMANAGRAF", DittaCorrente, oParam)
                If NTSZOOM.strIn <> CType(ctrlTmp, NTSTextBox).Text Then CType(ctrlTmp, NTSTextBox).NTSTextDB = NTSZOOM.strIn
            End If

            ' A custom lookup opens only when the VAT grid has focus on the mi_natura column.
            ' mi_codiva uses the standard zoom, and other columns of that grid open nothing.
            If grIva.Focused Then
                Select Case CType(grvIva, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedColumn.Name.ToString
                    Case "mi_natura"
                        strSQL = "SELECT  Natura  codicents ,Descrizione FROM [HHNTSPJ_FE_Map_D_Natura]"
                        oFrmZoom.b_MultiSelezione = False
                        oFrmZoom.arrDescrizioniColonnePersonalizzate = New String() {"codicents|Natura", "Descrizione|Descrizione"}
                        ' The lookup lists the nature codes and descriptions with single
                        ' selection, and "codicents" is the column returned.
                        oFrmZoom.Init(oMenu, " ", oParam, strSQL, "", "codicents", "", "", "ZOOM", "", Nothing, False)
                        CType(oFrmZoom, FRM__CHIL).ShowDialog()

                        ' The result comes back as "code|description". For example, "X|Text" puts
                        ' X into mi_natura and Text into xx_natura of the VAT-table row at index
                        ' dcIva.Position. An empty result leaves the row untouched.
                        If oParam.strOut <> "" Then
                            arrTmp = Split(oParam.strOut, "|")
                            dsMrfp.Tables(oCleMrfp.strTabIva).Rows(dcIva.Position)("mi_natura") = arrTmp(0)
                            dsMrfp.Tables(oCleMrfp.strTabIva).Rows(dcIva.Position)("xx_natura") = arrTmp(1)
                        End If
                    Case "mi_codiva"
                        NTSCallStandardZoom()
                End Select
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The zoom form is created up front and disposed here on every path, including when it
            ' was never shown.
            oFrmZoom.Dispose()
        End Try
    End Sub

    Public Overridable Sub tlbRecAggiorna_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbRecAggiorna.ItemClick
        Try
            SalvaRiga(True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRecRipristina_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbRecRipristina.ItemClick
        Try
            RipristinaGriglie(True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is opened by sending an F1 keystroke to the active control.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' The form closes only when Salva(False) succeeds. The FormClosing handler then checks
            ' RecordIsChanged once more.
            If Not Salva(False) Then Exit Sub
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub tlbDuplica_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbDuplica.ItemClick

        Try

            ' Duplication saves with Salva(True), unlike the other toolbar actions, and stops if
            ' the save fails.
            If Not Salva(True) Then Exit Sub

            ' With no templates loaded, nothing is asked and nothing is duplicated. Otherwise the
            ' user must confirm, with No as the default.
            If dsMrfp.Tables(oCleMrfp.strTabModelli).Rows.Count > 0 Then

                If oApp.MsgBoxInfoYesNo_DefNo("Duplicare il modello corrente ?") = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

                ' The user is warned that supplier defaults are not copied by DuplicaModello.
                oApp.MsgBoxInfo("Attenzione ! Eventuali default sui fornitori non verranno replicati per evitare incompatibilità di dati")

                DuplicaModello()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' The row is deleted from whichever of the three grids has focus, checked in the order VAT,
    ''' counter-accounts, suppliers. With no focused grid or no current row, nothing happens.
    ''' </summary>
    Public Overridable Sub tlbVisiteCancella_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tlbCancellaRiga.ItemClick
        Try
            If CType(grIva, DevExpress.XtraGrid.GridControl).IsFocused Then
                If grvIva.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                If Not grvIva.NTSDeleteRigaCorrente(dcIva, True, Nothing) Then Exit Sub
                ' bHasChanges is set only after NTSDeleteRigaCorrente reports a successful
                ' deletion.
                oCleMrfp.bHasChanges = True

            ElseIf CType(grContro, DevExpress.XtraGrid.GridControl).IsFocused Then
                If grvContro.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                If Not grvContro.NTSDeleteRigaCorrente(dcControp, True, Nothing) Then Exit Sub
                oCleMrfp.bHasChanges = True

            ElseIf CType(grFornitori, DevExpress.XtraGrid.GridControl).IsFocused Then
                If grvFornitori.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                If Not grvFornitori.NTSDeleteRigaCorrente(dcFornitori, True, Nothing) Then Exit Sub
                oCleMrfp.bHasChanges = True
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Private Sub grvIva_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvIva.NTSBeforeRowUpdate
        Try
            ' When TestPreSalvaIva fails, e.Allow is set to False so the VAT row update does not
            ' go through. An exception is only reported, and e.Allow is left as it was.
            If Not TestPreSalvaIva() Then e.Allow = False
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub grvFornitori_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvFornitori.NTSBeforeRowUpdate
        Try
            ' Supplier rows get the same check through TestPreSalvaFornitori before an update is
            ' allowed.
            If Not TestPreSalvaFornitori() Then e.Allow = False
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
