' Sets up the controls of the FRMQQFAEP form in one pass. It loads the toolbar icons and
' configures the filter fields, the check boxes and each column of grid grvFatt, with labels,
' value kinds and lookup lists. Most lookup lists are small code/description DataTables built
' here, but the operator list comes from oCleFaep.GetDatiCombo for DittaCorrente. Icon loading has
' its own try block, so a missing image does not stop the rest. Any other failure goes to
' CLN__STD.GestErr, and the wait cursor is reset in every case. The script hook runs last, after
' every control is configured.
Imports System.IO
Imports DevExpress.XtraEditors
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors.Filtering

Imports System.Data.OleDb
Imports DevExpress.XtraBars

Partial Public Class FRMQQFAEP
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Inizializzazione dei controlli
    ''' </summary>
    Public Overridable Overloads Sub InitControls()

        ' dtb is replaced by a new table before it is first filled, so this first instance is
        ' never bound to a control.
        Dim dtb As New DataTable
        ' dsr is filled by GetDatiCombo and must hold an "OPERAT" table with "cod" and "val"
        ' columns for the operator bindings to work.
        Dim dsr As New DataSet
        Dim sGuid As String = ""

        ' The outer Try covers the whole setup, so its Finally restores the default cursor even
        ' when the icon block or any later step fails.
        Try
            ' The inner Try swallows every error from the icon loading. A missing or unreadable
            ' image file therefore leaves that button without a glyph, and the remaining setup
            ' still runs.
            Try
                Cursor = Cursors.WaitCursor


                ' Image.FromFile keeps the source file open while the image is alive, so these
                ' icon files stay locked while the form's buttons use them.
                tlbImporta.Glyph = Image.FromFile(oApp.ChildImageDir & "\elabora.png")

                tlbImportaDocEasy.Glyph = Image.FromFile(oApp.ChildImageDir & "\elabora.png")
                tlbImportaProvider.Glyph = Image.FromFile(oApp.ChildImageDir & "\elabora.png")
                tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                tlbStrumenti.Glyph = Image.FromFile(oApp.ChildImageDir & "\options.png")
                tlbSalvaRiga.Glyph = Image.FromFile(oApp.ChildImageDir & "\recagg.png")
                tlbRipristinaRiga.Glyph = Image.FromFile(oApp.ChildImageDir & "\recrestore.png")
                tlbArchivia.Glyph = Image.FromFile(oApp.ChildImageDir & "\NTSP_Archivia.png")
                tlbVisualizza.Glyph = Image.FromFile(oApp.ChildImageDir & "\NTSP_View.png")
                tlbViewNotifiche.Glyph = Image.FromFile(oApp.ChildImageDir & "\NTSP_ViewNotificheFattElettrPass.png")

                tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")

                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")


                tlbElimina.Glyph = Image.FromFile(oApp.ChildImageDir & "\recdelete.png")
                tlbStampa.Glyph = Image.FromFile(oApp.ChildImageDir & "\print.png")
                tlbStampaVideo.Glyph = Image.FromFile(oApp.ChildImageDir & "\prnscreen.png")
            Catch ex As Exception

            End Try

            ' Tooltips are set after the glyphs are assigned.
            NtsBar1.NTSSetToolTip()


            grvFatt.NTSSetParam(oMenu, oApp.Tr(Me, 130699570289723318, "grvFatt"))

            ' The check boxes store "S" when checked and "N" when not. The same pair is used for
            ' every check box and check-box grid column below, except ie_esenzioneN6.
            ckModelloContabile.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Modello contabile"), "S", "N")
            ckOperatoreAssegnato.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Operatore assegnato"), "S", "N")
            ckStatoContabile.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Stato contabile"), "S", "N")

            ckUsaDataRicezione.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Usa data ricezione"), "S", "N")


            ckDataReg.NTSSetParam(oMenu, oApp.Tr(Me, 131921938257852678, "Data registrazione"), "S", "N")

            cmbStatoContabile.NTSSetParam(oApp.Tr(Me, 131921938674606966, "Stati Contabili"))
            ' The operator combo and the ie_operatoreassegnato grid column are bound only when
            ' GetDatiCombo returns True. On False both stay without a data source, and setup
            ' continues.
            If oCleFaep.GetDatiCombo(DittaCorrente, dsr, sGuid) Then


                cmbOperatore.NTSSetParam(oApp.Tr(Me, 131921938511971463, "Operatori"))
                ' The filter combo and the grid column share the same "OPERAT" DataTable instance.
                ' A change to its rows would show in both.
                cmbOperatore.DataSource = dsr.Tables("OPERAT")

                cmbOperatore.DisplayMember = "val"
                cmbOperatore.ValueMember = "cod"


                ie_operatoreassegnato.NTSSetParamCMB(oMenu, oApp.Tr(Me, 131921938511971463, "Operatori"), dsr.Tables("OPERAT"), "val", "cod")


            End If

            ' The limits 0 to 999999999 are the same ones used for the other code and number
            ' columns, and for the account filter defaults set further down.
            ie_codmodellocontabile.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131921938257852678, "Modelli Contabili"), "0", 9, 0, 999999999)

            xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131921939382016233, "Selezionato"), "S", "N")


            ie_modelloautomatico.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131921939571868902, "Mod Automatico"), "S", "N")
            ie_docstampato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131921939775858792, "Doc Stampato"), "S", "N")

            ' Natura Doc and the other columns whose string call ends in True share a flag that
            ' the editable fields, such as ie_note, do not pass.
            xx_natura.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131921939968740192, "Natura Doc"), 0, True)

            xx_registrata.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131921940182526420, "Registrata"), "S", "N")
            xx_regauto.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131927030393722663, "Reg.Auto"), "S", "N")
            xx_registrabile.NTSSetParamCHK(oMenu, oApp.Tr(Me, 131927030393722663, "Registrabile"), "S", "N")

            xx_descmodcont.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131928969161801991, "Desc.Mod.Contabile"), 0, True)

            ' Each lookup table has a "cod" value column and a "val" display column. The empty
            ' code "" is the "(nessuno)" choice, so a combo with no preview type selected returns
            ' "".
            dtb = New DataTable
            dtb.Columns.Add("cod", GetType(String))
            dtb.Columns.Add("val", GetType(String))
            dtb.Rows.Add("", oApp.Tr(Me, 131921940575292480, "(nessuno)"))
            dtb.Rows.Add("1", oApp.Tr(Me, 131921940814888976, "Formato XML"))
            dtb.Rows.Add("2", oApp.Tr(Me, 131921940960642055, "Formato Ministeriale"))
            dtb.Rows.Add("3", oApp.Tr(Me, 131921941181006281, "Doc Grafico"))
            ' AcceptChanges marks the added rows as unchanged, so the lookup rows are not reported
            ' as pending changes.
            dtb.AcceptChanges()

            cmbTipoAnteprima.NTSSetParam(oApp.Tr(Me, 131921941679844143, "Tipo Anteprima"))
            cmbTipoAnteprima.DataSource = dtb
            cmbTipoAnteprima.DisplayMember = "val"
            cmbTipoAnteprima.ValueMember = "cod"

            ' Some labels, from here on, are passed as plain literals instead of through oApp.Tr.
            ie_nome_fattura.NTSSetParamSTR(oMenu, "Nome fattura", 0)

            ie_id_sdi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289733321, "Id SDI"), 0, True)

            ie_codfisc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289743324, "Cod. fisc. XML"), 0, True)
            ie_piva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289753322, "P.Iva  XML"), 0, True)
            ie_contoBus.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289763322, "Conto business"), "0", 9, 0, 999999999)
            xx_contoBus.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289773326, "Descr. conto business"), 0)
            ie_numDoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289863079, "Num. doc. XML"), 0, True)
            ie_numDocBus.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289873083, "Num. doc. business"), "0", 9, 0, 999999999)
            ie_serieBus.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289883080, "Serie doc. business"), 1, True)
            ie_dataDoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130699570289893081, "Data doc. XML"), True)
            ie_numPar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289903081, "Num. partita XML"), 0, True)
            ie_numParBus.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289943089, "Num. partita business"), "0", 9, 0, 999999999)
            ie_serieParBus.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570289953086, "Serie partita business"), 1, True)
            ie_dataPar.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130699570289963084, "Data partita XML"), True)
            ie_totale.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130699570289973084, "Totale XML"), "#,##0.00", 15)
            ie_dataScarico.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130699570289983085, "Data ricezione fattura"), True)

            ie_accettatoDaSdi.NTSSetParamCHK(oMenu, oApp.Tr(Me, 130699570290453118, "Accettato da SDI"), "S", "N")
            ie_ragSoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570290483113, "Rag. soc. XML"), 100)
            ie_nome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570290523103, "Nome XML (pers. fisica)"), 100)
            ie_cognome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130699570290563117, "Cognome XML (pers. fisica)"), 100)
            ie_file_name.NTSSetParamSTR(oMenu, "Nome file", 0)
            ie_versTracciato.NTSSetParamSTR(oMenu, "Versione tracciato", 10)
            ie_motivo_rif.NTSSetParamSTR(oMenu, "Motivo rifiuto", 255)
            ie_note.NTSSetParamSTR(oMenu, "Note", 0)
            ie_notificaInviata.NTSSetParamCHK(oMenu, "Notifica inviata", "S", "N")
            ie_msgIdComm.NTSSetParamSTR(oMenu, "msg id committente", 20)
            ie_numAllegati.NTSSetParamNUM(oMenu, "Numero allegati", "0", 9, 0, 999999999)
            ie_legataMano.NTSSetParamCHK(oMenu, "Legata manualmente", "S", "N")
            ie_noteManuali.NTSSetParamSTR(oMenu, "Note manuali", 1000, True)

            ie_lotto_numFatt.NTSSetParamSTR(oMenu, "Num. fattura (in lotti)", 50, False)
            ie_lotto_annoFatt.NTSSetParamNUM(oMenu, "Anno fattura (in lotto)", "0", 4, 0, 9999)
            ie_id_provider.NTSSetParamSTR(oMenu, "Id Provider", 100)

            ie_id_doc_provider.NTSSetParamSTR(oMenu, "Id Documento Provider", 100)

            ie_anno_protocollo.NTSSetParamNUM(oMenu, "Anno protocollo fattura passiva", "0", 9, 0, 999999999)
            ie_progr_protocollo.NTSSetParamNUM(oMenu, "Progressivo protocollo fattura passiva", "0", 9, 0, 999999999)

            ' Unlike the other check columns, this one receives True/False instead of "S"/"N" as
            ' its checked and unchecked values.
            ie_esenzioneN6.NTSSetParamCHK(oMenu, "Esenzione N6", True, False)
            ie_numreg.NTSSetParamNUM(oMenu, "Numero registrazione Prima Nota", "0", 9, 0, 999999999)
            ie_datreg.NTSSetParamDATA(oMenu, "Data registrazione Prima Nota", True)
            ie_prog.NTSSetParamNUM(oMenu, "Progressivo", "0", 9, 0, 999999999)
            ie_annoDocMag.NTSSetParamNUM(oMenu, "Anno documento di magazzino", "0", 4, 0, 9999)
            ie_serieDocMag.NTSSetParamSTR(oMenu, "Serie documento di magazzino", 3)
            ie_numDocDocMag.NTSSetParamNUM(oMenu, "Numero documento di magazzino", "0", 9, 0, 999999999)

            ie_Id_DatiGenerali.NTSSetParamNUM(oMenu, "ID dati generali", "0", 9, 0, 999999999)


            ' The document type codes are listed with their descriptions. Only these seven codes
            ' have a description in the ie_tipoDoc column.
            Dim dtbTipo = New DataTable()
            dtbTipo.Columns.Add("cod", GetType(String))
            dtbTipo.Columns.Add("val", GetType(String))

            dtbTipo.Rows.Add("TD01", "TD01 - Fattura")
            dtbTipo.Rows.Add("TD02", "TD02 - Acconto/anticipo su fattura")
            dtbTipo.Rows.Add("TD03", "TD03 - Acconto/anticipo su parcella")
            dtbTipo.Rows.Add("TD04", "TD04 - Nota di credito")
            dtbTipo.Rows.Add("TD05", "TD05 - Nota di debito")
            dtbTipo.Rows.Add("TD06", "TD06 - Pacella")
            dtbTipo.Rows.Add("TD20", "TD20 - Autofattura")

            ie_tipoDoc.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130699570289853082, "Tipo doc. XML"), dtbTipo, "val", "cod")

            ' The codes are single characters, including "(". The list is not in code order,
            ' because "K" and "(" are appended at the end.
            Dim dtbRK = New DataTable()
            dtbRK.Columns.Add("cod", GetType(String))
            dtbRK.Columns.Add("val", GetType(String))

            dtbRK.Rows.Add("A", "Fattura Imm. emessa")
            dtbRK.Rows.Add("B", "DDT emesso")
            dtbRK.Rows.Add("C", "Corrispettivo emesso")
            dtbRK.Rows.Add("E", "Nota di Addeb. emessa")
            dtbRK.Rows.Add("F", "Ric.Fiscale Emessa")
            dtbRK.Rows.Add("I", "Riemissione Ric.Fiscali")
            dtbRK.Rows.Add("J", "Nota Accr. ricevuta")
            dtbRK.Rows.Add("L", "Fattura Imm. ricevuta")
            dtbRK.Rows.Add("M", "DDT ricevuto")
            dtbRK.Rows.Add("N", "Nota Accr. emessa")
            dtbRK.Rows.Add("S", "Fatt.Ric.Fisc. Emessa")
            dtbRK.Rows.Add("T", "Carico da produzione")
            dtbRK.Rows.Add("W", "Nota di prelievo")
            dtbRK.Rows.Add("Z", "Bolla di mov. interna")
            dtbRK.Rows.Add("K", "Fattura diff. ricevuta")
            dtbRK.Rows.Add("(", "Nota accred. diff. ricevuta")

            ie_tiporkDocMag.NTSSetParamCMB(oMenu, "Tipo documento di magazino", dtbRK, "val", "cod")


            ' Business document types F and N are bound to the column, but the column is hidden
            ' right after.
            Dim dtbTipoBus = New DataTable()
            dtbTipoBus.Columns.Add("cod", GetType(String))
            dtbTipoBus.Columns.Add("val", GetType(String))

            dtbTipoBus.Rows.Add("F", "Fattura")
            dtbTipoBus.Rows.Add("N", "Nota di credito")

            dtbTipoBus.AcceptChanges()

            ie_tipoDocBus.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130699570289843088, "Tipo doc. business"), dtbTipoBus, "val", "cod")
            ie_tipoDocBus.Visible = False

            ' dtbTipo is reassigned to a new table for each list. The combos bound earlier keep
            ' their own tables.
            dtbTipo = New DataTable()
            dtbTipo.Columns.Add("cod", GetType(String))
            dtbTipo.Columns.Add("val", GetType(String))

            ' The grid's Stato column offers only N, A and R. The filter list below adds "" as
            ' "(qualsiasi)", so choosing "any" in cmbStato gives a SelectedValue of "".
            dtbTipo.Rows.Add("N", "(da impostare)")
            dtbTipo.Rows.Add("A", "Accettata")
            dtbTipo.Rows.Add("R", "Rifiutata")
            dtbTipo.AcceptChanges()

            ie_stato.NTSSetParamCMB(oMenu, "Stato", dtbTipo, "val", "cod")
            dtbTipo = New DataTable()
            dtbTipo.Columns.Add("cod", GetType(String))
            dtbTipo.Columns.Add("val", GetType(String))

            dtbTipo.Rows.Add("", "(qualsiasi)")
            dtbTipo.Rows.Add("N", "(da impostare)")
            dtbTipo.Rows.Add("A", "Accettata")
            dtbTipo.Rows.Add("R", "Rifiutata")
            dtbTipo.AcceptChanges()

            cmbStato.NTSSetParam("Stato")
            cmbStato.DataSource = dtbTipo
            cmbStato.DisplayMember = "val"
            cmbStato.ValueMember = "cod"

            ' The prima nota filter has four choices. "" means any, S means registered, N means
            ' not registered, and L means linked manually. Excluding manually linked rows is also
            ' available as a separate check box.
            dtbTipo = New DataTable()
            dtbTipo.Columns.Add("cod", GetType(String))
            dtbTipo.Columns.Add("val", GetType(String))

            dtbTipo.Rows.Add("", "(qualsiasi)")
            dtbTipo.Rows.Add("S", "Registrate")
            dtbTipo.Rows.Add("N", "Non registrate")
            dtbTipo.Rows.Add("L", "Legata manualmente")

            dtbTipo.AcceptChanges()

            cmbRegPN.NTSSetParam("Collegate in prima nota")
            cmbRegPN.DataSource = dtbTipo
            cmbRegPN.DisplayMember = "val"
            cmbRegPN.ValueMember = "cod"

            ckEscludiLegateAMano.NTSSetParam(oMenu, "Escludi legate manualmente", "S", "N")

            ie_contoBus.NTSForzaVisZoom = True


            ' Both account bounds open the same "ZOOMANAGRAF" zoom, so the lower and upper account
            ' are picked from the same list.
            edDaConto.NTSSetParam(oMenu, "Da conto", "0", 9, 0, 999999999)
            edAConto.NTSSetParam(oMenu, "A conto", "0", 9, 0, 999999999)
            edDaConto.NTSSetParamZoom("ZOOMANAGRAF")
            edAConto.NTSSetParamZoom("ZOOMANAGRAF")

            ' ZOOM PER MODELLO CONTABILE 

            ie_codmodellocontabile.NTSForzaVisZoom = True
            ' The "ZOOMMODCONT" zoom is attached to the default model field. The grid column
            ' ie_codmodellocontabile only gets NTSForzaVisZoom set.
            ed_ModelloContabileDef.NTSSetParamZoom("ZOOMMODCONT")


            ' Rows in the grid can be edited but not added or deleted.
            grvFatt.NTSAllowDelete = False
            grvFatt.NTSAllowInsert() = False
            grvFatt.NTSAllowUpdate() = True


            ' The file name and partita number columns are configured but hidden.
            ie_file_name.Visible = False
            ie_numPar.Visible = False


            ' The date filters start with a wide range, 01/01/1900 to 31/12/2099, in
            ' day/month/year text. The text is set before each edit receives its NTSSetParam date
            ' setup.
            edDaRicez.Text = "01/01/1900"
            edARicez.Text = "31/12/2099"
            edDaDataDoc.Text = "01/01/1900"
            edADataDoc.Text = "31/12/2099"

            ed_DataRegistrazioneDef.NTSSetParam(oMenu, "Data Registrazione", True)
            edDaRicez.NTSSetParam(oMenu, "Data Ricezione Iniziale", True)
            edARicez.NTSSetParam(oMenu, "Data Ricezione Finale", True)
            edDaDataDoc.NTSSetParam(oMenu, "Data Documento Iniziale", True)
            edADataDoc.NTSSetParam(oMenu, "Data Documento Finale", True)

            ' The default-posting controls and the receipt-date option start disabled. Nothing in
            ' this method enables them.
            cmbStatoContabile.Enabled() = False
            cmbOperatore.Enabled() = False
            ed_ModelloContabileDef.Enabled() = False
            ed_DataRegistrazioneDef.Enabled() = False
            ckUsaDataRicezione.Enabled() = False
            ' The account range defaults to the full span 0 to 999999999, which matches the
            ' numeric limits given to edDaConto and edAConto.
            edDaConto.Text() = "0"
            edAConto.Text() = "999999999"


            ' Right-clicking the grid shows the tlbDocumento menu.
            grvFatt.NTSMenuContext = tlbDocumento


            ' The script hook runs after all controls are configured, so it sees their final
            ' state. It is skipped if an earlier step throws.
            NTSScriptExec("InitControls", Me, Nothing)


        Catch ex As Exception
            ' Errors outside the icon block stop the remaining setup at the point of failure and
            ' are passed here with the form as context.
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
