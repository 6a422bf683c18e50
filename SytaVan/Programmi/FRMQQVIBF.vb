' Implements a document viewer form that lists stored documents by category, previews the current
' one and shows its attribute values beside it. Init creates and initialises the entity object,
' and the Load and ActivatedFirst events then fill the category combo and the document list. Every
' navigation or filter action asks the entity to move its current document, then calls
' AggiornaVisualizzatore to redraw the preview, the attribute labels, the counters and the status
' icons. The bRefreshCombo and bRefreshEd flags stop programmatic updates of the combo and the
' number box from starting a reload themselves.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports DevExpress.XtraEditors
Imports GestoreFramework
Imports System.Drawing
Imports DevExpress.XtraBars
Imports System.Linq
Imports System.IO
Imports Utility
Imports Utility.ClsStrutture


Partial Public Class FRMQQVIBF
    Inherits FRM__CHIL

    ''' <summary>
    ''' Entity object that holds the document list, the current document (oDocCorrente) and the
    ''' position counters that every display method reads.
    ''' </summary>
    Public oCleVibf As CLEQQVIBF
    ''' <summary>
    ''' Call parameters passed to Init; ActivatedFirst reads ctlPar1 and ctlPar2 from it.
    ''' </summary>
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Size threshold in KB above which ControlloGrandezzaFile asks for confirmation before opening
    ''' a file.
    ''' </summary>
    Public C_MAXFILESIZEKB As Integer = 1000

    ''' <summary>
    ''' While False, CaricaDocumenti does nothing; CaricaComboCategoria clears it so that binding
    ''' the combo does not trigger a reload, and LoadSdk sets it again.
    ''' </summary>
    Public bRefreshCombo As Boolean = True
    ''' <summary>
    ''' Cleared by VisualizzaValoriToolbar while it writes edNumeroDoc, so that the write does not
    ''' navigate again through edNumeroDoc_EditValueChanged.
    ''' </summary>
    Public bRefreshEd As Boolean = True
    Public bSdk As Boolean = False
    ''' <summary>
    ''' Keys are the document codes used to limit the category combo; the dictionary is also handed
    ''' to the entity in ActivatedFirst.
    ''' </summary>
    Public dicListaDocumentiSDK As Dictionary(Of Integer, List(Of Integer)) = Nothing
    ''' <summary>
    ''' Filters of the current category, rebuilt by CaricaDocumenti and passed to the filter dialog
    ''' as the current filters.
    ''' </summary>
    Public lstFiltriDocCorrente As New List(Of ClsFiltroGenerico)

    Public nimgW As Integer
    Public nimgH As Integer
    Public dProp As Decimal
    ''' <summary>
    ''' Category whose attribute labels are on pnAttributes; 0 means none has been shown yet, so the
    ''' first document never clears the panel.
    ''' </summary>
    Public iIDCategoriaCorrente As Integer = 0

    ''' <summary>
    ''' Set by GetNomeControllo in VisualizzaDati and read by CreaNtsLabelValue, so the two calls
    ''' must keep that order for each attribute.
    ''' </summary>
    Protected strNomeControllo As String = ""
    ''' <summary>
    ''' Y position in pixels for the next attribute row; starts at 15 and RimuoviTuttiControlli
    ''' resets it to the same value.
    ''' </summary>
    Protected iDistanzaY As Integer = 15
    Protected iTotPaginePdf As Integer = 0
    ''' <summary>
    ''' Zero-based index of the preview page; the page label adds 1 when it shows it.
    ''' </summary>
    Protected iPaginaPdf As Short = 0
    ''' <summary>
    ''' Holds the stream behind the shown preview, because an Image built with Image.FromStream
    ''' needs its stream open for as long as the image is used.
    ''' </summary>
    Private msAnteprima As Stream = Nothing

    ''' <summary>
    ''' Returns False when the entity cannot be created or its Init fails, and the caller should
    ''' then not show the form.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An explicit company code takes precedence; otherwise the application's current one is
        ' used.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = "" ' LasciarLo senò spara l'errore di tipo di documento nullo cioè a -1
        InitializeComponent()
        ' Set after InitializeComponent so the designer size becomes the smallest size the user
        ' can shrink the form to.
        Me.MinimumSize = Me.Size

        Dim sMsgErr As String = ""
        Dim oObjEnt As Object = Nothing
        ' Creates the entity from the two named assemblies; sMsgErr receives the reason on failure
        ' and is shown to the user.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQVIBF", "BEQQVIBF", oObjEnt, sMsgErr) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128265803653608595L, "ERRORE in fase di creazione Entity:" & CrLf & "|" & sMsgErr & "|"))
            Init = False
        Else
            'Casto l'oggetto istanziato al tipo dell'Entity:
            oCleVibf = CType(oObjEnt, CLEQQVIBF)
            ' The handler is attached before the entity's Init runs, so events raised during Init
            ' already reach the form.
            AddHandler oCleVibf.RemoteEvent, AddressOf GestisciEventiEntity
            If Not oCleVibf.Init(oApp, oScript, oMenu.oCleComm) Then
                Init = False
            Else
                Init = True
            End If
        End If
    End Function


    ''' <summary>
    ''' Brackets the setup with InitControlsBeginEndInit(False) and (True) so the controls are
    ''' configured inside one initialisation block.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try

            'Assegno le immagini ai controlli
            Try
                Me.tlbScaricaFile.GlyphPath = oApp.ChildImageDir & "\NTSP_ViewText.png"
                Me.tlbFiltro.GlyphPath = oApp.ChildImageDir & "\Add_filter.png"
                Me.tlbFiltroAnnulla.GlyphPath = oApp.ChildImageDir & "\Del_filter.png"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\Exit.png"
            Catch ex As Exception

            End Try
            'Assegno i tooltip ai controlli
            tlbMain.NTSSetToolTip()

            cbCategoria.NTSSetParam("Categoria")
            edNumeroDoc.NTSSetParam(oMenu, "Da numero pagina", "0", 9, 0, 999999999)

            ' Lets a script hook adjust the controls after the standard setup has finished.
            NTSScriptExec("InitControls", Me)
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Sets up the controls, then closes the form if the entity's business-file setup or the
    ''' component check fails; document loading is left to ActivatedFirst.
    ''' </summary>
    Public Overridable Sub FRMQQVIBF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            InitControls()

            Me.lbNumMassDoc.ForeColor = Color.Black
            Me.lbPagPdfVisualizzata.ForeColor = Color.Black

            Me.pnlToolbarPdf.Visible = False

            ' Attribute labels and thumbnails are added at run time and can extend past the
            ' visible area, so both panels scroll.
            Me.pnAttributes.AutoScroll = True
            Me.pnThumbnail.AutoScroll = True

            Me.GctlSetRoules()

            If Not oCleVibf.Init_BusinessFile() Then
                Me.Close()
                Exit Sub
            End If

            If Not VerificaComponentiBf() Then
                Me.Close()
                Exit Sub
            End If

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' First runs the entity's database update (its error and update counts are not used here),
    ''' then checks this assembly's name and version. Returns False only when the check returns True
    ''' and also sets bBlocca; a check that returns False does not block the form.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim iErrori As Integer = 0
        Dim iAggiornamenti As Integer = 0
        Dim strNomeAssembly As String = GetType(FRMQQVIBF).Assembly.GetName().Name
        Dim strVersione As String = GetType(FRMQQVIBF).Assembly.GetName().Version.ToString()
        Dim strMessaggio As String = ""
        oCleVibf.AggiornaDatabaseBusiness(iErrori, iAggiornamenti)
        Dim bBlocca As Boolean
        If oCleVibf.VerificaVersioneDll(strNomeAssembly, strVersione, strMessaggio, bBlocca) AndAlso bBlocca Then
            VerificaComponentiBf = False
        Else
            VerificaComponentiBf = True
        End If
    End Function

    ''' <summary>
    ''' Reads the document-code dictionary from ctlPar1 and the flag from ctlPar2, hands both to the
    ''' entity, then loads. They must be set before LoadSdk, because the category combo is built
    ''' from the dictionary keys. A wrong type in ctlPar1 throws and is reported by GestError.
    ''' </summary>
    Public Overridable Sub FRMQQVIBF_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Try
            Me.Cursor = Cursors.WaitCursor
            If oCallParams IsNot Nothing AndAlso oCallParams.ctlPar1 IsNot Nothing Then
                dicListaDocumentiSDK = CType(oCallParams.ctlPar1, Dictionary(Of Integer, List(Of Integer)))
                bSdk = CBool(oCallParams.ctlPar2)
            End If

            oCleVibf.bSdk = bSdk
            oCleVibf.dicListaDocumentiSDK = Me.dicListaDocumentiSDK

            LoadSdk()

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub FRMQQVIBF_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' The preview is generated at the size of picAnteprima, so after a resize the current page is
    ''' rendered again at the new size.
    ''' </summary>
    Private Sub FRMQQVIBF_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.CaricaAnteprima(iPaginaPdf)
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Each navigation button lets the entity move its current document, then redraws everything
    ''' from that new position.
    ''' </summary>
    Public Overridable Sub cmdPrimoDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimoDoc.Click
        oCleVibf.VisualizzaPrimoDoc()
        AggiornaVisualizzatore()
    End Sub

    Public Overridable Sub cmdPrecDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrecDoc.Click
        oCleVibf.VisualizzaDocPrecedente()
        AggiornaVisualizzatore()
    End Sub

    Public Overridable Sub cmdSuccDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSuccDoc.Click
        Try
            oCleVibf.VisualizzaDocSuccessivo()
            AggiornaVisualizzatore()
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdUltimoDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimoDoc.Click
        oCleVibf.VisualizzaUltimoDoc()
        AggiornaVisualizzatore()
    End Sub

    ''' <summary>
    ''' Typing a number jumps to that document; when bRefreshEd is False the change came from
    ''' VisualizzaValoriToolbar and is skipped, and the flag is then set back to True.
    ''' </summary>
    Public Overridable Sub edNumeroDoc_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edNumeroDoc.EditValueChanged
        Try
            If oCleVibf IsNot Nothing AndAlso bRefreshEd = True Then
                oCleVibf.VisualizzaDocDaText(edNumeroDoc.Text)
                AggiornaVisualizzatore()
            End If
            bRefreshEd = True
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdPrimaPag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimaPag.Click
        CaricaAnteprima(0)
    End Sub

    Public Overridable Sub cmdPaginaPrec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPaginaPrec.Click
        ' With iPaginaPdf at 0 the button does nothing, so the index never goes below the first
        ' page.
        If iPaginaPdf - 1 >= 0 Then
            CaricaAnteprima(CShort(iPaginaPdf - 1))
        End If
    End Sub

    Public Overridable Sub cmdPaginaSucc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPaginaSucc.Click
        ' Example: with 5 pages and iPaginaPdf at 4, 4 + 1 is not below 5, so the last page stays
        ' shown.
        If iPaginaPdf + 1 < iTotPaginePdf Then
            CaricaAnteprima(CShort(iPaginaPdf + 1))
        End If
    End Sub

    Public Overridable Sub cmdUltimaPag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimaPag.Click
        ' For a single-page file iTotPaginePdf - 1 is 0, which fails the test, so nothing is
        ' reloaded.
        If iTotPaginePdf - 1 > 0 Then
            CaricaAnteprima(CShort(iTotPaginePdf - 1))
        End If
    End Sub

    ''' <summary>
    ''' Reloads the list for the newly chosen category; CaricaDocumenti ignores this while the combo
    ''' is being bound.
    ''' </summary>
    Public Overridable Sub cbCategoria_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCategoria.SelectedIndexChanged
        Try
            CaricaDocumenti()
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Private Sub tlbFiltro_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tlbFiltro.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Try
            VisualizzaFiltroDocumenti()
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the filter reloads the plain category list, which discards the filters applied
    ''' through the dialog.
    ''' </summary>
    Private Sub tlbFiltroAnnulla_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbFiltroAnnulla.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Try
            CaricaDocumenti()
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tlbScaricaFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScaricaFile.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Try
            If oCleVibf.oDocCorrente IsNot Nothing Then
                ' The size check runs first and may ask the user; a False result leaves the file
                ' closed.
                If ControlloGrandezzaFile() Then ' verifica se si deve apre il file in dimensione forzata
                    ' The Using block keeps the impersonation active only while the file is opened
                    ' and ends it when the block exits.
                    Using New GestoreFramework.Impersonator()
                        If CLN__STD.IsBis() Then
                            Me.IS_ShowFileOnSbc(oCleVibf.oDocCorrente.PathCompletoFile, False, False, True, True)
                        Else
                            oApp.MsgBoxInfo("Non é possibile aprire il documento. La modifica del file é abilitata solo da Business File")
                        End If

                    End Using
                End If
            End If

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the combo with bRefreshCombo cleared, sets it again, and then loads the documents once
    ''' explicitly for the selected category.
    ''' </summary>
    Public Overridable Sub LoadSdk()
        Try

            CaricaComboCategoria()
            bRefreshCombo = True
            CaricaDocumenti()

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the current document, rebuilds the category filters, loads the matching list and
    ''' makes its first entry current; the viewer is redrawn even when no category is selected.
    ''' </summary>
    Public Overridable Sub CaricaDocumenti()
        Me.Cursor = Cursors.WaitCursor
        If bRefreshCombo Then
            Try
                Dim iIDCategoria As Integer = 0
                Dim iIndex As Short = -1
                lstFiltriDocCorrente = New List(Of ClsFiltroGenerico)

                oCleVibf.ScaricaDocumento()

                ' SelectedValue and SelectedIndex are both checked, so a list is loaded only when
                ' the combo has a real selection.
                If cbCategoria.SelectedValue IsNot Nothing Then
                    iIDCategoria = Convert.ToInt32(cbCategoria.SelectedValue)
                End If

                If cbCategoria.SelectedIndex <> -1 Then
                    iIndex = Convert.ToInt16(cbCategoria.SelectedIndex)
                End If

                If iIDCategoria <> -1 AndAlso iIndex <> -1 Then
                    oCleVibf.ImpostaFiltroDocumenti(iIDCategoria, lstFiltriDocCorrente)
                    oCleVibf.CaricaDocumenti(lstFiltriDocCorrente)
                    ' An empty result leaves no current document, and the redraw then shows an
                    ' empty preview and no attributes.
                    If oCleVibf.lstListaDocumenti.Count > 0 Then
                        oCleVibf.CaricaDocumento(oCleVibf.lstListaDocumenti(0).idCategoria, oCleVibf.lstListaDocumenti(0).idDocumento)
                    End If
                End If
                AggiornaVisualizzatore()

            Catch Exc As Exception
                CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Public Overridable Sub CaricaAnteprima()
        CaricaAnteprima(0)
    End Sub

    ''' <summary>
    ''' Renders one page of the current document into picAnteprima. When there is no document or its
    ''' stream is empty, img stays Nothing and the picture is cleared.
    ''' </summary>
    Public Overridable Sub CaricaAnteprima(ByVal iPagina As Short)
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim img As System.Drawing.Image = Nothing
            Dim msNuovo As Stream = Nothing
            Me.picAnteprima.Dock = DockStyle.Fill
            Me.picAnteprima.BackColor = Color.White
            Me.picAnteprima.ToolTip = String.Empty
            If oCleVibf.oDocCorrente IsNot Nothing AndAlso oCleVibf.oDocCorrente.StreamFile IsNot Nothing AndAlso oCleVibf.oDocCorrente.StreamFile.Length > 0 Then
                Dim strEstFile As String = oCleVibf.oDocCorrente.getExtensionFile()
                Dim ms As Stream = Nothing
                Dim dZoom As Double = 1.0

                ' Touch mode asks for a 1.8 times larger render; for example a 400 by 300 box
                ' requests 720 by 540 pixels.
                If oApp.InputMode = "TOUCH" Then
                    dZoom = 1.8
                End If
                ' Inizializzo il numero totale di pagine del pdf
                iTotPaginePdf = 0
                iPaginaPdf = iPagina

                Me.picAnteprima.ToolTip = String.Format("Nome file: {0}" & vbCrLf & "{1}", oCleVibf.oDocCorrente.getNomeFile(), oCleVibf.oDocCorrente.getInfoFile(False))


                ms = oCleVibf.GeneraThunbnail(oCleVibf.oDocCorrente.StreamFile, strEstFile, iPagina, CInt(picAnteprima.Width * dZoom), CInt(picAnteprima.Height * dZoom), iTotPaginePdf)

                If ms IsNot Nothing AndAlso ms.Length > 0 Then
                    img = Image.FromStream(ms)
                    VisualizzaValoriToolbarPdf()

                    ' Outside SBC the image is squeezed into the docked box; on SBC the box takes
                    ' the image's own size instead.
                    If Not CLEHHBUSF.IsSBC() Then
                        Me.picAnteprima.Dock = DockStyle.Fill
                        picAnteprima.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
                    Else
                        Me.picAnteprima.Dock = DockStyle.None
                        Me.picAnteprima.Size = New System.Drawing.Size(img.Width, img.Height)
                    End If

                Else
                    ' When no page image can be produced, a placeholder image for the file
                    ' extension is shown instead.
                    ms = oCleVibf.GeneraThumbDocNonVisualizzabile(strEstFile, Me.picAnteprima.Width, Me.picAnteprima.Height)
                    img = Image.FromStream(ms)
                End If
                msNuovo = ms
            End If

            ' The new image is assigned before the old one and its stream are disposed, so the
            ' control never holds a disposed image; the new stream is kept in msAnteprima for the
            ' life of the image.
            Dim imgPrec As System.Drawing.Image = Me.picAnteprima.Image
            Me.picAnteprima.Image = img
            If imgPrec IsNot Nothing Then imgPrec.Dispose()
            If msAnteprima IsNot Nothing Then msAnteprima.Dispose()
            msAnteprima = msNuovo

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Releases the current document, loads the list matching the dialog's filters and positions on
    ''' the given document id.
    ''' </summary>
    Public Overridable Sub ImpostaRicerca(ByVal idDocumentoCorrente As Integer, ByVal lstFiltro As List(Of Utility.ClsFiltroGenerico), ByVal bFiltroRevisione As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim newFiltro As New Utility.ClsFiltroGenerico

            oCleVibf.ScaricaDocumento()
            oCleVibf.CaricaDocumenti(lstFiltro)
            oCleVibf.VisualizzaDocFiltrato(idDocumentoCorrente)

            AggiornaVisualizzatore()
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Hides the PDF page bar first; CaricaAnteprima makes it visible again through
    ''' VisualizzaValoriToolbarPdf only for a file with more than one page.
    ''' </summary>
    Public Overridable Sub AggiornaVisualizzatore()
        Try
            Me.pnlToolbarPdf.Visible = False
            CaricaAnteprima()
            VisualizzaDati()
            VisualizzaValoriToolbar()
            VisualizzaIconeToolbarDocumento()

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the category list from the dictionary keys, or from an empty list when none were
    ''' passed.
    ''' </summary>
    Public Overridable Sub CaricaComboCategoria()
        Try
            Dim lstListaCodiciDocumento As List(Of Integer) = New List(Of Integer)
            Dim dtListaCategoriaDoc As DataTable = Nothing
            ' Cleared before DataSource is assigned, because binding can raise
            ' SelectedIndexChanged; LoadSdk sets it back afterwards.
            bRefreshCombo = False
            If dicListaDocumentiSDK IsNot Nothing Then
                lstListaCodiciDocumento = New List(Of Integer)(dicListaDocumentiSDK.Keys)
            End If
            oCleVibf.CaricaComboCategorie(lstListaCodiciDocumento, dtListaCategoriaDoc)
            cbCategoria.DataSource = dtListaCategoriaDoc
            cbCategoria.DisplayMember = "Descrizione"
            cbCategoria.ValueMember = "Codice"
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the total count as " di N" and the current position in the number box, with bRefreshEd
    ''' cleared so that writing the box does not navigate again.
    ''' </summary>
    Public Overridable Sub VisualizzaValoriToolbar()
        Try
            bRefreshEd = False

            Me.lbNumMassDoc.Text = String.Format(" di {0}", oCleVibf.iNumDocTrovati)

            Me.edNumeroDoc.Text = oCleVibf.iNumDocEdit.ToString()
            bRefreshEd = True


        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the entity to prepare the attribute values, then adds or updates one description label
    ''' and one value label per visible attribute.
    ''' </summary>
    Public Overridable Sub VisualizzaDati()
        Try
            If oCleVibf.oDocCorrente IsNot Nothing Then
                Dim lstValoriCorpo As List(Of ValoriCorpoDocumento) = oCleVibf.oDocCorrente.ValoriCorpo
                Dim iIDCategoria As Integer = 0
                iIDCategoria = oCleVibf.oDocCorrente.IdCategoria.Value
                oCleVibf.VisualizzaDati(lstValoriCorpo, iIDCategoria)

                ' A different category clears the panel, because its attributes differ; within the
                ' same category the existing labels are found by name and only their values
                ' change.
                If (iIDCategoria <> iIDCategoriaCorrente) And iIDCategoriaCorrente <> 0 Then
                    RimuoviTuttiControlli(iIDCategoria)
                End If
                iIDCategoriaCorrente = iIDCategoria

                'ora sì posso fare gli aggiornamenti
                For Each vlr As ValoriCorpoDocumento In lstValoriCorpo
                    ' Only attributes that are visible and not hidden from the user get a row.
                    If Not vlr.CorpoCat.NascondiAdUtente And vlr.CorpoCat.Visibile Then
                        'Ricavo il nome del controllo che contine il valore di |vlr|.
                        oCleVibf.GetNomeControllo(vlr.CorpoCat, strNomeControllo)
                        Me.CreaNtsLabel(vlr)
                        Me.CreaNtsLabelValue(vlr)


                        ' Each row moves the next one down by 25 pixels: the first is at Y 15, the
                        ' second at 40. The position is applied only when a label is created.
                        Me.iDistanzaY += 25

                    End If
                Next
            End If
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the description label when no control with that name exists yet; an existing label is
    ''' left as it is.
    ''' </summary>
    Public Overridable Sub CreaNtsLabel(ByVal v As ValoriCorpoDocumento)
        Try
            Dim strNomeControllo As String = oCleVibf.GetNome("lbl", v.CorpoCat)
            Dim bCreaOggetto As Boolean = True
            Dim lblDescrizione As NTSLabel = Nothing
            If Me.pnAttributes.Controls(strNomeControllo) Is Nothing Then
                Dim iLun As Integer = oCleVibf.GetLunghezzaLabel(v.CorpoCat.Descrizione, 0)
                lblDescrizione = New NTSLabel
                lblDescrizione.AutoSize = True
                lblDescrizione.Text = v.CorpoCat.Descrizione
                ' A required attribute ends with " *:", for example "Data *:", and the others end
                ' with ":".
                If v.CorpoCat.Obbligatorio Then
                    'Se è obbligatorio allora la label avrà un asterisco subito dopo la descrizione.
                    lblDescrizione.Text = lblDescrizione.Text & " *:"
                Else
                    lblDescrizione.Text = lblDescrizione.Text & ":"
                End If
                lblDescrizione.Name = strNomeControllo
                ' Descriptions sit at X 5, with a width computed by the entity from the text.
                lblDescrizione.Location = New System.Drawing.Point(5, Me.iDistanzaY)
                lblDescrizione.Size = New System.Drawing.Size(iLun, 24)
            Else
                lblDescrizione = CType(Me.pnAttributes.Controls(strNomeControllo), NTSLabel)
                bCreaOggetto = False
            End If
            If bCreaOggetto Then
                Me.pnAttributes.Controls.Add(lblDescrizione)
            End If

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the name left in strNomeControllo by GetNomeControllo; it creates the value label at X
    ''' 140 if missing, and always rewrites its text and tooltip.
    ''' </summary>
    Public Overridable Sub CreaNtsLabelValue(ByVal v As ValoriCorpoDocumento)
        Try
            Dim bCreaOggetto As Boolean = True
            Dim lblValore As NTSLabel = Nothing
            If Me.pnAttributes.Controls(strNomeControllo) Is Nothing Then
                lblValore = New NTSLabel
                lblValore.NTSDbField = ""
                lblValore.AutoSize = True
                lblValore.Name = strNomeControllo
                lblValore.Location = New System.Drawing.Point(140, Me.iDistanzaY)
                lblValore.Parent = Me.pnAttributes
            Else
                lblValore = CType(Me.pnAttributes.Controls(strNomeControllo), NTSLabel)
                bCreaOggetto = False
            End If
            lblValore.Text = v.Valore
            lblValore.Tooltip = v.Valore
            If bCreaOggetto Then
                Me.pnAttributes.Controls.Add(lblValore)
            End If
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' Empties the panel and puts the row position back to 15 so that the new category's rows start
    ''' at the top; the parameter is not used.
    ''' </summary>
    Public Overridable Sub RimuoviTuttiControlli(ByVal iIDCategoria As Integer)
        Try
            Me.pnAttributes.Controls.Clear()
            Me.iDistanzaY = 15
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Greys all status icons and restores the base lot tooltip, so a lot code appended for one
    ''' document does not carry over to the next.
    ''' </summary>
    Public Overridable Sub AzzeraIconeToolbarDocumento()
        Try

            Me.lbIconDoc_AssFasc.ForeColor = Color.LightSteelBlue
            Me.lbIconDoc_AssLotto.ForeColor = Color.LightSteelBlue
            Me.lbIconDoc_AssocMultipla.ForeColor = Color.LightSteelBlue
            Me.lbIconDoc_FattElett.ForeColor = Color.LightSteelBlue
            Me.lbIconDoc_Firmato.ForeColor = Color.LightSteelBlue
            Me.lbIconDoc_AssLotto.Tooltip = "Documento Associato ad un Lotto"

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Highlights an icon in dark blue for each property of the current document: dossier,
    ''' multi-file link, lot and signature. Only documents with an id above 0 are checked.
    ''' </summary>
    Public Overridable Sub VisualizzaIconeToolbarDocumento()
        Try

            AzzeraIconeToolbarDocumento()

            If oCleVibf.oDocCorrente IsNot Nothing Then
                If oCleVibf.oDocCorrente.IdDocumento.HasValue AndAlso Convert.ToInt32(oCleVibf.oDocCorrente.IdDocumento) > 0 Then
                    If oCleVibf.oDocCorrente.Fascicolo IsNot Nothing AndAlso oCleVibf.oDocCorrente.Fascicolo.Count > 0 Then
                        Me.lbIconDoc_AssFasc.ForeColor = Color.DarkBlue
                    End If
                    If oCleVibf.oDocCorrente.AssociazioneMultifile IsNot Nothing AndAlso oCleVibf.oDocCorrente.AssociazioneMultifile.Count > 0 Then
                        Me.lbIconDoc_AssocMultipla.ForeColor = Color.DarkBlue
                    End If
                    Dim iIDTstLotto As Integer = 0
                    ' The lot tooltip gets the lot's descriptive code when it has one, otherwise
                    ' the numeric id; for example lot 57 with no code gives " Cod. Lotto 57".
                    If oCleVibf.oDocCorrente.IsInLotto(iIDTstLotto) Then
                        Dim strCodDocLotto As String = iIDTstLotto.ToString
                        Me.lbIconDoc_AssLotto.ForeColor = Color.DarkBlue
                        Dim testataLotto As ClsASLottiTestata = ClsASLottiTestata.GetByPk(iIDTstLotto)
                        If testataLotto IsNot Nothing Then
                            If Not String.IsNullOrEmpty(testataLotto.CodDescrittivo) Then
                                strCodDocLotto = testataLotto.CodDescrittivo
                            End If
                            ' mettiamo il codice comunque se esiste 

                            Me.lbIconDoc_AssLotto.Tooltip = Me.lbIconDoc_AssLotto.Tooltip & " Cod. Lotto " & strCodDocLotto

                        End If
                    End If
                    ' Either the document flag or the signature check of the file lights the
                    ' signed icon.
                    If oCleVibf.oDocCorrente.IsFirmato Then
                        Me.lbIconDoc_Firmato.ForeColor = Color.DarkBlue
                    End If

                    If oCleVibf.oDocCorrente.IsFileFirmato(Nothing, True) Then
                        Me.lbIconDoc_Firmato.ForeColor = Color.DarkBlue
                    End If
                End If
            End If

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when the file can be opened, either because it is small or because the user
    ''' confirmed. It returns False for no document, an empty stream, a refusal or an error.
    ''' </summary>
    Public Overridable Function ControlloGrandezzaFile() As Boolean
        ControlloGrandezzaFile = False
        Try
            If oCleVibf.oDocCorrente IsNot Nothing AndAlso oCleVibf.oDocCorrente.StreamFile.Length > 0 Then
                ' Example: a 2,000,000-byte stream gives 1953, above C_MAXFILESIZEKB (1000), so
                ' the user is asked first. 500,000 bytes gives 488 and opens without asking. The
                ' limit is crossed just above 1,024,000 bytes.
                Dim lgrandezzaKB As Long = CLng(oCleVibf.oDocCorrente.StreamFile.Length / 1024)
                If lgrandezzaKB > C_MAXFILESIZEKB Then
                    ' The size is shown in MB as KB / 1024, so 1953 KB appears as 1.91; Cancel is
                    ' the default button.
                    If oApp.MsgBoxInfoOkCancel_DefCancel(String.Format("Le dimensioni del file da scaricare sono {0:0.##} MB. Procedo? ", lgrandezzaKB / 1024)) = DialogResult.OK Then
                        ControlloGrandezzaFile = True
                        Exit Function
                    Else
                        ControlloGrandezzaFile = False
                        Exit Function
                    End If
                Else
                    ControlloGrandezzaFile = True
                    Exit Function
                End If

            Else
                ControlloGrandezzaFile = False
            End If

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    ''' <summary>
    ''' The page bar appears only for files with more than one page, and the label is one-based:
    ''' iPaginaPdf 2 of 5 pages shows "3 di 5".
    ''' </summary>
    Public Overridable Sub VisualizzaValoriToolbarPdf()
        Try
            If iTotPaginePdf > 0 AndAlso iTotPaginePdf <> 1 Then
                Me.pnlToolbarPdf.Visible = True
                Me.lbPagPdfVisualizzata.Text = String.Format("{0} di {1}", iPaginaPdf + 1, iTotPaginePdf)
            End If

        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the filter dialog for the current category, passing the current filters, the
    ''' category's base filters and an extra filter. If the dialog returns a document id in dPar5
    ''' and a filter list in ctlPar5, the list is reloaded with those filters and positioned on that
    ''' document.
    ''' </summary>
    Public Overridable Sub VisualizzaFiltroDocumenti()
        Dim cldp As New CLE__CLDP
        Try
            ' Without a loaded list there is no current category, so the dialog is not opened.
            If Me.oCleVibf.lstListaDocumenti IsNot Nothing AndAlso Me.oCleVibf.lstListaDocumenti.Count > 0 Then
                Dim lstFiltro As New List(Of ClsFiltroGenerico)
                Dim precCtlFiltro As New ClsFiltroGenerico

                Me.oCleVibf.ImpostaFiltroDocumenti(Convert.ToInt32(oCleVibf.oDocCorrente.IdCategoria), lstFiltro)
                Me.oCleVibf.ImpostaFiltroAggiuntivoDocumenti(Convert.ToInt32(oCleVibf.oDocCorrente.IdCategoria), precCtlFiltro)


                cldp.dPar1 = Convert.ToDecimal(Me.oCleVibf.oDocCorrente.IdCategoria) ' categoria
                cldp.ctlPar1 = ClsStrutture.enumProvenienzaZoom.qQinternoDelleicone
                cldp.ctlPar2 = Me.lstFiltriDocCorrente
                cldp.ctlPar3 = lstFiltro
                cldp.ctlPar4 = precCtlFiltro

                Dim zm As New FRMQQFIDN

                zm.Init(oMenu, cldp, DittaCorrente)

                ' The dialog is modal, so the result fields of cldp are read only after it closes.
                zm.ShowDialog()


                ' A zero id or a missing filter list means the dialog was closed without a choice,
                ' and the current list is kept.
                If cldp.ctlPar5 IsNot Nothing AndAlso cldp.dPar5 <> 0 Then
                    Dim n_Doc As Integer = Convert.ToInt32(cldp.dPar5)
                    Dim lstCampiFiltro As List(Of ClsFiltroGenerico) = CType(cldp.ctlPar5, List(Of ClsFiltroGenerico))
                    If n_Doc <> 0 AndAlso lstCampiFiltro IsNot Nothing Then
                        ImpostaRicerca(n_Doc, lstCampiFiltro, False)
                    End If

                End If
            End If
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
End Class
