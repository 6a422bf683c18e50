' Main operations of the invoice grid form: importing all files of a folder, manually attaching a
' notification XML to the current invoice, mass-refreshing the states of documents, and opening
' related child programs for the current grid row. Each toolbar click handler wraps one operation
' in Try/Catch and sends errors to GestErr. The work itself is delegated to the oCleCofe entity.
' The current row is read from grvCofa. The folder import runs AggiuntaManualeDocumentoPath, which
' builds a log header, then ImportFiles, which appends one entry per file, then writes the log to
' a text file, opens it and refreshes the view with ApriConsole.
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__CLDP
Imports System.IO
Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Public Class FRMQQCOFE
   Inherits FRM__CHIL


#Region " SORGENTE DATI RIDOTTO "

   '-----------------------------------------------------------------------------------------
   '-----------------------------------------------------------------------------------------

#End Region



   '=======================================================================================================
   '=======================================================================================================
   ' GESTIONE OPERAZIONI PRINCIPALI
   '=======================================================================================================
   '=======================================================================================================
   Public Overridable Function ImportFiles(ByVal strFileNames() As String, ByRef strMsg As String) As Boolean
      '----------------------------------------------
      ' Importa file passati in elenco da codice
      '----------------------------------------------
      Dim strMsgErr As String
      ' Warnings text filled by AggiuntaManualeDocumento; it is appended to the log on both the
      ' failure and the success branch whenever it is not empty.
      Dim strMsgAvvisi As String = ""
      Dim strCartellaElaborati As String = ""
      Dim strCartellaScartati As String = ""
      Dim strFileSpostamento As String = ""


      ' Destination folders for processed and rejected files come from the BNQQCOFE options. A
      ' path that does not exist on disk, including an empty setting, is blanked below, and a
      ' blank folder means the file is left where it is.
      strCartellaElaborati = NTSCStr(oMenu.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "HHNTSPJ_FE_ATT_CartellaElaborati", "0", " ", ""))
      strCartellaScartati = NTSCStr(oMenu.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "HHNTSPJ_FE_ATT_CartellaScartati", "0", " ", ""))

      If Not Directory.Exists(strCartellaElaborati) Then
         strCartellaElaborati = ""
      End If

      If Not Directory.Exists(strCartellaScartati) Then
         strCartellaScartati = ""
      End If


      Try

         ' Files are handled one by one. The inner Try catches any failure of a single file,
         ' whether import or move, logs it and moves on. Return True therefore only says the loop
         ' finished; the outcome of each file is recorded in strMsg.
         For i As Integer = 0 To strFileNames.Length - 1
            strMsgErr = ""

            ' Header line of each log entry, for example "---> Documento: a.xml" for an input path
            ' ending in a.xml.
            strMsg &= "---> Documento: " & Path.GetFileName(strFileNames(i)) & vbCrLf

            Try

            strFileSpostamento = ""

            ' On False the error text and warnings are logged and the file goes to the rejected
            ' folder; on True it goes to the processed folder.
            If Not oCleCofe.AggiuntaManualeDocumento(strFileNames(i), strMsgErr, strMsgAvvisi, False) Then
               strMsg &= vbCrLf & strMsgErr & vbCrLf

               ' A single-line error gets an extra blank line so that its spacing matches that of
               ' multi-line errors.
               If strMsgErr.IndexOf(vbCrLf) = -1 Then
                  strMsg &= vbCrLf
               End If


               If strMsgAvvisi <> "" Then
                  strMsg &= vbCrLf & "AVVISI:" & vbCrLf & strMsgAvvisi & vbCrLf
               End If

               strMsg &= "IMPORTAZIONE NON RIUSCITA" & vbCrLf

               If strCartellaScartati <> "" Then
                  ' The target is the folder plus the bare file name, e.g. input C:\in\a.xml with
                  ' rejected folder D:\ko gives D:\ko\a.xml. An existing file with that name is
                  ' deleted first because File.Move throws when the destination exists.
                  strFileSpostamento = strCartellaScartati & "\" & Path.GetFileName(strFileNames(i))
                  If File.Exists(strFileSpostamento) Then File.Delete(strFileSpostamento)
                  File.Move(strFileNames(i), strFileSpostamento)
               End If

            Else
               If strMsgAvvisi <> "" Then
                  strMsg &= vbCrLf & "AVVISI:" & vbCrLf & strMsgAvvisi & vbCrLf
               End If

               strMsg &= "IMPORTAZIONE RIUSCITA" & vbCrLf

               If strCartellaElaborati <> "" Then
                  ' Same move-with-overwrite as the rejected case, but into the processed folder.
                  strFileSpostamento = strCartellaElaborati & "\" & Path.GetFileName(strFileNames(i))
                  If File.Exists(strFileSpostamento) Then File.Delete(strFileSpostamento)
                  File.Move(strFileNames(i), strFileSpostamento)
               End If


            End If

            Catch exFile As Exception
               ' Import or move exceptions land here; if the move failed, the file stays in its
               ' source folder and is still listed in the log.
               strMsg &= exFile.Message & vbCrLf
            End Try

            ' Two blank lines separate one file's entry from the next.
            strMsg &= vbCrLf & vbCrLf

         Next


         Return True

      Catch ex As Exception
         ' An exception outside a single file's import replaces the whole accumulated log with the
         ' exception message.
         strMsg = ex.Message
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Validates the form, takes the current grid row, checks its state and manual number, lets the
   ''' user pick an XML file, and hands path and row to oCleCofe.AggiuntaManualeNotifica, then
   ''' refreshes with ApriConsole. Each abandon point returns False.
   ''' </summary>
   Public Overridable Function AggiuntaManualeNotifica() As Boolean
      '----------------------------------------------
      ' Recupera notifica
      '----------------------------------------------
      Dim strPath As String
      Dim sfd As NTSOpenFileDialog = New NTSOpenFileDialog
      Dim drRow As DataRow = Nothing

      Try
         If Not ValidazioniPreAzioni() Then
            Return False
         End If

         drRow = grvCofa.NTSGetCurrentDataRow
         If drRow Is Nothing Then
            Return False
         End If

         ' Case-insensitive comparison, so "imp" and "IMP" are both rejected; rows in any other
         ' state can receive a notification.
         If NTSCStr(drRow.Item("xx_stato")).ToLower = "IMP".ToLower Then
            oApp.MsgBoxInfo("Non è possibile aggiungere notifiche manuali in quanto la fattura non è stata ancora archiviata in BusinessFile")
            Return False
         End If

         ' A blank or whitespace-only manual invoice number triggers a confirmation that defaults
         ' to Yes.
         If NTSCStr(drRow.Item("hh_num_fatt_manuale")).Trim = "" Then
            If oApp.MsgBoxInfoYesNo_DefYes("La fattura non è stata archiviata in modo manuale, si desidera lo stesso procedere?") = Windows.Forms.DialogResult.No Then
               Return False
            End If
         End If

         '=====================================================================================
         sfd.Title = "Scegli notifica fattura elettronica"
         sfd.Filter = "Notifica fattura elettronica|*.xml"
         sfd.oMenu = oMenu

         If sfd.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Return False
         End If

         strPath = sfd.FileName

         ' The wait cursor is restored in Finally on every exit path, including the early Returns.
         Cursor = Cursors.WaitCursor

         If Not oCleCofe.AggiuntaManualeNotifica(strPath, drRow) Then
            Return False
         End If

         ApriConsole()

         oApp.MsgBoxInfo("Operazione completata")

      Catch ex As Exception
         GestErr(ex, Me, "")
      Finally
         If sfd IsNot Nothing Then
            sfd.Dispose()
         End If
         sfd = Nothing

         ' Restores the cursor after either the dialog was disposed or an error was reported.
         Cursor = Cursors.Default
      End Try
   End Function

   ''' <summary>
   ''' Loads the documents of the year typed in edAnno into a temporary DataSet, so the form's
   ''' dsCofe and its grid are not touched. It keeps only the header rows with state ARC and passes
   ''' them to oCleCofe.LetturaStatoDocEasy. It returns True when there is nothing to update or the
   ''' reading succeeds, and False when loading or reading fails.
   ''' </summary>
   Public Overridable Function AggiornamentoMassivoStatiDocEasy() As Boolean
      '----------------------------------------------
      ' Read massiva stati
      '----------------------------------------------

      Dim rows() As DataRow = Nothing

      Dim dataSetTmp As New DataSet


      Try
         Cursor = Cursors.WaitCursor

         lblStatoAzione.Text = "Aggiornamento massivo stati DocEasy in corso ..."

         ' Besides the year, the bounds passed are wide constants (0 to 999999999, 01/01/1900 to
         ' 31/12/2099) and wildcard strings; how each positional argument filters is decided
         ' inside LoadDati.
         If Not oCleCofe.LoadDati(NTSCInt(edAnno.Text), "%", " ", "Z", 0, 999999999, 0, 999999999, _
                                  NTSCDate("01/01/1900"), NTSCDate("31/12/2099"), "$$$".ToString, _
                                  "", "", "", "%%%%".ToString, _
                                  dataSetTmp) Then
            Return False
         End If

         ' Filter expression on the TESTA table built with CStrSQL around the state code; an empty
         ' result ends the method with True after an info message.
         rows = dataSetTmp.Tables(TESTA).Select("xx_stato=" & CStrSQL("ARC"))
         If rows.Length = 0 Then
            oApp.MsgBoxInfo("Nessun sono presenti documenti da aggiornare")
            Return True
         End If

         If Not oCleCofe.LetturaStatoDocEasy(rows) Then Return False

         oApp.MsgBoxInfo("Operazione completata")
         Return True

      Catch ex As Exception
         GestErr(ex, Me, "")
      Finally
         Cursor = Cursors.Default
      End Try
   End Function





   '--------------------------------------------------------------------------------------
   Public Overridable Sub ViewInfo()
      ' "0" is what the message shows for any value GetDbVer does not set.
      Dim strVerDat As String = "0"
      Dim strVerStr As String = "0"

      Try
         oCleCofe.GetDbVer(strVerDat, strVerStr)

         ' Shows the assembly's product version and the two database values joined as "data /
         ' structure" on separate lines.
         oApp.MsgBoxInfo("Versione Programma: " & Me.ProductVersion.ToString & vbCrLf & "Versione Database: " & strVerDat.ToString.Trim & " / " & strVerStr.ToString & vbCrLf)
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   '-----------------------------------------------------------------------------------------
   Public Overridable Sub tlbInfo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInfo.ItemClick
      Try
         ViewInfo()
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   '--------------------------------------------------------------------------------------
   Public Overridable Sub ApriDatiOrdine()
      ' ValidazioniOperazioniSingoloDocumento is relied on to fill drRow with the current row,
      ' since the row is used right after it returns True.
      Dim drRow As DataRow = Nothing        '-- Riga corrente gridcontrol
      Dim oMyPar As CLE__CLDP = New CLE__CLDP
      Dim frmDettCig As FRMDETTCIG = Nothing

      Try
         If Not ValidazioniOperazioniSingoloDocumento(drRow) Then
            Exit Sub
         End If

         ' Case-sensitive check: only rows in state exactly "IMP" may have order data edited, the
         ' opposite of the rule in AggiuntaManualeNotifica.
         If NTSCStr(drRow.Item("xx_stato")) <> "IMP" Then
            oApp.MsgBoxErr("Lo stato del documento non consente la modifica dati")
            Exit Sub
         End If

         ' The row's general-data id is placed on the shared entity before the dialog opens, so
         ' FRMDETTCIG receives it through InitEntity.
         oCleCofe.idBusRifPerInsCig = NTSCInt(drRow.Item("hh_Id_DatiGenerali"))

         frmDettCig = NTSNewFormModal("FRMDETTCIG")
         frmDettCig.Init(oMenu, oMyPar, DittaCorrente, Nothing)
         frmDettCig.InitEntity(oCleCofe)
         frmDettCig.ShowDialog()

         ' The dialog returns the line count in oMyPar.strPar1. It is written to the grid row and
         ' the change is accepted on TESTA, so the edit is not left as a pending change.
         drRow.Item("xx_righe_Cig") = NTSCInt(oMyPar.strPar1)

         dsCofe.Tables(TESTA).AcceptChanges()

      Catch ex As Exception
         GestErr(ex, Me, "")
      Finally
         ' The dialog is disposed even when validation exits early or an error occurs, with
         ' frmDettCig possibly still Nothing.
         DisposeFormSecondaria(frmDettCig)
      End Try
   End Sub
   '-----------------------------------------------------------------------------------------
   Public Overridable Sub tlbDatiCig_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDatiCig.ItemClick
      Try
         ApriDatiOrdine()
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   '-----------------------------------------------------------------------------------------------
   Public Overridable Sub Zoom()
      ' Opens the customer lookup for whichever range field, edDaConto or edAConto, has focus. The
      ' lookup is restricted to type "C" and mastro 0. Any other focused control falls back to the
      ' standard zoom.
      Dim oMyPar As CLE__CLDP = New CLE__CLDP

      Try
         If edDaConto.Focused Then
            SetFastZoom(edDaConto.Text, oMyPar)
            NTSZOOM.strIn = edDaConto.Text
            oMyPar.bVisGriglia = True
            oMyPar.bTipoProposto = True
            oMyPar.nMastro = 0
            oMyPar.strTipo = "C"
            NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oMyPar)
            ' The field is written through NTSTextDB only when the lookup returned a different
            ' code, so cancelling leaves it untouched.
            If NTSZOOM.strIn <> edDaConto.Text Then
               edDaConto.NTSTextDB = NTSZOOM.strIn
            End If
         ElseIf edAConto.Focused Then
            SetFastZoom(edAConto.Text, oMyPar)
            NTSZOOM.strIn = edAConto.Text
            oMyPar.bVisGriglia = True
            oMyPar.bTipoProposto = True
            oMyPar.nMastro = 0
            oMyPar.strTipo = "C"
            NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oMyPar)
            If NTSZOOM.strIn <> edAConto.Text Then
               edAConto.NTSTextDB = NTSZOOM.strIn
            End If
         Else
            NTSCallStandardZoom()
         End If
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   '-----------------------------------------------------------------------------------------------
   Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
      Try
         Zoom()
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   '-----------------------------------------------------------------------------------------------
   Public Overridable Sub NavigazioneDocumentale()
      ' Opens document navigation for the current row by building a fixed-width,
      ' semicolon-separated parameter string from the row's type, year, series, number, account
      ' and document date.
      Dim strRkTipo As String = "" 'il record potrebbe non esistere ancora quindi non ho idrecord
      Dim nRkAnno As Integer = 0
      Dim strRkSerie As String = ""
      Dim nRkNumero As Integer = 0
      Dim strRunPar As String = ""
      Dim nRkConto As Integer = 0
      Dim dtStart As DateTime = New DateTime(1900, 1, 1)

      Try
         If grvCofa.NTSGetCurrentDataRow Is Nothing Then
            Exit Sub
         End If

         strRkTipo = NTSCStr(grvCofa.NTSGetCurrentDataRow("hh_tipork"))
         nRkAnno = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_anno"))
         strRkSerie = NTSCStr(grvCofa.NTSGetCurrentDataRow("hh_serie"))
         nRkNumero = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_numdoc"))
         nRkConto = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_xxconto"))
         dtStart = NTSCDate(grvCofa.NTSGetCurrentDataRow("hh_xxdatdoc"))


         ' These document types are refused with a translated message before any child program is
         ' started.
         If strRkTipo = "F" Or strRkTipo = "I" Or strRkTipo = "P" Or strRkTipo = "S" Or strRkTipo = "T" Or strRkTipo = "U" Or strRkTipo = "Z" Then
            oApp.MsgBoxInfo(oApp.Tr(Me, 128776115501182000, "Funzione non disponibile per questo tipo di documento"))
            Exit Sub
         End If

         ' Series is padded to at least one character, and number and account are zero-filled and
         ' cut to their last 9 digits. Type A, empty series, number 15, account 1001 gives
         ' "APRI;A;<year>; ;000000015;000001001;" then the date right-aligned to 10 chars, fixed
         ' zero fields, and a final "4" for types D, K, £ and ( or "2" otherwise.
         strRunPar = "APRI;" & strRkTipo & ";" & nRkAnno.ToString & ";" & strRkSerie.PadRight(1) _
                             & ";" & Microsoft.VisualBasic.Right(NTSCInt(nRkNumero.ToString).ToString.PadLeft(9, "0"c), 9) _
                             & ";" & Microsoft.VisualBasic.Right(nRkConto.ToString.PadLeft(9, "0"c), 9) _
                             & ";" & Microsoft.VisualBasic.Right("          " & dtStart.ToString("dd/MM/yyyy"), 10) & ";000000000;0000;0000; ;000000000;0000;" _
                             & IIf(strRkTipo = "D" Or strRkTipo = "K" Or strRkTipo = "£" Or strRkTipo = "(", "4", "2").ToString

         oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, "", "", Nothing, strRunPar, True, True)
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   '-----------------------------------------------------------------------------------------------
   Public Overridable Sub tlbNavigazioneDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazioneDoc.ItemClick
      Try
         NavigazioneDocumentale()
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   '--------------------------------------------------------------------------------------
   Public Overridable Sub ApriDocumento()
      ' Unlike the navigation string, the document string has no padding:
      ' "APRI;tipo;anno;serie;numero", e.g. "APRI;A;<year>;;15".
      Dim strRkTipo As String = ""
      Dim nRkAnno As Integer = 0
      Dim strRkSerie As String = ""
      Dim nRkNumero As Integer = 0
      Dim strRunPar As String
      Dim oMyPar As CLE__CLDP = New CLE__CLDP

      Try
         If grvCofa.NTSGetCurrentDataRow Is Nothing Then
            Exit Sub
         End If

         strRkTipo = NTSCStr(grvCofa.NTSGetCurrentDataRow("hh_tipork"))
         nRkAnno = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_anno"))
         strRkSerie = NTSCStr(grvCofa.NTSGetCurrentDataRow("hh_serie"))
         nRkNumero = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_numdoc"))

         strRunPar = "APRI;" & strRkTipo & ";" & nRkAnno & ";" & strRkSerie _
                             & ";" & nRkNumero

         ' Types D, £ and P open BSVEFDIN; every other type opens BSVEBOLL. Both get the same
         ' parameter string and oMyPar.
         If strRkTipo <> "D" And strRkTipo <> "£" And strRkTipo <> "P" Then
            oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", "", DittaCorrente, "", "", oMyPar, strRunPar, True, True)
         Else
            oMenu.RunChild("BSVEFDIN", "CLSVEFDIN", "", DittaCorrente, "", "", oMyPar, strRunPar, True, True)
         End If

      Catch ex As Exception
         ' Errors here go through GestError with the application's error info and log file rather
         ' than GestErr.
         GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
   '-----------------------------------------------------------------------------------------------
   Public Overridable Sub tlbApriDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDoc.ItemClick
      Try
         ApriDocumento()
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   '--------------------------------------------------------------------------------------
   Public Overridable Sub ApriAnagraficaCliente()
      Dim strRunPar As String = ""
      Dim nCodCli As Integer = 0
      Try
         If grvCofa.NTSGetCurrentDataRow Is Nothing Then
            Exit Sub
         End If

         ' The row's account is used as the customer code, giving a parameter like "APRI;C;1001".
         nCodCli = NTSCInt(grvCofa.NTSGetCurrentDataRow("hh_xxconto"))

         strRunPar = "APRI;C;" & nCodCli.ToString
         oMenu.RunChild("SytaVan", "FRM__CLIE", "", DittaCorrente, "", "BN__CLIE", Nothing, strRunPar, False, True)
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   '-----------------------------------------------------------------------------------------------
   Public Overridable Sub tlbApriAnagraficaCli_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriAnagraficaCli.ItemClick
      Try
         ApriAnagraficaCliente()
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   ''' <summary>
   ''' Opens the signature-device dialog on the shared entity. The dialog reports success by setting
   ''' oMyPar.bPar1, and only then does this return True.
   ''' </summary>
   Public Overridable Function LoginDispositivoFirma() As Boolean
      Dim frmFirma As FRMFIRMA = Nothing
      Dim oMyPar As CLE__CLDP = New CLE__CLDP
      Try
         frmFirma = NTSNewFormModal("FRMFIRMA")

         frmFirma.Init(oMenu, oMyPar, Me.DittaCorrente, Nothing)
         frmFirma.InitEntity(oCleCofe)
         frmFirma.ShowDialog()

         If Not oMyPar.bPar1 Then
            Return False
         End If


         Return True
      Catch ex As Exception
         GestErr(ex, Me, "")
      Finally
         ' Runs after both returns, so the dialog is disposed whether login succeeded or not.
         DisposeFormSecondaria(frmFirma)
      End Try
   End Function

   ''' <summary>
   ''' Before ImportaDocumenti runs, a new empty id list replaces any earlier one on the entity, and
   ''' the grid colour type is reset to "OK".
   ''' </summary>
   Public Overridable Sub tlbImporta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImporta.ItemClick
      Try
         '------------------------------
         ' Inizializza struttura dei
         ' documenti selezionati
         '------------------------------
         oCleCofe.l_idDatiGenerali = New System.Collections.Generic.List(Of Integer)

         strGrvCofaBackColorType = "OK"

         ImportaDocumenti()


      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

   ''' <summary>
   ''' Lets the user pick a folder, confirms the file count, imports every file in it through
   ''' ImportFiles, then saves the accumulated log to a text file and shows it.
   ''' </summary>
   Public Overridable Function AggiuntaManualeDocumentoPath() As Boolean
      '----------------------------------------------
      ' Importa documento
      '----------------------------------------------
      Dim strFiles() As String
      Dim strMsg As String = ""

      Dim strPath As String = ""

      Try
         '##############################################################

         Dim folderDlg As New FolderBrowserDialog

         Try
            folderDlg.ShowNewFolderButton = True
            folderDlg.Description = ""
            ' The dialog result is not checked; an empty selected path is caught by the blank-path
            ' test and ends the method.
            folderDlg.ShowDialog()

            strPath = folderDlg.SelectedPath.Trim

         Catch ex As Exception
            Return False
         Finally
            folderDlg.Dispose()
         End Try

         If strPath.Trim = "" Then
            Return False
         End If

         ' Only files directly inside the folder are taken, with no extension filter, so every
         ' file there is passed to the import.
         strFiles = System.IO.Directory.GetFiles(strPath)

         If strFiles.Length = 0 Then
            Return False
         End If

         Cursor = Cursors.WaitCursor

         ' Confirmation defaults to No; the count shown is the number of files found in the
         ' folder.
         If oApp.MsgBoxInfoYesNo_DefNo("Sono stati selezionati " + strFiles.Length.ToString + " file da importare. Procedere?") = Windows.Forms.DialogResult.No Then
            Return False
         End If

         Cursor = Cursors.WaitCursor

         lblStatoAzione.Text = "Importazione in corso di " & strFiles.Length & " files..."

         ' Log header with assembly version, operation title, start time and chosen path;
         ' ImportFiles then appends one entry per file to this same string.
         strMsg = "===========================================================" & vbCrLf
         strMsg &= " BNQQCOFE versioe " & Me.GetType.Assembly.GetName.Version.ToString & vbCrLf
         strMsg &= " IMPORTAZIONE FATTURE ATTIVE DA PATH" & vbCrLf
         strMsg &= " Operazione avviata il " & DateTime.Now.ToShortDateString & " " & DateTime.Now.ToShortTimeString & vbCrLf
         strMsg &= "===========================================================" & vbCrLf & vbCrLf
         strMsg &= " PATH: " & strPath & vbCrLf & vbCrLf

         ' The Boolean result is not used. If ImportFiles fails outside a single file, strMsg
         ' holds only the exception message and the footer below is still appended.
         ImportFiles(strFiles, strMsg)

         lblStatoAzione.Text = "Lavorazione completata"

         strMsg &= vbCrLf & vbCrLf & "===========================================================" & vbCrLf
         strMsg &= " Operazione terminata il " & DateTime.Now.ToShortDateString & " " & DateTime.Now.ToShortTimeString & vbCrLf
         strMsg &= "===========================================================" & vbCrLf

         If strMsg.Trim <> "" Then
            ' The log is written to a fixed file name under oApp.AscDir, so each run overwrites
            ' the previous log.
            Dim strFileCompleto As String = Path.Combine(oApp.AscDir, "ImportFattElettrAttivePath.txt")
            File.WriteAllText(strFileCompleto, strMsg)

            ' In SBC mode the file is shown through IS_ShowFileOnSbc; otherwise Process.Start
            ' opens it with the program associated with .txt.
            If oCleCofe.IsSbc Then
               IS_ShowFileOnSbc(strFileCompleto)
            Else
               Process.Start(strFileCompleto)
            End If

         End If

         ApriConsole()

      Catch ex As Exception
         GestErr(ex, Me, "")
      Finally
         Cursor = Cursors.Default
      End Try
   End Function

#Region " Gestione evidenziazione documenti selezionati nella griglia "


   ''' <summary>
   ''' The select-all, deselect-all and clear-filters buttons only call SelezionaRighe or
   ''' PulisciFiltri, each with its own error handling.
   ''' </summary>
   Public Overridable Sub tlbSelezTutto_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezTutto.ItemClick
      Try
         SelezionaRighe(True)
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   Public Overridable Sub tlbDeselezTutto_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDeselezTutto.ItemClick
      Try
         SelezionaRighe(False)
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
   Public Overridable Sub tlbPulisciFiltri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPulisciFiltri.ItemClick
      Try
         PulisciFiltri()
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub

#End Region

   ''' <summary>
   ''' While the entity's realignment flag is set, the user is first offered the mass state refresh.
   ''' On Yes only that refresh and ApriConsole run, and EseguiAzioni is not called in this click;
   ''' on No the actions run without the refresh.
   ''' </summary>
   Public Overridable Sub tlbAzioniDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAzioniDoc.ItemClick
      Try
         If oCleCofe.bEffettuaRiletturaStatiDocEasy Then
            If oApp.MsgBoxInfoYesNo_DefYes("Prima di proseguire è necessario eseguire l'allineamento completo degli stati DocEasy" & vbCrLf & _
                                    "Questa operazione verrà eseguita una tantum e potrebbe richiedere alcuni minuti, procedere?") = DialogResult.Yes Then

               ' The realignment is marked as done only when the mass update succeeded, including
               ' when no ARC rows were found.
               If AggiornamentoMassivoStatiDocEasy() Then
                  oCleCofe.SetAggiornamentoEseguito()
               End If

               ApriConsole()
            Else
               EseguiAzioni()
            End If
         Else
            EseguiAzioni()
         End If
      Catch ex As Exception
         GestErr(ex, Me, "")
      End Try
   End Sub
End Class
