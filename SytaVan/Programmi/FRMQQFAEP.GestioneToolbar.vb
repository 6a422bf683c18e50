' Handles the toolbar and grid actions of a form that lists electronic invoice documents from
' dsFaep table NOME_TAB in grvFatt. Actions on a single document read the focused row, pass its
' ie_nome_fattura and ie_id_sdi or registration fields to oCleFaep or to child forms, and report
' exceptions through GestErr. The import actions collect .xml and .p7m files, run
' oCleFaep.EsecuzioneManuale and then call Apri to reload the grid. The oCleFaep.bInElaborazione
' flag stops a new import from starting, lblStato shows progress and counts, and
' grvFatt_RowCellStyle colours cells using lists and values held by oCleFaep.
Imports BusinessLogic
Imports BusinessLogic.CLEPSO
Imports BusinessLogic.CLE__APP
Imports BusinessLogic.CLESVCN
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraBars.ViewInfo
Imports DevExpress.XtraEditors.Design
Imports DevExpress.XtraPrinting
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__UI
Imports System.ComponentModel
Imports System.IO
Imports System.Math
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

#Region "Controlli"
    ''' <summary>
    ''' Grid columns read or written by the handlers below: ie_dataDoc bounds the zoom query,
    ''' ie_datreg receives a linked registration date, and ie_Id_DatiGenerali drives row
    ''' highlighting.
    ''' </summary>
    Public WithEvents ie_dataDoc As SytaVan.NTSGridColumn
    Public WithEvents ie_totale As SytaVan.NTSGridColumn
    Public WithEvents ie_datreg As NTSGridColumn
    Public WithEvents ie_Id_DatiGenerali As NTSGridColumn
#End Region

#Region "Gestione Toolbar"
    ''' <summary>
    ''' Does nothing without a focused data row. An Exit Sub inside the Try still runs the Finally,
    ''' so the cursor is always restored.
    ''' </summary>
    Public Overridable Sub tlbViewAllegati_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewAllegati.ItemClick
        Try
            If grvFatt.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            Cursor = Cursors.WaitCursor
            oCleFaep.ocleBusf.FattElettrPassive_RenderizzazioneAllegati(NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")), NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")))
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the view handler, but it calls the download routine with the same file name and
    ''' SDI id keys.
    ''' </summary>
    Public Overridable Sub tlbDownloadAllegati_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDownloadAllegati.ItemClick
        Try
            If grvFatt.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            Cursor = Cursors.WaitCursor
            oCleFaep.ocleBusf.FattElettrPassive_ScaricaAllegati(NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")), NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")))
        Catch ex As Exception
            GestErr(ex, Me)
        Finally

            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The dialog title combines the file name and SDI id. Init must run before InitExt, which
    ''' passes oCleFaep and the two keys. The form is disposed once the modal dialog closes.
    ''' </summary>
    Public Overridable Sub tlbViewNotifiche_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbViewNotifiche.ItemClick
        Dim oVetrina As New CLE__CLDP
        Dim sTitoloVetr As String = ""
        Try
            If grvFatt.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            sTitoloVetr = "Fattura: " & NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")) & " - id SDI: " & NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi"))
            Dim frmNotifiche As New FRMNOTIP()
            frmNotifiche.Init(oMenu, oVetrina, DittaCorrente)
            frmNotifiche.InitExt(oCleFaep, sTitoloVetr, NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_nome_fattura")), NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_id_sdi")))
            frmNotifiche.ShowDialog()
            frmNotifiche.Dispose()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Calls AnnullaFiltri on every checked-state change, whatever the new state is.
    ''' </summary>
    Public Overridable Sub tlbAnnullaFiltri_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAnnullaFiltri.CheckedChanged
        Try
            AnnullaFiltri()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Imports every .xml and .p7m file found directly in a chosen folder. Directory.GetFiles
    ''' searches only the top level by default. This handler uses the longer EsecuzioneManuale
    ''' overload, with the extra arguments True, False and "".
    ''' </summary>
    Public Overridable Sub tlbImportaFatturePassiveFsPath_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaFatturePassiveFsPath.ItemClick
        Try
            Dim sTemplateDocumento, sr_nome_fattura, sErrori, sDirSelect As String
            sTemplateDocumento = ""
            sr_nome_fattura = ""
            sErrori = ""
            sDirSelect = ""
            ' No import starts while oCleFaep reports that processing is already in progress.
            If oCleFaep.bInElaborazione Then Exit Sub
            Dim flistSelectFiles() As String
            Dim flist As List(Of String)

            Dim fd As New FolderBrowserDialog
            ' If the folder dialog throws, the handler leaves silently. A new dialog starts with
            ' an empty SelectedPath, so cancelling makes the blank check below exit.
            Try
                fd.ShowNewFolderButton = True
                fd.Description = ""
                fd.ShowDialog()
                sDirSelect = fd.SelectedPath.Trim()
            Catch ex As Exception

                Exit Sub
            End Try
            If sDirSelect.Trim() = "" Then
                Exit Sub
            End If
            ' .xml files are listed first and .p7m files are appended after them. Example: 3 xml
            ' and 2 p7m files give 5 entries, and the prompt reads "Sono stati selezionati 5
            ' file".
            flist = Directory.GetFiles(sDirSelect, "*.xml").ToList()

            'In caso di cartella impostata su sbc trova i file p7m
            For Each filename In Directory.GetFiles(sDirSelect, "*.p7m")
                flist.Add(filename)
            Next

            flistSelectFiles = flist.ToArray()
            If flistSelectFiles.Length = 0 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' The prompt defaults to No. Answering No exits, and the Finally clears the label and
            ' restores the cursor.
            If oApp.MsgBoxInfoYesNo_DefNo("Sono stati selezionati " & flistSelectFiles.Length.ToString & " file da importare. Procedere?") = DialogResult.No Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            lblStato.Text = "Importazione in corso"
            ' sErrori and sr_nome_fattura are read after this call as its outputs.
            oCleFaep.EsecuzioneManuale(flistSelectFiles, sErrori, True, False, "", sr_nome_fattura)
            ' A non-blank sr_nome_fattura is shown as an error in place of the completion message.
            If sr_nome_fattura.Trim() <> "" Then
                oApp.MsgBoxErr(sr_nome_fattura)
            Else
                oApp.MsgBoxInfo("Procedura terminata")
            End If
            'visualizzazione eventuali errori in una log 
            If sErrori.Trim() <> "" Then
                ' Errors are written to a fixed file in oApp.AscDir, and WriteAllText overwrites
                ' the file on each run. When IsSbc is set the file is shown through
                ' IS_ShowFileOnSbc; otherwise Process.Start opens it with the program associated
                ' with .txt.
                sTemplateDocumento = Path.Combine(oApp.AscDir, "ImportFattElettrManuale.txt")
                File.WriteAllText(sTemplateDocumento, sErrori)
                If oCleFaep.IsSbc Then
                    IS_ShowFileOnSbc(sTemplateDocumento)
                Else
                    System.Diagnostics.Process.Start(sTemplateDocumento)
                End If
            End If
            ' Reloads the grid so imported documents appear. It is skipped if any step above
            ' throws.
            Apri()
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' DoEvents lets the cleared label repaint before the cursor is reset.
            lblStato.Text = ""
            System.Windows.Forms.Application.DoEvents()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the folder import, but files come from a multi-select dialog filtered to .xml
    ''' and .p7m, and the shorter EsecuzioneManuale overload is used. A cancelled dialog leaves
    ''' FileNames empty, so the length check exits.
    ''' </summary>
    Public Overridable Sub tlbImportaFatturePassiveFs_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaFatturePassiveFs.ItemClick
        Try
            Dim sTemplateDocumento, sr_nome_fattura, sErrori As String
            sTemplateDocumento = ""
            sr_nome_fattura = ""
            sErrori = ""
            If oCleFaep.bInElaborazione Then Exit Sub
            fsOpenFile = New NTSOpenFileDialog()
            fsOpenFile.Multiselect = True
            fsOpenFile.Filter = "Fattura elettronica|*.xml;*.p7m"
            fsOpenFile.ShowDialog()
            Dim flistSelectFiles() As String
            flistSelectFiles = fsOpenFile.FileNames
            If flistSelectFiles.Length = 0 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            If oApp.MsgBoxInfoYesNo_DefNo("Sono stati selezionati " & flistSelectFiles.Length.ToString & " file da importare. Procedere?") = DialogResult.No Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            lblStato.Text = "Importazione in corso"
            oCleFaep.EsecuzioneManuale(flistSelectFiles, sErrori, sr_nome_fattura)
            If sr_nome_fattura.Trim() <> "" Then
                oApp.MsgBoxErr(sr_nome_fattura)
            Else
                oApp.MsgBoxInfo("Procedura terminata")
            End If
            'visualizzazione eventuali errori in una log 
            If sErrori.Trim() <> "" Then
                sTemplateDocumento = Path.Combine(oApp.AscDir, "ImportFattElettrManuale.txt")
                File.WriteAllText(sTemplateDocumento, sErrori)
                If oCleFaep.IsSbc Then
                    IS_ShowFileOnSbc(sTemplateDocumento)
                Else
                    System.Diagnostics.Process.Start(sTemplateDocumento)
                End If
            End If
            Apri()
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            lblStato.Text = ""
            System.Windows.Forms.Application.DoEvents()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Works only on documents whose ie_stato is "A". One branch links an existing first-note
    ''' registration through a zoom; the other opens the first-note program with an APRI command
    ''' string. parentForm is created up front so the Finally can dispose it on every path.
    ''' </summary>
    Public Overridable Sub tlbApriPrimaNota_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriPrimaNota.ItemClick
        Dim iNumReg As Integer = 0
        Dim dDatReg As Date = Date.Today
        Dim objParExtF9 As New CLE__CLDP
        Dim parentForm As New FRMHHZOOM
        Dim oPar9999 As New CLE__CLDP()
        Dim aPar9999Arr() As String = Nothing
        Dim i_Par9999 As Integer = 0
        Try
            If grvFatt.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            If NTSCStr(grvFatt.GetFocusedRowCellValue(ie_stato)) = "A" Then

                ' Used when the row has no registration number and ie_legataMano is "S". The zoom
                ' query lists first rows (pn_riga = 1) of registrations whose causal has tb_tipreg
                ' A or T and whose pn_conto equals the row's ie_contoBus. The left join with a
                ' null ie_nome_fattura keeps only registrations not already referenced by
                ' HHNTSPJ_FEPA_Fatture. DateDiff(dd, pn_datreg, document date) < 0 keeps
                ' registrations dated after the document: a registration two days later gives -2
                ' and is listed, while one on the same day gives 0 and is excluded.
                If NTSCInt(grvFatt.GetFocusedRowCellValue(ie_numreg)) = 0 AndAlso NTSCStr(grvFatt.GetFocusedRowCellValue(ie_legataMano)) = "S" Then

                    'Caso di autofatture che possono avere già una registrazione contabile può essere associata l'apertura di prima nota
                    Dim sFiltroExtClause As String = "select * from (" & _
                               "   select prinot.pn_numreg as CodiceNts, prinot.pn_datreg as [Data reg.],  " & _
                               "  case when pn_darave = 'A' Then 'Fattura' else 'Nota credito' end + ' num. ' + case when rtrim(ltrim(pn_alfdoc))<> '' Then pn_alfdoc + '-' else '' end +" + _
                               " cast(pn_numdoc as varchar(50))    + ' del ' + CONVERT(varchar, pn_datdoc, 103)    + case when rtrim(ltrim(isnull(pnnote.py_numdocex,'')))<> '' Then ' (' + pnnote.py_numdocex + ')' Else '' End    + ' Totale doc. € ' +" + _
                               " cast(ABS(prinot.pn_importo) as varchar(20)) as [Fattura\Nota credito]  " & _
                               " From prinot" & _
                               " Left Join pnnote On prinot.codditt = pnnote.codditt" & _
                               " And prinot.pn_datreg = pnnote.py_datreg" & _
                               " And prinot.pn_numreg = pnnote.py_numreg " & _
                               "       inner Join TABCAUC On prinot.pn_causale = TABCAUC.tb_codcauc       " & _
                               " left join HHNTSPJ_FEPA_Fatture as CF on prinot.codditt = CF.codditt" & _
                               " and prinot.pn_datreg = CF.ie_datreg    " & _
                               "        and prinot.pn_numreg = cf.ie_numreg " & _
                               "   where CF.ie_nome_fattura is null   " & _
                               "     And tabcauc.tb_tipreg in ('A','T')  " & _
                               "     And prinot.pn_riga = 1      " & _
                               " And DateDiff(dd, prinot.pn_datreg," & CDataSQL(NTSCDate(grvFatt.GetFocusedRowCellValue(ie_dataDoc))) & ")<0" & _
                               "       And prinot.pn_conto = " & CStrSQL(grvFatt.GetFocusedRowCellValue(ie_contoBus)) & _
                               " ) as tabella"

                    ' The outer query is wrapped as "tabella", so this neutral filter selects
                    ' every row it returns.
                    Dim sFiltro As String = " where 1=1"

                    ' The zoom writes the user's choice into oPar9999.strOut.
                    parentForm.Init(oMenu, "ZOOMTCGPRIN", oPar9999, sFiltroExtClause, sFiltro, "num. reg.", "[Fattura\Nota credito]", "[Fattura\Nota credito]", "Zoom registarzioni prima nota", DittaCorrente)

                    parentForm.ShowDialog()

                    If oPar9999.strOut <> "" Then
                        ' The choice is split on "|": the first part is the registration number
                        ' and the second is its date. Fewer than two parts leaves the row
                        ' unchanged.
                        aPar9999Arr = Split(oPar9999.strOut, "|")
                        If aPar9999Arr.Length > 1 Then
                            iNumReg = NTSCInt(aPar9999Arr(0))
                            dDatReg = NTSCDate(aPar9999Arr(1))
                            grvFatt.SetFocusedRowCellValue(ie_datreg, dDatReg)
                            grvFatt.SetFocusedRowCellValue(ie_numreg, iNumReg)
                            ' Persists the link now carried by the two focused cells.
                            Save()
                        End If


                    End If


                Else

                    ' objParExtF9 goes to RunChild below. For a new registration it also carries
                    ' the current row.
                    objParExtF9.strPar1 = "BNQQFAEP"

                    Dim sStrInput As String = String.Empty
                    Dim dsTables As DataSet = Nothing

                    ' An existing registration is opened directly. Example: number 42 becomes
                    ' "APRI;<short date>;000042".
                    If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg")) <> 0 Then

                        iNumReg = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg"))
                        dDatReg = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))

                        sStrInput = "APRI;" & dDatReg.ToShortDateString & ";" & iNumReg.ToString("000000")
                    Else
                        ' Two row flags can block a new registration, each with its own message.
                        If NTSCStr(grvFatt.NTSGetCurrentDataRow()("xx_registrabile")) = "N" Then
                            oApp.MsgBoxInfo("Lo stato contabile non consente la registrazione di prima nota")
                            Exit Sub
                        End If

                        If NTSCStr(grvFatt.NTSGetCurrentDataRow()("xx_registrata")) = "S" Then
                            oApp.MsgBoxInfo("La fattura è legata ad documento di magazzino che deve essere contabilizzato")
                            Exit Sub
                        End If
                        'prima il salvataggio documento su db
                        Save()

                        ' Or evaluates both sides. Without an accounting model, or with an invalid
                        ' ie_datreg, the user must supply the date and causal in FRMAPRIPRIMANOTA.
                        ' The Save just above stores the row before this check and before the
                        ' child program runs.
                        If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_codModelloContabile")) = 0 Or Not (oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg")))) Then

                            'va aperta la form per l'inserimento dati del documento da collegare
                            Dim ocleDati As New CLE__CLDP
                            Dim formApri As New FRMAPRIPRIMANOTA


                            ' The dialog date is prefilled only when the stored date passes
                            ' IsValidDataReg.
                            If oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))) Then
                                ocleDati.ctlPar1 = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))
                            End If

                            If NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_codModelloContabile")) <> 0 Then

                                ' When a model is set, its row in MODFORN is found by
                                ' tb_codmodello, and its tb_causale prefills dPar1.
                                If oCleFaep.GetModelliDati(DittaCorrente, dsTables, sStrInput, NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_contobus"))) Then

                                    Dim row() As DataRow = dsTables.Tables("MODFORN").Select("tb_codmodello=" & NTSCStr(grvFatt.NTSGetCurrentDataRow()("ie_codModelloContabile")))

                                    If row.Length > 0 Then
                                        ocleDati.dPar1 = NTSCInt(row(0)("tb_causale"))
                                    End If

                                End If
                            End If

                            formApri.Init(oMenu, ocleDati, DittaCorrente)
                            formApri.InitEntity(oCleFaep)
                            formApri.ShowDialog()
                            ' bPar1 left False means the dialog was not confirmed, so nothing is
                            ' opened.
                            If Not ocleDati.bPar1 Then Exit Sub
                            dDatReg = NTSCDate(ocleDati.ctlPar1)
                            i_Par9999 = NTSCInt(ocleDati.dPar1)
                            iNumReg = 0

                            ' A new registration always has number 000000. The causal goes in a
                            ' fourth field, so causal 12 gives "APRI;<date>;000000;12".
                            sStrInput = "APRI;" & dDatReg.ToShortDateString & ";" & iNumReg.ToString("000000") & ";" & i_Par9999

                        Else

                            ' Reached only with a model set and a valid stored date. ie_numreg is
                            ' 0 in this branch, so the command carries 000000 and no causal field.
                            If oCleFaep.IsValidDataReg(NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))) Then
                                dDatReg = NTSCDate(grvFatt.NTSGetCurrentDataRow()("ie_datreg"))
                            End If
                            iNumReg = NTSCInt(grvFatt.NTSGetCurrentDataRow()("ie_numreg"))

                            sStrInput = "APRI;" & dDatReg.ToShortDateString & ";" & iNumReg.ToString("000000")
                        End If


                        objParExtF9.ctlPar1 = grvFatt.NTSGetCurrentDataRow()
                    End If

                    ' Opens the first-note program with the extra parameter object and the command
                    ' string built above.
                    oMenu.RunChild("BSCGPRIN", "CLSCGPRIN", "", DittaCorrente, , , objParExtF9, sStrInput)

                End If


                ' Reloads the grid after either branch so linked registration data is shown.
                Apri()
            Else
                oApp.MsgBoxInfo("Per procedere è necessario che il documento selezionato sia in stato ""Accettato""")
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            parentForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to EliminaDocManuale with the same sender and event arguments.
    ''' </summary>
    Public Overridable Sub tlbEliminaFatturePassiveFs_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEliminaFatturePassiveFs.ItemClick
        EliminaDocManuale(sender, e)
    End Sub
