' Connects CRM offers, leads and opportunities to the document archive reached through the
' inherited Test_BusinessFile, objSdk and archive helpers. For offers, it prints the current
' offer's reports to PDF files and returns their paths. For leads and opportunities, each toolbar
' or save/delete entry point follows the same order: check the module flags, then call the
' matching TestEventi guard (archive available and record already saved), then build a
' ClsBusSalvataggio key list, then pass it to an inherited operation such as InserimentoDaSdk,
' VisualizzazioneDaSdk, CancellaDati, AggiornaDati or the automatic-folder pair
' FascicolazioneAutomaticaPossibile/EseguiFascicolazioneAutomatica. Key lists are read from row 0
' of the entity's shared dataset or from passed values, and the lead's associated customer is
' looked up through ocldHhBusF. Exceptions go to GestException, so the Boolean functions then
' return their default False.
Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns True with listaPDF holding the generated file paths. The array always ends with one
    ''' unfilled slot: it starts at one element, and each success grows it by one and writes into
    ''' the slot before the last. After two PDFs the length is 3, indexes 0 and 1 hold paths and
    ''' index 2 is Nothing. It returns False when the multireport form would be needed without a
    ''' calling form, when ReportPEInit yields nothing, or on an exception. In each of those cases
    ''' listaPDF keeps whatever was already added.
    ''' </summary>
    Public Overridable Function CRM_Offerte_GeneraPDF(ByRef listaPDF() As String) As Boolean
        Dim strWhere As String = ""
        Dim strDefaultReportFolder = ""
        Dim vListaPE = Nothing
        Dim nInd As Integer, nIndImpost As Integer
        Dim isRegDef As String = "Bscrgsof.rpt"
        Dim strFileName As String = ""
        Dim objEntity As CLECRGSOF = Nothing
        Dim oMenu As CLE__MENU = Nothing
        Dim strBaseName As String = "Bscrgsof"
        Dim bVisualizzaMultireport As Boolean = False

        Try
            ReDim listaPDF(0)

            objEntity = CType(Me.Entity, CLECRGSOF)
            oMenu = CType(oApp.oMenu, CLE__MENU)

            ' Picks the report folder from TESTA row 0. Any et_valuta other than the text "0"
            ' selects Reports3 whatever et_scorpo holds. Otherwise et_scorpo equal to "S"
            ' (compared case-insensitively) selects Reports2, and anything else selects Reports1.
            If objEntity.dsShared.Tables("TESTA").Rows(0)("et_valuta").ToString() <> "0" Then
                strDefaultReportFolder = "Reports3"
            Else
                If objEntity.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString().ToUpper() = "S" Then
                    strDefaultReportFolder = "Reports2"
                Else
                    strDefaultReportFolder = "Reports1"
                End If
            End If

            ' Runs the entity's pre-print query and clears bRistampato before the report job is
            ' created, so both are in place when ReportPEInit runs.
            objEntity.RunQueryBeforePrint("BSCRGSOF")
            objEntity.bRistampato = False
            ' Builds a record-selection formula in {table.field} syntax that narrows movoff to the
            ' current company and to the document's year, number, series, type and version,
            ' excluding rows whose mo_stasino is 'N'. Year, number and version are inserted
            ' without quotes, so they must be numeric text. Company, series and type are wrapped
            ' in single quotes.
            strWhere = "{movoff.codditt} = '" & _
                        CType(objEntity, CLE__BASN).strDittaCorrente & _
                        "' And {movoff.mo_anno} = " & _
                        objEntity.dsShared.Tables("TESTA").Rows(0)("et_anno").ToString() & " AND {movoff.mo_numord} = " & _
                        objEntity.dsShared.Tables("TESTA").Rows(0)("et_numdoc").ToString() & " AND {movoff.mo_serie} = '" & _
                        objEntity.dsShared.Tables("TESTA").Rows(0)("et_serie").ToString() & "' AND {movoff.mo_tipork} = '" & _
                        objEntity.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString() & "' AND {movoff.mo_vers} = " & _
                        objEntity.dsShared.Tables("TESTA").Rows(0)("et_vers").ToString() & " AND {movoff.mo_stasino} <> 'N'"

            ' The suffix is applied before the multireport check and ReportPEInit, so both use the
            ' same base name.
            If ocldHhBusF.UsaRamoReportPers(strBaseName & "_BF") Then
                'gestione report personalizzato
                strBaseName &= "_BF"
            End If

            bVisualizzaMultireport = VisualizzaFormMultireport(strBaseName, CLN__STD.NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("et_tipork")))

            ' Stops before any report job is created, because the multireport form needs a parent
            ' form and this path cannot show it otherwise.
            If bVisualizzaMultireport And Me.FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione offerte CRM in quanto è presente " & _
                             "l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If

            ' The force-no-view flag is the inverse of the multireport choice. It is restored
            ' right after ReportPEInit, and again in Finally so that an exception inside
            ' ReportPEInit does not leave it set.
            oMenu.oCrpe.NTSPROJECT_bForceNoViewFormMultireport = Not bVisualizzaMultireport

            ' ReportPEInit returns a two-dimensional array with one column per report. The loop
            ' below uses row 0 as the report handle, row 2 as the name of a customised selection
            ' formula, and rows 3 to 12 as further customised formulas.
            vListaPE = oMenu.ReportPEInit( _
                CType(objEntity, CLE__BASN).strDittaCorrente, _
                Me.FormChiamante, strBaseName, strDefaultReportFolder, _
                objEntity.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString(), 0, 0, _
                isRegDef, False, "Stampa Offerte", False)

            RestoreDefaultForceNoViewFormMultireport()

            If vListaPE Is Nothing Then
                Return False
            Else
                ' Columns are read from index 1, so column 0 of the returned array is never used.
                For nInd = 1 To UBound(vListaPE, 2)
                    ' The name is compared case-insensitively. A report whose row-2 entry is
                    ' exactly Userep1SelectionFormula still gets strWhere below.
                    If Not vListaPE.GetValue(2, nInd) Is Nothing AndAlso _
                        vListaPE.GetValue(2, nInd) <> "" AndAlso _
                        DirectCast(vListaPE.GetValue(2, nInd), String).ToLower() <> "userep1selectionformula" Then
                        ' Esiste una formula personalizzata tramite Prestit02, ma non è impostata proprio su Userep1SelectionFormula.
                        ' Ho già avvisato che non è stato possibile impostare niente, quindi mi posso limitare ad ignorare il report da stampare.
                        GestMessaggi("MSG_INFO", False, _
                                     "Nella gestione offerte CRM c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                        Continue For
                    End If

                    ' Applies the offer filter to this report's handle, so each exported PDF
                    ' contains only the current document.
                    oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(vListaPE.GetValue(0, nInd)), strWhere)

                    ' Unlike the row-2 case, a non-blank custom formula here only produces an info
                    ' message and the report is still exported. One message is shown per non-blank
                    ' entry, so a single report can raise up to ten. Trim of a Nothing value gives
                    ' an empty string, so missing entries count as blank.
                    For nIndImpost = 3 To 12
                        If Trim(CType(vListaPE.GetValue(nIndImpost, nInd), String)) <> "" Then
                            GestMessaggi("MSG_INFO", False, _
                                         "Nella gestione offerte CRM c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                        End If
                    Next

                    ' A zero handle means there is no job to export, so that column is skipped.
                    If CLN__STD.NTSCInt((vListaPE.GetValue(0, nInd))) <> 0 Then
                        ' Files are named by column index, for example BNCRGSOF_2.pdf for column
                        ' 2. Any leftover file is deleted first, so the existence check after
                        ' export reflects only this run.
                        strFileName = IO.Path.Combine(oApp.AscDir, "BNCRGSOF_" & nInd & ".pdf")
                        If IO.File.Exists(strFileName) Then IO.File.Delete(strFileName)
                        ' ReportbPDF is raised only around this export sequence: set the target
                        ' file, run the job, close it. Finally resets it too, in case one of these
                        ' calls throws.
                        oMenu.ReportbPDF = True
                        oMenu.ReportPDF(CLN__STD.NTSCInt((vListaPE.GetValue(0, nInd))), strFileName)
                        oMenu.ReportPEVaiPDF(CLN__STD.NTSCInt((vListaPE.GetValue(0, nInd))))
                        oMenu.ReportPEClosePDF(CLN__STD.NTSCInt((vListaPE.GetValue(0, nInd))))
                        oMenu.ReportbPDF = False

                        ' A path is added only if the export actually produced the file; a missing
                        ' file is skipped without a message.
                        If My.Computer.FileSystem.FileExists(strFileName) Then
                            ReDim Preserve listaPDF(UBound(listaPDF) + 1)
                            listaPDF(UBound(listaPDF) - 1) = strFileName
                        End If
                    End If
                Next
            End If

            ' True is returned even when no PDF was produced, for example when every report was
            ' skipped; listaPDF then holds just its single empty slot.
            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            Me.RestoreDefaultForceNoViewFormMultireport()
            If Not oMenu Is Nothing Then oMenu.ReportbPDF = False
        End Try
    End Function

#Region " CRM - Lead "

    ''' <summary>
    ''' Requires both the integration and archiving modules. The non-short-circuit Or evaluates both
    ''' properties. Keys are built with bPerLettura False, which always triggers the customer lookup
    ''' before the lead is inserted into the archive.
    ''' </summary>
    Public Overridable Sub CRM_Leads_ArchiviazioneDaToolbar()
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLECRLEAD = Nothing

        Try
            objEntity = CType(Me.Entity, CLECRLEAD)

            If Not Me.IsModuloIntegrazioneAbilitato Or _
                Not Me.IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Leads_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            If Not CRM_Leads_CreaArrayValoriChiavi(False, informazioniSalvataggio) Then
                '3023_10
                Exit Sub
            End If

            InserimentoDaSdk("CRM_LEADS", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds read-mode keys, asks whether automatic filing is allowed (showing the reason only if
    ''' bVisMsgFascicolazioneNonAmmessa is True), then performs it. bTemporaneo is passed through
    ''' unchanged. The filled informazioniFascicolazione is returned ByRef so callers can open the
    ''' folder. This method does not call the saved-record guard itself; only the toolbar caller
    ''' does.
    ''' </summary>
    Public Overridable Function CRM_Leads_FascicolazioneAutomatica(ByVal bTemporaneo As Boolean,
                                                                     ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio,
                                                                     ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            If Not CRM_Leads_CreaArrayValoriChiavi(True, informazioniFascicolazione) Then
                Return False
            End If

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, _
                                                      "CRM_LEADS", _
                                                      "", "*", "*", bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            If Not EseguiFascicolazioneAutomatica("CRM_LEADS", "", bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Needs only the integration module, not the archiving one. It passes True for the message
    ''' flag so the user sees why filing was refused, and it opens the folder only after filing
    ''' succeeds.
    ''' </summary>
    Public Overridable Sub CRM_Leads_VisualizzaFascicoloAutomaticoDaToolbar()
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLECRLEAD = Nothing

        Try
            objEntity = CType(Me.Entity, CLECRLEAD)

            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Leads_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            If Not CRM_Leads_FascicolazioneAutomatica(False, informazioniFascicolazione, True) Then
                Exit Sub
            End If

            VisualizzaFascicoloAutomatico("CRM_LEADS", informazioniFascicolazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses read-mode keys, so the customer lookup runs only when le_coddest is 0. Only the
    ''' integration module is required.
    ''' </summary>
    Public Overridable Sub CRM_Leads_VisualizzazioneDaToolbar()
        Dim informazioniVisualizzazione As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLECRLEAD = Nothing

        Try
            objEntity = CType(Me.Entity, CLECRLEAD)

            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Leads_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            If Not CRM_Leads_CreaArrayValoriChiavi(True, informazioniVisualizzazione) Then
                '3023_10
                Exit Sub
            End If

            VisualizzazioneDaSdk("CRM_LEADS", "", "*", "*", informazioniVisualizzazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The caption joins le_descr1 and le_descr2 with no separator, so "ABC" and "Group" give
    ''' "Lead: ABCGroup". An override of CRM_Leads_IntegraStringaBarcode can change the caption or
    ''' return False to cancel. The barcode content itself comes from objSdk using only le_codlead,
    ''' and its error text is shown before exiting.
    ''' </summary>
    Public Overridable Sub CRM_Leads_StampaBarcodeDaToolbar()
        Dim strBarcodeData As String = ""
        Dim strInfo As String = ""
        Dim strErrore As String = ""
        Dim objEntity As CLECRLEAD = Nothing

        Try
            objEntity = CType(Me.Entity, CLECRLEAD)

            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Leads_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            strInfo = "Lead: " & _
                CLN__STD.NTSCStr(objEntity.dsShared.Tables("LEADS").Rows(0)("le_descr1")) & _
                CLN__STD.NTSCStr(objEntity.dsShared.Tables("LEADS").Rows(0)("le_descr2"))

            If Not Me.CRM_Leads_IntegraStringaBarcode(objEntity, strInfo) Then
                Exit Sub
            End If


            If Not objSdk.CosruisciStringaPerBarcode_CRM_Leads(CLN__STD.NTSCInt(objEntity.dsShared.Tables("LEADS").Rows(0)("le_codlead")), strBarcodeData, strErrore) Then
                GestMessaggi("", True, strErrore)
                Exit Sub
            End If

            StampaBarcode(False, strBarcodeData, "", strInfo)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Extension point for derived classes: this version leaves strInfoBarcode unchanged and
    ''' returns True. An override may extend the caption through the ByRef argument or return False
    ''' to stop the barcode print.
    ''' </summary>
    Public Overridable Function CRM_Leads_IntegraStringaBarcode(ByVal objEntity As CLECRLEAD, ByRef strInfoBarcode As String) As Boolean
        Try

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Non-interactive save hook. It runs automatic filing with bTemporaneo False and no refusal
    ''' message, and it ignores the result, so a failed filing does not interrupt the save.
    ''' </summary>
    Public Overridable Sub CRM_Leads_Salva()
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me.IsModuloIntegrazioneAbilitato Or _
                Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            Me.CRM_Leads_FascicolazioneAutomatica(False, informazioniSalvataggio, False)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds read-mode keys from the current dataset row and asks the archive to delete the data
    ''' linked to them. It checks the non-interactive archiving flag instead of the interactive one.
    ''' </summary>
    Public Overridable Sub CRM_Leads_Cancellazione()
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me.IsModuloIntegrazioneAbilitato Or _
                Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not CRM_Leads_CreaArrayValoriChiavi(True, informazioniSalvataggio) Then
                Exit Sub
            End If

            CancellaDati("CRM_LEADS", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False, after a message, for a lead that has not yet been saved, because the keys
    ''' need its stored code. It also returns False when the archive test fails or an exception
    ''' occurs.
    ''' </summary>
    Public Overridable Function CRM_Leads_TestEventiBusinessFilePossibili() As Boolean
        Try
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            If CType(Me.Entity, CLECRLEAD).bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il lead")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' A fresh ClsBusSalvataggio is assigned only after Test_BusinessFile passes. If that test
    ''' fails, the caller's variable is left as it was; after any later failure the caller holds an
    ''' empty object. A missing LEADS table makes the Tables lookup return Nothing, so the Rows
    ''' access throws and the method returns False through the Catch.
    ''' </summary>
    Public Overridable Function CRM_Leads_CreaArrayValoriChiavi(ByVal bPerLettura As Boolean, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim objEntity As CLECRLEAD = Nothing
        Dim strCodditt As String = ""
        Dim nCodLead As Integer = 0
        Dim nCodCliente As Integer = 0

        Try
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            objEntity = CType(Me.Entity, CLECRLEAD)

            If objEntity.dsShared Is Nothing OrElse _
                objEntity.dsShared.Tables.Count = 0 OrElse _
                objEntity.dsShared.Tables("LEADS").Rows.Count = 0 Then
                Return False
            End If

            strCodditt = CLN__STD.NTSCStr(objEntity.dsShared.Tables("LEADS").Rows(0)("codditt"))
            nCodLead = CLN__STD.NTSCInt(objEntity.dsShared.Tables("LEADS").Rows(0)("le_codlead"))

            ' The customer is looked up when keys are built for writing, or when le_coddest is 0.
            ' For a read with le_coddest 5 no lookup happens and nCodCliente stays 0 in the keys.
            If Not bPerLettura Or _
                CLN__STD.NTSCInt(objEntity.dsShared.Tables("LEADS").Rows(0)("le_coddest")) = 0 Then
                If Not Me.ocldHhBusF.Lead_GetClienteAssociato(strCodditt, nCodLead, nCodCliente) Then
                    Return False
                End If
            End If

            ' The shared CLEHHCRAR routine fills ListaInfoSalvataggio from the database name,
            ' company, lead code and customer code; its failure aborts the build.
            If Not CLEHHCRAR.CRM_Leads_CreazioneChiaviSalvataggio( _
                CType(oApp.Db, CLA__DBAS).Nome, strCodditt, nCodLead, nCodCliente, _
                informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

#Region " CRM - Opportunità "

    ''' <summary>
    ''' Checks that OPPORTUN has a row before building keys, because the key builder is handed
    ''' Rows(0) directly. The empty and zero arguments are placeholders that the builder overwrites
    ''' from that row.
    ''' </summary>
    Public Overridable Sub CRM_Opportunita_ArchiviazioneDaToolbar()
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLECROPPO = Nothing

        Try
            objEntity = CType(Me.Entity, CLECROPPO)

            If Not Me.IsModuloIntegrazioneAbilitato Or _
                Not Me.IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Opportunita_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            If objEntity.dsShared Is Nothing OrElse _
                objEntity.dsShared.Tables.Count = 0 OrElse _
                objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then
                Exit Sub
            End If

            If Not CRM_Opportunita_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, 0, "", objEntity.dsShared.Tables("OPPORTUN").Rows(0)) Then
                Exit Sub
            End If

            InserimentoDaSdk("CRM_OPPORT", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as archiving, but only the integration module is required and the keys are passed
    ''' to the view operation.
    ''' </summary>
    Public Overridable Sub CRM_Opportunita_VisualizzazioneDaToolbar()
        Dim informazioniVisualizzazione As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLECROPPO = Nothing

        Try
            objEntity = CType(Me.Entity, CLECROPPO)

            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Opportunita_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            If objEntity.dsShared Is Nothing OrElse _
                objEntity.dsShared.Tables.Count = 0 OrElse _
                objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then
                Exit Sub
            End If

            If Not CRM_Opportunita_CreaArrayValoriChiavi(informazioniVisualizzazione, False, "", 0, 0, "", objEntity.dsShared.Tables("OPPORTUN").Rows(0)) Then
                Exit Sub
            End If

            VisualizzazioneDaSdk("CRM_OPPORT", "", "*", "*", informazioniVisualizzazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The caption keeps the literal double colon: op_codoppo 42 gives "Opportunità num: : 42".
    ''' Barcode data is built by objSdk from op_codoppo alone.
    ''' </summary>
    Public Overridable Sub CRM_Opportunita_StampaBarcodeDaToolbar()
        Dim strBarcodeData As String = ""
        Dim strInfo As String = ""
        Dim strErrore As String = ""
        Dim objEntity As CLECROPPO = Nothing

        Try
            objEntity = CType(Me.Entity, CLECROPPO)

            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Opportunita_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            strInfo = "Opportunità num: : " & _
                CLN__STD.NTSCStr(objEntity.dsShared.Tables("OPPORTUN").Rows(0)("op_codoppo"))

            If Not Me.CRM_Opportunita_IntegraStringaBarcode(objEntity, strInfo) Then
                Exit Sub
            End If


            If Not objSdk.CosruisciStringaPerBarcode_CRM_Opportunita(CLN__STD.NTSCInt(objEntity.dsShared.Tables("OPPORTUN").Rows(0)("op_codoppo")), strBarcodeData, strErrore) Then
                GestMessaggi("", True, strErrore)
                Exit Sub
            End If

            StampaBarcode(False, strBarcodeData, "", strInfo)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Extension point for derived classes: this version leaves the caption unchanged and returns
    ''' True. An override may extend strInfoBarcode or return False to cancel the print.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_IntegraStringaBarcode(ByVal objEntity As CLECROPPO, ByRef strInfoBarcode As String) As Boolean
        Try

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Keys come from the passed values and no DataRow is used, so this does not depend on the
    ''' entity's dataset. It also skips the saved-record guard and goes straight to the archive
    ''' delete.
    ''' </summary>
    Public Overridable Sub CRM_Opportunita_Cancellazione(ByVal codditt As String, _
                                           ByVal codOpportunita As Integer, _
                                           ByVal codLead As Integer, _
                                           ByVal codArticolo As String)
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me.IsModuloIntegrazioneAbilitato Or _
                Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not CRM_Opportunita_CreaArrayValoriChiavi(informazioniSalvataggio, True, codditt, codOpportunita, codLead, codArticolo, Nothing) Then
                Exit Sub
            End If

            CancellaDati("CRM_OPPORT", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For a new opportunity it does nothing and returns True. For an existing one it disables the
    ''' SDK's document/folder checks, builds keys from row 0, runs automatic filing, and only then
    ''' updates the archive. A filing failure skips AggiornaDati. Finally re-enables the checks on
    ''' every exit, including the early returns placed after the disable call.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_Salvataggio(ByVal bNew As Boolean) As Boolean
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLECROPPO = Nothing

        Try
            If Not bNew Then
                objEntity = CType(Me.Entity, CLECROPPO)

                If Not Me.IsModuloIntegrazioneAbilitato Or _
                    Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                    Return False
                End If

                ' Disabled before the dataset check, so the Finally re-enable also covers the
                ' early return just below.
                objSdk.SetDisabilitaControlliDocFascicoli(True)

                If objEntity.dsShared Is Nothing OrElse _
                    objEntity.dsShared.Tables.Count = 0 OrElse _
                    objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then
                    Return False
                End If

                If Not CRM_Opportunita_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, 0, "", objEntity.dsShared.Tables("OPPORTUN").Rows(0)) Then
                    Return False
                End If

                '3023_1
                'spostata "prima" dell'archiviazione da archiviare come allegato!
                If Not CRM_Opportunita_FascicolazioneAutomatica(objEntity.dsShared.Tables("OPPORTUN").Rows(0)("codditt").ToString,
                                                              CInt(objEntity.dsShared.Tables("OPPORTUN").Rows(0)("op_codoppo")), False, informazioniFascicolazione, False) Then
                    Return False
                End If

                ' Runs only after filing has succeeded, so the folder already exists when the
                ' archive is updated.
                AggiornaDati("CRM_OPPORT", informazioniSalvataggio)
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            If Not Me.objSdk Is Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rejects an opportunity that has not been saved yet, showing a message. Exceptions return
    ''' False.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_TestEventiBusinessFilePossibili() As Boolean
        Try
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            If CType(Me.Entity, CLECROPPO).bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'opportunità")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' When bValoriPassatiDaFuori is False, drCorrente is required, and its codditt, op_codoppo,
    ''' op_codlead and op_codart overwrite the passed arguments. Unlike the lead version, the
    ''' customer lookup through op_codlead always runs. The new ClsBusSalvataggio is assigned before
    ''' the row check, so even a False result leaves the caller with an empty object.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, _
                                                                    ByVal bValoriPassatiDaFuori As Boolean, _
                                                                    ByVal codditt As String, _
                                                                    ByVal codOpportunita As Integer, _
                                                                    ByVal codLead As Integer, _
                                                                    ByVal codArticolo As String, _
                                                                    Optional ByVal drCorrente As DataRow = Nothing) As Boolean
        Dim nCodCliente As Integer = 0

        Try
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            If Not bValoriPassatiDaFuori Then
                If drCorrente Is Nothing Then
                    Return False
                End If

                codditt = CLN__STD.NTSCStr(drCorrente("codditt"))
                codOpportunita = CLN__STD.NTSCInt(drCorrente("op_codoppo"))
                codLead = CLN__STD.NTSCInt(drCorrente("op_codlead"))
                codArticolo = CLN__STD.NTSCStr(drCorrente("op_codart"))
            End If

            If Not Me.ocldHhBusF.Lead_GetClienteAssociato(codditt, codLead, nCodCliente) Then
                Return False
            End If

            If Not CLEHHCRAR.CRM_Opportunita_CreazioneChiaviSalvataggio( _
                CType(oApp.Db, CLA__DBAS).Nome, codditt, codOpportunita, codLead, codArticolo, nCodCliente, _
                informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Requires both modules, unlike the lead folder view, which needs only integration. CInt on
    ''' codOpp throws for non-numeric text, and that exception ends up in GestException.
    ''' </summary>
    Public Overridable Sub CRM_Opportunita_FascicoloAutomaticoDaToolbar(ByVal codditt As String, ByVal codOpp As String)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me.IsModuloIntegrazioneAbilitato Or _
                Not Me.IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not CRM_Opportunita_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            If Not CRM_Opportunita_FascicolazioneAutomatica(codditt, CInt(codOpp), False, informazioniFascicolazione, True) Then
                Exit Sub
            End If

            VisualizzaFascicoloAutomatico("CRM_OPPORT", informazioniFascicolazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Always starts from a new ClsBusSalvataggio. Its list is replaced by the ByRef call below,
    ''' which works whether ListaInfoSalvataggio is a field or a property because VB copies a ByRef
    ''' property argument back. Empty strings are passed where the lead version passes "*".
    ''' </summary>
    Public Overridable Function CRM_Opportunita_FascicolazioneAutomatica(ByVal codditt As String,
                                                                     ByVal codOppo As Integer,
                                                                     ByVal bTemporaneo As Boolean,
                                                                     ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio,
                                                                     ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            informazioniFascicolazione = New Utility.ClsBusSalvataggio
            If Not Me.CRM_Opportunita_CreaArrayValoriChiaviPerFascicolazioneAutomatica( _
                codditt, codOppo,
                informazioniFascicolazione.ListaInfoSalvataggio) Then
                Return False
            End If

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, _
                                                      "CRM_OPPORT", _
                                                      "", "", "", bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            If Not EseguiFascicolazioneAutomatica("CRM_OPPORT", "", bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Produces exactly one principal entry on table opportun, keyed by database name, company and
    ''' opportunity code; codOppo 42 becomes "42". Lead, article and customer, which the save keys
    ''' include, are left out. Any list the caller passed in is replaced, not extended.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(ByVal codditt As String, _
                                                                                               ByVal codOppo As Integer, _
                                                                                               ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Try
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

            Dim objInfSalva As Utility.ClsInfoSalvataggio = New Utility.ClsInfoSalvataggio
            objInfSalva.bPrincipale = True
            objInfSalva.TabellaGestionale = "opportun"
            objInfSalva.ListCampiValore = New Dictionary(Of String, String)
            objInfSalva.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
            objInfSalva.ListCampiValore.Add("codditt", codditt)
            objInfSalva.ListCampiValore.Add("op_codoppo", CStr(codOppo))


            listaInformazioniFascicolazione.Add(objInfSalva)

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region
End Class
