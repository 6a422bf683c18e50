' Declares the controls of a child form that lists invoice documents, and sets them all up in one
' overridable routine. InitControls loads the toolbar images and the captions, formats and limits
' of the grid columns. It also builds small code/description DataTables for the combo columns and
' for the filter combos above the grid. Part of that lookup data comes from oCleCofe: the DocEasy
' send states, the status list in dttStati and the document-type table read through its database
' object, so oCleCofe must be ready before the routine runs.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SPED
Imports SytaVan.CLN_FTEL
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.IO.Path
Imports System.Globalization.CultureInfo
Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars

Partial Public Class FRMQQCOFE
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' The WithEvents controls are declared here and configured in InitControls. Their event
    ''' handlers live in the other parts of this partial class.
    ''' </summary>
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents cmbStato As SytaVan.NTSComboBox
    Public WithEvents edDaConto As SytaVan.NTSTextBoxNum
    Public WithEvents edDaNumero As SytaVan.NTSTextBoxNum
    Public WithEvents edAData As SytaVan.NTSTextBoxData
    Public WithEvents edAConto As SytaVan.NTSTextBoxNum
    Public WithEvents edANumero As SytaVan.NTSTextBoxNum
    Public WithEvents edASerie As SytaVan.NTSTextBoxStr
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents cmbTipoDoc As SytaVan.NTSComboBox
    Public WithEvents edDaSerie As SytaVan.NTSTextBoxStr
    Public WithEvents edDaData As SytaVan.NTSTextBoxData
    Public WithEvents grvCofa As SytaVan.NTSGridView
    Public WithEvents xx_selezionato As SytaVan.NTSGridColumn
    Public WithEvents xx_tipork As SytaVan.NTSGridColumn
    Public WithEvents hh_anno As SytaVan.NTSGridColumn
    Public WithEvents hh_serie As SytaVan.NTSGridColumn
    Public WithEvents hh_numdoc As SytaVan.NTSGridColumn
    Public WithEvents hh_xxconto As SytaVan.NTSGridColumn
    Public WithEvents hh_xxconto_des As SytaVan.NTSGridColumn
    Public WithEvents hh_xxpiva As SytaVan.NTSGridColumn
    Public WithEvents hh_xxcodfis As SytaVan.NTSGridColumn
    Public WithEvents hh_xxtipobf_des As SytaVan.NTSGridColumn
    Public WithEvents hh_xxtotdoc As SytaVan.NTSGridColumn
    Public WithEvents hh_xxtipobf As SytaVan.NTSGridColumn
    Public WithEvents hh_id_datigenerali As SytaVan.NTSGridColumn
    Public WithEvents hh_obbl_Cig As SytaVan.NTSGridColumn
    Public WithEvents xx_righe_Cig As SytaVan.NTSGridColumn
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents hh_note As SytaVan.NTSGridColumn
    Public WithEvents hh_id_BusinessFile As SytaVan.NTSGridColumn
    Public WithEvents tlbInfo As SytaVan.NTSBarButtonItem
    Public WithEvents hh_xxbollo As SytaVan.NTSGridColumn
    Public WithEvents hh_xxdest As SytaVan.NTSGridColumn
    Public WithEvents hh_xxdest_des As SytaVan.NTSGridColumn
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
    Public WithEvents hh_beneficiario As SytaVan.NTSGridColumn
    Public WithEvents hh_causale As SytaVan.NTSGridColumn
    Public WithEvents xx_stato As SytaVan.NTSGridColumn
    Public WithEvents xx_stato_sdi As SytaVan.NTSGridColumn
    Public WithEvents xx_stato_pa As SytaVan.NTSGridColumn
    Public WithEvents xx_stato_doceasy As SytaVan.NTSGridColumn
    Public WithEvents xx_nome_file_orig As SytaVan.NTSGridColumn
    Public WithEvents xx_id_sdi As SytaVan.NTSGridColumn
    Public WithEvents xx_data_invio_sdi As SytaVan.NTSGridColumn
    Public WithEvents xx_data_presa_carico_pa As SytaVan.NTSGridColumn
    Public WithEvents xx_u_msg_id_pec As SytaVan.NTSGridColumn
    Public WithEvents xx_data_gen_xml As SytaVan.NTSGridColumn
    Public WithEvents xx_tipo_arch As SytaVan.NTSGridColumn
    Public WithEvents hh_note_descr As SytaVan.NTSGridColumn
    Public WithEvents xx_tipo As SytaVan.NTSGridColumn
    Public WithEvents hh_tipoDoc As SytaVan.NTSGridColumn
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbImporta As SytaVan.NTSBarButtonItem
    Public WithEvents tlbAzioniDoc As SytaVan.NTSBarButtonItem
    Public WithEvents tlbDocumento As SytaVan.NTSBarSubItem
    Public WithEvents cbTipoCliente As SytaVan.NTSComboBox
    Public WithEvents tlbScaricoNotifiche As SytaVan.NTSBarButtonItem
    Public WithEvents hh_num_fatt_manuale As SytaVan.NTSGridColumn
    Public WithEvents xx_datdoc As SytaVan.NTSGridColumn
    Public WithEvents hh_bolloindoc As SytaVan.NTSGridColumn
    Public WithEvents hh_prog As SytaVan.NTSGridColumn
    Public WithEvents cmbStatoInvioDocEasy As NTSComboBox
    Public WithEvents numeroregistrazione As NTSGridColumn
    Public WithEvents dataregistrazione As NTSGridColumn
    Public WithEvents xx_NumAllegati As NTSGridColumn
    ''' <summary>
    ''' Overridable, so a derived form can replace or extend the setup. Any failure after the image
    ''' block stops the rest of the setup and goes to GestErr once the cursor has been restored.
    ''' </summary>
    Public Overridable Sub InitControls()
        Try
            Try
                ' The wait cursor is restored at the end and also in the outer Catch, so an error
                ' never leaves it showing.
                Me.Cursor = Cursors.WaitCursor

                '-- RIPRISTINO IMMAGINI PERSONALIZZATE
                tlbImporta.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\import.png")
                tlbRipristina.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\restore.png")
                tlbZoom.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                tlbAzioniDoc.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\elabora.png")
                tlbScaricoNotifiche.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\emailreceive.png")
                tlbDocumento.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\doc.png")
                tlbStrumenti.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\options.png")

                tlbInfo.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\Info_icon.png")
                tlbGuida.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\exit.png")

            Catch ex As Exception
            End Try

            ' Tooltips are set once for the whole main bar before the grid is configured.
            tlbMain.NTSSetToolTip()

            'Grid dell'anagrafica
            grvCofa.NTSSetParam(oMenu, "grvCofa")
            ' The selection checkbox stores the characters "S" and "N" rather than a Boolean, and
            ' so does the CIG/CUP flag column.
            xx_selezionato.NTSSetParamCHK(oMenu, "selezionato", "S", "N")
            hh_note.NTSSetParamSTR(oMenu, "Note", 0, True)
            ' In the numeric columns the width argument matches the upper bound passed after it: 9
            ' goes with 999999999, and for the year 4 goes with 9999.
            hh_xxconto.NTSSetParamNUM(oMenu, "Conto cliente", "0", 9, 0, 999999999)
            hh_xxconto_des.NTSSetParamSTR(oMenu, "Rag. sociale", 0, True)
            xx_tipork.NTSSetParamSTR(oMenu, "Tipo Documento", 0, True)
            hh_anno.NTSSetParamNUM(oMenu, "Anno documento", "0", 4, 0, 9999)
            hh_serie.NTSSetParamSTR(oMenu, "Serie documento", 0, True)
            hh_numdoc.NTSSetParamNUM(oMenu, "Numero documento", "0", 9, 0, 999999999)
            ' "#,##0.00" is a standard .NET format string: 1234.5 shows as 1,234.50, with
            ' separators that follow the current culture.
            hh_xxtotdoc.NTSSetParamNUM(oMenu, "Totale documento", "#,##0.00", 15)
            hh_obbl_Cig.NTSSetParamCHK(oMenu, "Obbligo Cig/Cup", "S", "N")
            xx_stato_pa.NTSSetParamSTR(oMenu, "Cod. stato PA", 5, True)
            hh_xxdest.NTSSetParamNUM(oMenu, "Cod. Destinaz.", "0", 9, 0, 999999999)
            hh_xxdest_des.NTSSetParamSTR(oMenu, "Descr. Destinaz.", 0, True)
            hh_xxtipobf.NTSSetParamNUM(oMenu, "Tipo B/F", "0", 9, 0, 999999999)
            hh_xxtipobf_des.NTSSetParamSTR(oMenu, "Descr. Tipo B/F", 0, True)
            hh_xxpiva.NTSSetParamSTR(oMenu, "Partita iva", 0, True)
            hh_xxcodfis.NTSSetParamSTR(oMenu, "Codice fiscale", 0, True)
            xx_righe_Cig.NTSSetParamNUM(oMenu, "Nr.Righe CIG", "0", 10)
            hh_beneficiario.NTSSetParamSTR(oMenu, "Beneficiario", 200, False)
            hh_causale.NTSSetParamSTR(oMenu, "Causale", 200, False)
            hh_note_descr.NTSSetParamSTR(oMenu, "Note", 1000, True)
            xx_nome_file_orig.NTSSetParamSTR(oMenu, "Nome file originario", 0, True)
            xx_NumAllegati.NTSSetParamNUM(oMenu, "N.Allegati", "0", 9, 0, 999)
            xx_id_sdi.NTSSetParamSTR(oMenu, "ID SDI", 0, True)
            xx_data_invio_sdi.NTSSetParamDATA(oMenu, "Data invio SDI", True)
            xx_data_presa_carico_pa.NTSSetParamDATA(oMenu, "Data presa in carico PA", True)
            xx_u_msg_id_pec.NTSSetParamSTR(oMenu, "U ID Smg PEC", 0, True)
            xx_data_gen_xml.NTSSetParamDATA(oMenu, "Data generazione fatt. elettr.", True)
            hh_id_datigenerali.NTSSetParamNUM(oMenu, "Id documento", "0", 9, 0, 999999999)
            hh_id_BusinessFile.NTSSetParamNUM(oMenu, "Id BusFile", "0", 9, 0, 999999999)
            ' These two labels go through oApp.Tr with a fixed text as the last argument. The
            ' other columns get literal captions.
            numeroregistrazione.NTSSetParamNUM(oMenu, oApp.Tr(Me, 131945167970566504, "Numero registrazione"), "0", 9, 0, 999999999)
            dataregistrazione.NTSSetParamDATA(oMenu, oApp.Tr(Me, 131945167970576505, "Data Registrazione"), True)
            xx_datdoc.NTSSetParamDATA(oMenu, "Data documento", True)
            hh_tipoDoc.NTSSetParamSTR(oMenu, "Tipo documento", 100, True)


            Dim dt As New DataTable
            ' Asks oCleCofe for the DocEasy send states. Each returned row's hh_codicestato and
            ' hh_descrizione are copied into a cod/val pair for the grid column.
            oCleCofe.GetStatiInvioProvider(CLEQQCOFE.EnumProviderInvio.DocEasy, dt)

            Dim dtDoc As New DataTable
            dtDoc.Columns.Add("cod", GetType(String))
            dtDoc.Columns.Add("val", GetType(String))

            ' If no table comes back, the DocEasy column gets an empty lookup instead of failing.
            If dt IsNot Nothing Then
                For Each r As DataRow In dt.Rows
                    dtDoc.Rows.Add(NTSCStr(r("hh_codicestato")), NTSCStr(r("hh_descrizione")))
                Next
            End If
            dtDoc.AcceptChanges()
            ' Every combo column gets "val" and then "cod", the same pair the filter combos below
            ' use as display and value members.
            xx_stato_doceasy.NTSSetParamCMB(oMenu, "Stato DOCEASY", dtDoc, "val", "cod")

            xx_stato_sdi.NTSSetParamSTR(oMenu, "Stato SDI", 0, True)

            Dim dttBollo As New DataTable
            dttBollo.Columns.Add("cod", GetType(String))
            dttBollo.Columns.Add("val", GetType(String))
            ' The bollo type is stored as a single letter: S, D or N.
            dttBollo.Rows.Add("S", "Bollo in documento")
            dttBollo.Rows.Add("D", "Scegli bollo")
            dttBollo.Rows.Add("N", "Non previsto")
            dttBollo.AcceptChanges()
            hh_bolloindoc.NTSSetParamCMB(oMenu, "Tipo Bollo", dttBollo, "val", "cod")

            hh_prog.NTSSetParamNUM(oMenu, "Progressivo", "0", 9, 0, 999999999)

            Dim dttImportoBollo As New DataTable
            dttImportoBollo.Columns.Add("cod", GetType(Decimal))
            dttImportoBollo.Columns.Add("val", GetType(String))
            ' The cod column is Decimal, so the amounts are given as Decimal values.
            dttImportoBollo.Rows.Add(2D, "2,00")
            dttImportoBollo.Rows.Add(0D, "0,00")
            ' A value of -1 maps to empty text, so such a row shows a blank bollo amount instead
            ' of a number.
            dttImportoBollo.Rows.Add(-1D, "")
            dttImportoBollo.AcceptChanges()
            hh_xxbollo.NTSSetParamCMB(oMenu, "Importo Bollo", dttImportoBollo, "val", "cod")



            Dim dttTipoCliente As New DataTable
            dttTipoCliente.Columns.Add("cod", GetType(String))
            dttTipoCliente.Columns.Add("val", GetType(String))
            ' The grid column uses A and P for public administration and private. The Tipologia
            ' cliente filter below uses PA and PR, so the two tables are not interchangeable.
            dttTipoCliente.Rows.Add("A", "Pubblica Amm.")
            dttTipoCliente.Rows.Add("P", "Privato")
            dttTipoCliente.AcceptChanges()
            xx_tipo.NTSSetParamCMB(oMenu, "Tipo cliente", dttTipoCliente, "val", "cod")


            hh_num_fatt_manuale.NTSSetParamSTR(oMenu, "Numero fattura manuale", 0, True)

            ' dt is reused here as a fresh table, leaving the DocEasy table already bound to its
            ' column untouched.
            dt = New DataTable
            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))
            dt.Rows.Add("A", "Automatico")
            dt.Rows.Add("M", "Manuale")
            dt.AcceptChanges()
            xx_tipo_arch.NTSSetParamCMB(oMenu, "Tipo archiviazione", dt, "val", "cod")

            Dim dtt As New DataTable
            ' The document-type combo lists every row of this table with no "all" entry. It shows
            ' hh_descr and returns hh_tipork.
            dtt = oCleCofe.ocldBase.OpenRecordset("SELECT * FROM HHNTSPJ_FE_TabTipork")


            cmbTipoDoc.DataSource = dtt
            cmbTipoDoc.ValueMember = "hh_tipork"
            cmbTipoDoc.DisplayMember = "hh_descr"
            cmbTipoDoc.NTSSetParam("Tipi Documenti")

            edAnno.NTSSetParam(oMenu, "anno", "0", 4, 0, 9999)

            edDaSerie.NTSSetParam(oMenu, "da serie", 3)

            edASerie.NTSSetParam(oMenu, "a serie", 3)

            edDaNumero.NTSSetParam(oMenu, "da numero", "0", 9, 0, 999999999)

            edANumero.NTSSetParam(oMenu, "a numero", "0", 9, 0, 999999999)

            edDaConto.NTSSetParamTabe(oMenu, "Da Conto", 3)

            edAConto.NTSSetParamTabe(oMenu, "A Conto", 3)

            edDaData.NTSSetParam(oMenu, "da data", False)

            edAData.NTSSetParam(oMenu, "da data", False)


            Dim dttStatiCOFE As New DataTable
            dttStatiCOFE.Columns.Add("cod", GetType(String))
            dttStatiCOFE.Columns.Add("val", GetType(String))
            ' IMP (Importato) always comes first in the grid status list. All rows of
            ' oCleCofe.dttStati follow, unfiltered. If dttStati is Nothing, IMP is the only entry.
            dttStatiCOFE.Rows.Add("IMP", "Importato")
            If Not oCleCofe.dttStati Is Nothing Then
                For Each r As DataRow In oCleCofe.dttStati.Rows
                    dttStatiCOFE.Rows.Add(NTSCStr(r("codice")), NTSCStr(r("descr")))
                Next

            End If
            dttStatiCOFE.AcceptChanges()
            ' The filter list is separate from the grid list because it adds the "$$$" entry and
            ' may leave some states out.
            Dim dttStatiFiltroCOFE As New DataTable
            dttStatiFiltroCOFE.Columns.Add("cod", GetType(String))
            dttStatiFiltroCOFE.Columns.Add("val", GetType(String))
            dttStatiFiltroCOFE.Rows.Add("$$$", "(tutti)")
            dttStatiFiltroCOFE.Rows.Add("IMP", "Importato")
            If Not oCleCofe.dttStati Is Nothing Then
                For Each r As DataRow In oCleCofe.dttStati.Rows
                    ' Not binds tighter than And here, so a row is skipped when its statosdi is
                    ' not N, DocEasy management is on and combined SDI/DocEasy management is off.
                    ' For example, statosdi "S" with GestioneDocEasy True and
                    ' bGestioneSdiDocEasyCongiunta False is skipped. The same row is kept when
                    ' bGestioneSdiDocEasyCongiunta is True. "n" is always kept after ToUpper.
                    If Not NTSCStr(r("statosdi")).ToUpper = "N" _
                        And oCleCofe.GestioneDocEasy AndAlso Not oCleCofe.bGestioneSdiDocEasyCongiunta Then
                        Continue For
                    End If
                    dttStatiFiltroCOFE.Rows.Add(NTSCStr(r("codice")), NTSCStr(r("descr")))
                Next

            End If
            dttStatiFiltroCOFE.AcceptChanges()

            cmbStato.DataSource = dttStatiFiltroCOFE
            cmbStato.ValueMember = "cod"
            cmbStato.DisplayMember = "val"
            cmbStato.NTSSetParam("Stato")
            ' "$$$" is the "(tutti)" entry, so the status filter starts out unrestricted.
            cmbStato.SelectedValue = "$$$"

            xx_stato.NTSSetParamCMB(oMenu, "Cod. stato", dttStatiCOFE, "val", "cod")

            dt = New DataTable
            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))
            ' Here "%%%%" is the "(tutti)" entry for the customer-type filter.
            dt.Rows.Add("%%%%", "(tutti)")
            dt.Rows.Add("PA", "Pubblico")
            dt.Rows.Add("PR", "Privato")

            dt.AcceptChanges()
            cbTipoCliente.DataSource = dt
            cbTipoCliente.ValueMember = "cod"
            cbTipoCliente.DisplayMember = "val"
            cbTipoCliente.NTSSetParam("Tipologia cliente")

            'Stato invio fattura con DocEasy
            dt = New DataTable
            ' The states are fetched into a new table instead of reusing dtDoc. That keeps the
            ' "(Tutti)" row added below out of the grid column's lookup, which is still bound to
            ' dtDoc.
            oCleCofe.GetStatiInvioProvider(CLEQQCOFE.EnumProviderInvio.DocEasy, dt)

            Dim dtDocEasy As New DataTable
            dtDocEasy.Columns.Add("cod", GetType(String))
            dtDocEasy.Columns.Add("val", GetType(String))

            If dt IsNot Nothing Then
                For Each r As DataRow In dt.Rows
                    dtDocEasy.Rows.Add(NTSCStr(r("hh_codicestato")), NTSCStr(r("hh_descrizione")))
                Next
            End If
            dtDocEasy.AcceptChanges()
            ' The blank-coded "(Tutti)" row is inserted at index 0 after the provider rows, so it
            ' is listed first. Setting SelectedValue to "" selects it.
            Dim rDEBlank = dtDocEasy.NewRow
            rDEBlank.ItemArray = New Object() {"", "(Tutti)"}
            dtDocEasy.Rows.InsertAt(rDEBlank, 0)
            dtDocEasy.AcceptChanges()

            cmbStatoInvioDocEasy.DataSource = dtDocEasy
            cmbStatoInvioDocEasy.ValueMember = "cod"
            cmbStatoInvioDocEasy.DisplayMember = "val"
            cmbStatoInvioDocEasy.SelectedValue = ""

            ' Rows can be edited in place but not added or deleted from the grid.
            grvCofa.NTSAllowDelete = False
            grvCofa.NTSAllowInsert = False
            grvCofa.NTSAllowUpdate = True

            ' The Documento submenu doubles as the grid's right-click menu.
            grvCofa.NTSMenuContext = tlbDocumento

            ' The script hook runs last, so whatever it does acts on controls that are already
            ' fully configured.
            NTSScriptExec("InitControls", Me, Nothing)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The cursor is reset before GestErr runs, so whatever GestErr shows appears with the
            ' normal cursor.
            GestErr(ex, Me)
        End Try
    End Sub
End Class
