' Shows a per-rate VAT comparison between the figures the entity returns (hh_xml* columns) and
' business figures (hh_bus* columns), plus a small header grid with document number and date. Init
' must run first: it builds the controls and creates and initialises the CLEQQVEFE entity, which
' Load then uses to prepare the business file and check the database and DLL version, closing the
' form on any failure. At first activation, SetGrid reads the call parameters, merges any MOVIVA
' rows into the data from GetData, and computes the totals and the differences. The shared
' oCallParams is cleared and the data objects are disposed when the form closes.
Partial Public Class FRMQQVEFE
    Public oCallParams As CLE__CLDP
    Public oCleVefe As CLEQQVEFE
    Public dsVefe As New System.Data.DataSet
    Public dcVefe As New System.Windows.Forms.BindingSource

    ''' <summary>
    ''' The company is the Ditta argument when one is given, otherwise the application's own. The
    ''' entity is created from the BNQQVEFE/BEQQVEFE pair and cast with DirectCast, so an object of
    ''' another type throws. False from creation or from the entity's Init tells the caller not to
    ''' use the form.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        Me.InitializeComponent()
        ' This is read after InitializeComponent, so the form cannot shrink below its designed
        ' size.
        MinimumSize = Me.Size


        Dim strError As String = ""
        Dim pObj As Object = Nothing
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQVEFE", "BEQQVEFE", pObj, strError, False, "", "") Then
            oApp.MsgBoxErr("ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strError & "|")
            Return False
        Else
            oCleVefe = DirectCast(pObj, CLEQQVEFE)

            ' The handler is attached before the entity's Init, so events raised during Init
            ' already reach GestisciEventiEntity.
            AddHandler oCleVefe.RemoteEvent, AddressOf GestisciEventiEntity
            If Not oCleVefe.Init(oApp, oScript, oMenu.oCleComm, "HHNTSPJ_FEPA_Fatture", False, "", "") Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Public Overridable Sub InitControls()
        Dim dtRet As New System.Data.DataTable
        Try
            ' The inner Try lets a missing image file leave a toolbar glyph blank without skipping
            ' the tooltip and script steps below.
            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                tlbGuida.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception
            End Try

            NtsBar1.NTSSetToolTip()

            ' The script hook runs after the standard setup, so a script sees and can alter the
            ' finished controls.
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Overridable Sub FRMQQFAEP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    Public Overridable Sub FRMQQFAEP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtMastro As New System.Data.DataTable
        Dim dtmData As Date = Date.MinValue
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Order matters: controls and rules first, then the business file, then the version
            ' check. Each failure closes the form and leaves Load at once.
            InitControls()

            GctlSetRoules()

            If Not oCleVefe.Init_BusinessFile Then
                Me.Close()
                Exit Sub
            End If

            If Not VerificaComponentiBf() Then
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim intEsito As Integer = 0

        Dim intNumTabRinnovate As Integer = 0
        Dim strCurAssemblyName As String = GetType(FRMQQVEFE).Assembly.GetName.Name
        Dim strCurAssemblyVersion As String = GetType(FRMQQVEFE).Assembly.GetName.Version.ToString

        Dim strVersioneRichiesta As String = ""

        oCleVefe.AggiornaDatabaseBusiness(intEsito, intNumTabRinnovate)

        Dim bErrVersione As Boolean
        ' False is returned only when the check itself succeeds and sets bErrVersione. If
        ' VerificaVersioneDll returns False, execution falls through to True. For example, check
        ' True with bErrVersione True gives False, and check False gives True.
        If Not oCleVefe.VerificaVersioneDll(strCurAssemblyName, strCurAssemblyVersion, strVersioneRichiesta, bErrVersione) Then
        ElseIf bErrVersione Then
            Return False
        End If


        Return True
    End Function
    Public Overridable Sub SetParam(ByRef Param As CLE__CLDP)
        'SE AVETE DEI PARAMETRI DA PASSARE AL FORM ALL'ATTIVAZIONE 
        ' VALORIZZATELI QUI 
        oCallParams = Param
    End Sub
    ''' <summary>
    ''' Returns True once both grids are bound. An exception goes to GestErr, and no explicit value
    ''' is returned.
    ''' </summary>
    Public Function SetGrid() As Boolean
        Dim strNumDocBus As String = ""
        Dim dtmDataDocBus As Date = Date.MinValue
        Dim dtGridSource As New System.Data.DataTable
        Dim strNumDocXML As String = ""
        Dim dtmDataDocXML As Date
        Dim dsMessaggio As DataSet = Nothing
        Dim strNumDocBusPara As String = ""
        Dim sRegistrazioneEsistente As String = ""
        Dim rowsMOVIVA() As DataRow = Nothing

        Try
            If Not oCallParams Is Nothing Then
                If Not oCallParams Is Nothing Then
                    ' Parameters are read only for the "BNCGPRIN" caller. Otherwise every string
                    ' stays empty and rowsMOVIVA stays Nothing, so only GetData's rows are shown.
                    If oCallParams.strParam = "BNCGPRIN" Then
                        If Not oCallParams.strPar3 Is Nothing Then sRegistrazioneEsistente = oCallParams.strPar3

                        ' A zero registration flag means no MOVIVA rows are merged. Further down,
                        ' it also leaves the header grid without rows.
                        If CLN__STD.NTSCInt(sRegistrazioneEsistente) = 0 Then
                            rowsMOVIVA = Nothing
                        Else
                            If oCallParams.ctlPar1 IsNot Nothing Then
                                dsMessaggio = DirectCast(oCallParams.ctlPar1, DataSet)
                                If dsMessaggio.Tables.Contains("MOVIVA") Then
                                    ' Only rows with mi_tregiva 'A' are taken, ordered by
                                    ' mi_aliqiva.
                                    rowsMOVIVA = dsMessaggio.Tables("MOVIVA").Select("mi_tregiva='A'", "mi_aliqiva")
                                Else
                                    ' Without a MOVIVA table the flag is forced to "0". GetData
                                    ' then receives "0" and the header rows are skipped.
                                    sRegistrazioneEsistente = "0"
                                    rowsMOVIVA = Nothing
                                End If
                            End If
                        End If

                        If Not oCallParams.strPar1 Is Nothing Then strNumDocBus = oCallParams.strPar1
                        If Not oCallParams.strPar2 Is Nothing Then strNumDocBusPara = oCallParams.strPar2
                        If Not oCallParams.ctlPar2 Is Nothing Then dtmDataDocBus = CDate(oCallParams.ctlPar2)
                    End If
                End If
            End If
            ' GetData fills dtGridSource using strPar2 and the flag. False stops SetGrid before
            ' anything is bound.
            If Not oCleVefe.GetData(strNumDocBusPara, sRegistrazioneEsistente, dtGridSource) Then Return False

            Dim dRiga As System.Data.DataRow
            If Not rowsMOVIVA Is Nothing Then
                For Each rowMOVIVA As DataRow In rowsMOVIVA
                    ' The decimal rate is turned into text with the comma replaced by a dot so the
                    ' Select filter parses it. For example, 22,5 becomes "hh_aliquota =22.5".
                    Dim rowsC() As DataRow = dtGridSource.Select("hh_aliquota =" & CLN__STD.NTSCDec(rowMOVIVA("mi_aliqiva")).ToString.Replace(",", "."))
                    If rowsC.Length > 0 Then
                        ' Only the first row with that rate accumulates the amounts. For example,
                        ' hh_busimponibile 100 plus mi_imponib 50 gives 150.
                        rowsC(0)("hh_busimponibile") = CLN__STD.NTSCDec(rowsC(0)("hh_busimponibile")) + CLN__STD.NTSCDec(rowMOVIVA("mi_imponib"))
                        rowsC(0)("hh_busiva") = CLN__STD.NTSCDec(rowsC(0)("hh_busiva")) + CLN__STD.NTSCDec(rowMOVIVA("mi_importo"))
                    Else
                        ' A new rate row is added only when rate plus tax plus taxable is not
                        ' zero, and its XML side starts at 0. Rows added here are found by later
                        ' MOVIVA rows with the same rate, which then add into them.
                        If CLN__STD.NTSCDec(rowMOVIVA("mi_aliqiva")) + CLN__STD.NTSCDec(rowMOVIVA("mi_importo")) + CLN__STD.NTSCDec(rowMOVIVA("mi_imponib")) <> 0 Then
                            Dim drNuova As DataRow = dtGridSource.NewRow
                            drNuova("hh_aliquota") = CLN__STD.NTSCDec(rowMOVIVA("mi_aliqiva"))
                            drNuova("hh_aliquotaiva") = CLN__STD.NTSCStr(rowMOVIVA("mi_aliqiva")) & "%"
                            drNuova("hh_xmlimponibile") = 0
                            drNuova("hh_xmliva") = 0
                            drNuova("hh_busimponibile") = CLN__STD.NTSCDec(rowMOVIVA("mi_imponib"))
                            drNuova("hh_busiva") = CLN__STD.NTSCDec(rowMOVIVA("mi_importo"))
                            dtGridSource.Rows.Add(drNuova)
                        End If
                    End If
                Next
            End If


            Dim dblTotaleImpXML As Decimal = Decimal.Zero
            Dim dblTotaleIvaXML As Decimal = Decimal.Zero
            Dim dblTotaleImpBus As Decimal = Decimal.Zero
            Dim dblTotaleIvaBus As Decimal = Decimal.Zero
            Dim dblTotale As Decimal = Decimal.Zero
            Dim dblTotaleIva As Decimal = Decimal.Zero

            ' The XML document number and date come from the first row only.
            If dtGridSource.Rows.Count > 0 Then
                strNumDocXML = CLN__STD.NTSCStr(dtGridSource.Rows(0).Item("numDocXML"))
                dtmDataDocXML = CLN__STD.NTSCDate(dtGridSource.Rows(0).Item("dataXML"))
            End If
            For i As Integer = 0 To dtGridSource.Rows.Count - 1
                dRiga = dtGridSource.Rows(i)
                dblTotaleImpXML += CLN__STD.NTSCDec(dRiga.Item("hh_xmlimponibile"))
                dblTotaleIvaXML += CLN__STD.NTSCDec(dRiga.Item("hh_xmliva"))
                dblTotaleImpBus += CLN__STD.NTSCDec(dRiga.Item("hh_busimponibile"))
                dblTotaleIvaBus += CLN__STD.NTSCDec(dRiga.Item("hh_busiva"))
            Next

            Dim drTotali() As DataRow
            drTotali = dtGridSource.Select("hh_aliquotaiva = 'TOTALI'")

            ' Exactly one TOTALI row is overwritten. With none, or with several, a new TOTALI row
            ' is appended.
            If drTotali.Length = 1 Then
                drTotali(0).Item("hh_xmlimponibile") = dblTotaleImpXML
                drTotali(0).Item("hh_xmliva") = dblTotaleIvaXML
                drTotali(0).Item("hh_busimponibile") = dblTotaleImpBus
                drTotali(0).Item("hh_busiva") = dblTotaleIvaBus
            Else
                dRiga = dtGridSource.NewRow
                dRiga.Item("hh_aliquotaiva") = "TOTALI"
                dRiga.Item("hh_xmlimponibile") = dblTotaleImpXML
                dRiga.Item("hh_xmliva") = dblTotaleIvaXML
                dRiga.Item("hh_busimponibile") = dblTotaleImpBus
                dRiga.Item("hh_busiva") = dblTotaleIvaBus
                dtGridSource.Rows.Add(dRiga)
            End If

            grdIva.DataSource = dtGridSource
            ' Both differences are XML minus business. For example, taxable 1000 against 950 shows
            ' 50.00, formatted N2, in the hh_busimponibile footer. The "Differenze" label sits in
            ' the hh_xmliva footer.
            Dim decDifferenzaImponibile As Decimal = dblTotaleImpXML - dblTotaleImpBus
            Dim decDifferenzaImposta As Decimal = dblTotaleIvaXML - dblTotaleIvaBus

            grvIva.Columns("hh_xmliva").SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Custom, "Differenze")
            grvIva.Columns("hh_busimponibile").SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Custom, String.Format("{0:N2}", decDifferenzaImponibile))
            grvIva.Columns("hh_busiva").SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Custom, String.Format("{0:N2}", decDifferenzaImposta))
            grvIva.UpdateSummary()

            ' The header table holds three string columns, so the dates assigned below are stored
            ' as text.
            Dim tabTestata As New DataTable
            tabTestata.TableName = "Testata"
            tabTestata.Columns.Add(New DataColumn("hh_dato", Type.GetType("System.String")))
            tabTestata.Columns.Add(New DataColumn("hh_xmldato", Type.GetType("System.String")))
            tabTestata.Columns.Add(New DataColumn("hh_busdato", Type.GetType("System.String")))

            ' Header rows exist only for a nonzero registration flag: first "N. Doc", then "Data
            ' doc.".
            If CLN__STD.NTSCInt(sRegistrazioneEsistente) <> 0 Then
                Dim dRTest As DataRow = tabTestata.NewRow
                dRTest("hh_dato") = "N. Doc"
                dRTest("hh_xmldato") = strNumDocXML
                dRTest("hh_busdato") = strNumDocBus
                tabTestata.Rows.Add(dRTest)
                dRTest = tabTestata.NewRow
                dRTest("hh_dato") = "Data doc."
                dRTest("hh_xmldato") = dtmDataDocXML
                dRTest("hh_busdato") = dtmDataDocBus
                tabTestata.Rows.Add(dRTest)
            End If


            grdTestata.DataSource = tabTestata
            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Writes the given number into the hh_busdato cell of the first row of GridView1.
    ''' </summary>
    Public Function SetNumDocBus(ByVal numDocBus As String) As Boolean
        GridView1.SetRowCellValue(0, "hh_busdato", numDocBus)
    End Function
    Public Overridable Sub FRMQQFAEP_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst

        Try


            ' A batch run with startup parameters keeps the form invisible and moves it
            ' off-screen.
            If oApp.Batch And oApp.AvvioProgrammaParametri.Trim <> "" Then
                Me.Visible = False
                Me.Top = -10000
                Me.Left = -10000
            End If

            ' The grid is filled at first activation, after Load has prepared the business file
            ' and passed the version check.
            SetGrid()


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMQQFAEP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            ' The parameters are released so the closed form no longer references the caller's
            ' data.
            oCallParams = Nothing

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' Disposal sits in Finally, so it happens even if the code above fails.
            dcVefe.Dispose()
            dsVefe.Dispose()
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sending F1 gives the same help behaviour as pressing the key.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Closing here raises FormClosing, which releases the parameters and disposes the data
        ' objects.
        Me.Close()
    End Sub

End Class