#End Region


#Region "Gestione barra bottoni"

    ''' <summary>
    ''' Shared status writer, also used by SetNumRigheTrovate.
    ''' </summary>
    Public Overridable Sub AggiornaBarraStato(ByVal messaggio As String)
        Try
            lblStato.Text = messaggio
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Example: 25 rows in NOME_TAB show "Documenti trovati: 25". If the table is absent, the label
    ''' is cleared.
    ''' </summary>
    Public Overridable Sub SetNumRigheTrovate()
        Try
            If dsFaep.Tables.Contains(NOME_TAB) Then
                AggiornaBarraStato(String.Format("Documenti trovati: {0}", dsFaep.Tables(NOME_TAB).Rows.Count))
            Else
                AggiornaBarraStato("")
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Rows whose ie_Id_DatiGenerali is in oCleFaep.l_idDatiGenerali get a light green background.
    ''' The ie_statocontabile cell takes a per-row or default colour, and ie_tipodocbus turns red
    ''' when the total is negative.
    ''' </summary>
    Public Overridable Sub grvFatt_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles grvFatt.RowCellStyle
        Try
            Dim iColor As Integer
            ' Negative row handles belong to rows that are not data rows, so they are skipped for
            ' the highlight lookup.
            If e.RowHandle >= 0 Then
                If oCleFaep.l_idDatiGenerali.Count > 0 Then
                    Dim idDatiGen As Integer = Convert.ToInt32(grvFatt.GetRowCellValue(e.RowHandle, ie_Id_DatiGenerali))
                    If oCleFaep.l_idDatiGenerali.Contains(idDatiGen) Then
                        e.Appearance.BackColor = Color.FromArgb(184, 243, 175)
                        e.Appearance.BackColor2 = Color.FromArgb(184, 243, 175)
                    End If

                End If
            End If

            If e.Column.Name = "ie_statocontabile" Then

                ' A row's xx_backcolor of 0 means no own colour, so oCleFaep.iBackcolor is used.
                ' If both are 0, the default appearance stays. The value is a Win32 colour
                ' integer, so 255 yields red.
                iColor = NTSCInt(grvFatt.GetRowCellValue(e.RowHandle, "xx_backcolor"))
                If iColor = 0 Then
                    iColor = oCleFaep.iBackcolor
                End If

                If iColor <> 0 Then
                    e.Appearance.BackColor = System.Drawing.ColorTranslator.FromWin32(iColor)
                End If

            ElseIf e.Column.Name = "ie_tipodocbus" Then

                ' A negative ie_totale marks the document type text in red.
                If NTSCInt(grvFatt.GetRowCellValue(e.RowHandle, "ie_totale")) < 0 Then
                    e.Appearance.ForeColor = Color.Red
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the provider import and then closes the form. If the import throws, the exception is
    ''' dropped and Close is not reached.
    ''' </summary>
    Public Overridable Sub EsecuzioneSchedulataBatchFE_PassiveProvider()

        Try

            ImportaProvider()
            Me.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the ByRef dttTemp with available accounting states. A non-empty sValoreDefault is
    ''' inserted at position 0 as {-1, sValoreDefault}, so the first two columns must accept those
    ''' values. Example: 3 states and default "Tutti" give 4 rows, with -1 first.
    ''' </summary>
    Public Overridable Sub GetDataTableStatiContabili(sValoreDefault As String, ByRef sError As String, ByRef dttTemp As DataTable)

        Try


            ' A failure only shows a message, and the fallback below still builds a table.
            If Not oCleFaep.GetStatiContabiliDisponibili(dttTemp, sError) Then
                oApp.MsgBoxErr("Nessuna stato contabile disponibile. " & sError)
            End If

            'Gestione del default
            If dttTemp IsNot Nothing AndAlso dttTemp.Rows.Count > 0 Then
                If sValoreDefault <> "" Then
                    Dim objDef() As Object = {-1, sValoreDefault}
                    Dim newRow As DataRow = dttTemp.NewRow()
                    newRow.ItemArray = objDef
                    dttTemp.Rows.InsertAt(newRow, 0)
                End If
            Else
                ' With no states, a new cod/val table holds a single -1 row, even when
                ' sValoreDefault is empty.
                dttTemp = New DataTable
                dttTemp.Columns.Add("cod", GetType(Int32))
                dttTemp.Columns.Add("val", GetType(String))
                dttTemp.Rows.Add(New Object() {-1, sValoreDefault})
            End If


        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Marks all rows selected through SelDesRighe with "S".
    ''' </summary>
    Public Overridable Sub tlbSelezionaTutto_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbSelezionaTutto.ItemClick
        Try
            SelDesRighe("S")
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the selection through SelDesRighe with "N".
    ''' </summary>
    Public Overridable Sub tlbDeselezionaTutto_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbDeselezionaTutto.ItemClick
        Try
            SelDesRighe("N")
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataTable.Select filter from the optional extra filter, adding an xx_sel condition
    ''' only for "S" or "N". Example: "S" with "ie_stato='A'" gives "ie_stato='A' AND xx_sel="
    ''' followed by CStrSQL("S"). An empty filter returns every row. The result is Nothing when
    ''' dsFaep is Nothing or the Select throws.
    ''' </summary>
    Public Overridable Function GetFilteredRows(ByVal pSelType As String, Optional ByVal sFiltroAggiuntivo As String = "") As DataRow()

        Dim rows() As DataRow = Nothing
        Dim sFiltro As String = String.Empty

        Try

            If Not dsFaep Is Nothing Then
                If sFiltroAggiuntivo <> "" Then
                    sFiltro = sFiltro & sFiltroAggiuntivo
                End If

                Select Case pSelType
                    Case "S", "N"
                        If sFiltro <> "" Then sFiltro = sFiltro & " AND "
                        sFiltro = sFiltro & "xx_sel=" & CStrSQL(pSelType)
                End Select
                rows = dsFaep.Tables(NOME_TAB).Select(sFiltro)
            End If

        Catch ex As Exception
        End Try

        Return rows
    End Function

End Class
