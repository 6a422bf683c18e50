' Links service contracts, CRM console items, payment schedules and bill-of-materials items to the
' document-management integration by building key sets and handing them to the SDK. It covers
' viewing, inserting, automatic filing and archiving of documents, and barcode printing. Most
' entry points follow the same order: check that the module is enabled, run a Test…Possibili
' method against the entity's shared DataSet, build a ClsBusSalvataggio key list, then call a
' …DaSdk or Esegui… helper. Functions catch exceptions through GestException and then fall
' through, so they return False.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLA__DBAS
Imports SytaVan.CLD__BASE
Imports SytaVan.CLN__SQL
Imports System.Data.SqlClient
Imports System.Linq
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports Utility
Imports System.Data.OleDb
Imports SytaVan.CLN__STR
Imports IntegrazioneSdk
Imports GestoreFramework

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Prints a barcode for the contract in the entity's shared NNCONTRAS table. The visible
    ''' caption is the CS_CONTRATTI object description plus the contract number, so description
    ''' "Contratto" and number 15 give "Contratto num. 15". The encoded barcode string itself comes
    ''' from the SDK.
    ''' </summary>
    Public Overridable Sub CS_GestContratti_StampaBarcodeDaToolbar()
        Dim strRisultatoCodificaBarcode As String = ""
        Dim objEntity As CLECSGSCO = Nothing
        Dim strInfoBarcode As String = ""
        Dim strDescTipoDocumento As String = ""
        Dim objCol As ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim strRisultato As String = ""
        Dim drCorrente As DataRow = Nothing
        Dim strNumContratto As String = ""

        Try
            objEntity = Entity

            ' Leaves silently when the integration module is off, before the entity data is read.
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            If Not objEntity.dsShared Is Nothing Then
                ' Only the first row of NNCONTRAS is used as the current contract.
                drCorrente = objEntity.dsShared.Tables("NNCONTRAS").Rows(0)
            End If

            Dim strDitta As String = NTSCStr(drCorrente("codditt"))
            strNumContratto = NTSCInt(drCorrente("nnc_numcontr"))

            ' If the object code lookup fails, the barcode is not printed; when it succeeds with
            ' an empty collection, the description stays "" and the caption starts with " num.".
            If objSdk.TrovaCodInternaOggetto("CS_CONTRATTI", "", objCol) = False Then
                Exit Sub
            End If

            If Not objCol Is Nothing AndAlso objCol.Count > 0 Then
                strDescTipoDocumento = objCol(0).DescrizioneEstesa
            End If

            strInfoBarcode = strDescTipoDocumento & " num. " & NTSCInt(strNumContratto)

            ' Extension hook: a False return stops printing before the SDK is asked to encode
            ' anything.
            If Not IntegraStringaBarcodeCS_Contratti(objEntity, strInfoBarcode) Then
                Exit Sub
            End If

            ' Only the SDK error text is shown to the user; the caption built above is used only
            ' for the printed label.
            If objSdk.CosruisciStringaPerBarcode_Cs_Contratti(strNumContratto, strRisultatoCodificaBarcode, strRisultato) = False Then
                GestMessaggi("", True, strRisultato)
                Exit Sub
            End If

            ' The encoded string and the readable caption are passed separately, so the hook's
            ' changes affect only the label text.
            StampaBarcode(False, strRisultatoCodificaBarcode, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overridable hook for changing the contract barcode caption through the ByRef argument; the
    ''' base version keeps it as built and allows printing.
    ''' </summary>
    Public Overridable Function IntegraStringaBarcodeCS_Contratti(ByVal objEntity As CLE__BASN, ByRef strInfoBarcode As String) As Boolean
        Try

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Files the contract's documents automatically under CS_CONTRATTI. Keys are built from the
    ''' row's company and contract number, and the feasibility check runs before execution. Any
    ''' False or exception returns False; the ByRef info object is always replaced first, so the
    ''' caller never sees earlier keys.
    ''' </summary>
    Public Overridable Function CS_GestContratti_FascicolazioneAutomatica(ByVal drCorrente As DataRow, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Dim strNomeDB As String = ""
        Dim strDitta As String = ""
        Dim intNumContratto As Integer = 0

        Try
            informazioniFascicolazione = New ClsBusSalvataggio 'inizializzo la collezione di oggetti che contengono le chiavi che voglio mandare in BF
            strNomeDB = oApp.Db.Nome

            strDitta = NTSCStr(drCorrente("codditt"))
            intNumContratto = NTSCInt(drCorrente("nnc_numcontr"))

            ' The key list is filled by CLEHHCRAR together with the database name, so keys
            ' identify database, company and contract.
            If CLEHHCRAR.CS_GestContratti_CreazioneChiaviFascicolazione(strNomeDB, strDitta, intNumContratto, informazioniFascicolazione.ListaInfoSalvataggio) = False Then Return False

            'prova se la fascicolazione è possibile, altrimenti messaggio (se richiesto) ed esco 
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CS_CONTRATTI", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Return False

            'Se sono qui vuol dire che la fascicolazione automatica è possibile. 
            If Not EseguiFascicolazioneAutomatica("CS_CONTRATTI", "", bTemporaneo, informazioniFascicolazione) Then Return False

            ' Reached only when key creation, the feasibility check and execution all succeed.
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Archives a PDF of the contract's latest renewal in the category returned by
    ''' ArchiviazioneAutomaticaPossibile. If the contract has no renewal, the maximum id stays 0,
    ''' nothing is generated or archived, and the result is still True.
    ''' </summary>
    Public Overridable Function CS_GestContratti_ArchiviazioneAutomatica(ByVal drCorrente As DataRow, ByVal informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim intNumIdCategoria As Integer = 0
        Dim listaPDF() As String = Nothing
        Dim strDescErrore As String = ""
        Dim intMaxIdRinnovo As Integer = 0
        Dim strCodDitta As String = ""
        Dim intNnc_numcontr As Integer = 0

        Try
            'Test presenza modulo
            If Test_BusinessFile() = False Then Return False

            ' Also fills intNumIdCategoria, which is passed through to the archiving call below.
            If Not ArchiviazioneAutomaticaPossibile("CS_CONTRATTI", "", "*", "*", intNumIdCategoria) Then Return False

            'Ottengo l'ultimo rinnovo presente
            strCodDitta = NTSCStr(drCorrente("codditt"))
            intNnc_numcontr = NTSCInt(drCorrente("nnc_numcontr"))
            ' Reads the highest renewal id for this company and contract; a failed read stops
            ' archiving.
            If Not ocldHhBusF.CS_GesContratti_GetMaxRinnovo(strCodDitta, intNnc_numcontr, intMaxIdRinnovo) Then Return False
            If intMaxIdRinnovo > 0 Then
                If Not CS_GestContratti_GeneraPDF(strCodDitta, intNnc_numcontr, intMaxIdRinnovo, listaPDF) Then Return False
                If Not EseguiArchiviazioneAutomatica("CS_CONTRATTI", "", "*", "*", informazioniSalvataggio, intNumIdCategoria, listaPDF, False, strDescErrore) Then Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Renders the contract report for one renewal to PDF files in oApp.AscDir and returns their
    ''' paths in listaPDF. The array keeps one unset slot at the end: with two PDFs it has three
    ''' slots, paths at 0 and 1 and slot 2 empty. It returns False if the multireport form cannot be
    ''' shown or no report opens.
    ''' </summary>
    Public Overridable Function CS_GestContratti_GeneraPDF(ByVal codditt As String, ByVal codContratto As Integer, ByVal idRinnovo As Integer, ByRef listaPDF() As String) As Boolean
        Dim bolRet As Boolean = False
        Dim srtSelFormula As String = ""
        Dim inti As Integer
        Dim strFilePDF As String = ""
        Dim objArray As Object = Nothing
        Dim strPath As String = ""
        Dim nomeRpt As String = "bscsgsco"
        Dim oMenu As CLE__MENU = Nothing
        Dim bMultireport As Boolean = False

        Try

            ' Starts with a single empty slot; each PDF added below grows the array by one and
            ' writes into the old last slot.
            ReDim listaPDF(0)

            oMenu = oApp.oMenu

            'Blocco il recordset principale.
            srtSelFormula = "{nncontras.codditt} = " & CStrSQL(codditt) & _
                            " And {nncontras.nnc_numcontr} = " & codContratto & _
                            " And {nnrinnovi.nnr_rinnid} = " & idRinnovo & _
                            " And {nnmovctra.nnr_rinnid} = " & idRinnovo

            ' The selection formula built above limits the header to this company and contract,
            ' and both renewals and movements to the single renewal id.
            strPath = "BSCSGSCO.RPT"

            ' Switches to the "_BF" report branch when a custom branch is configured for it.
            If ocldHhBusF.UsaRamoReportPers(nomeRpt & "_BF") Then nomeRpt = nomeRpt & "_BF"

            bMultireport = VisualizzaFormMultireport(nomeRpt, " ")
            ' With multireport enabled, a calling form is required, so archiving is refused when
            ' FormChiamante is missing.
            If bMultireport = True And FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione contratti assistenza in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If
            ' Forces the multireport form off unless it is wanted; the flag is reset right after
            ' init and again in Finally.
            oMenu.oCrpe.NTSPROJECT_bForceNoViewFormMultireport = Not bMultireport

            objArray = oMenu.ReportPEInit(oApp.Ditta, FormChiamante, nomeRpt, "Reports1", " ", 0, 0, strPath, False, "Gestione contratti di assistenza", False)

            RestoreDefaultForceNoViewFormMultireport()

            'Lancio il report normalmente
            If objArray Is Nothing Then
                ' A missing report array means no report could be initialised, so no PDF is
                ' produced.
                Return False
            End If
            ' Column 0 of the array's second dimension is skipped; each other column describes one
            ' report, with row 0 holding its handle and row 2 the name of its selection formula.
            For inti = 1 To UBound(objArray, 2)
                ' A report whose formula entry is set to anything other than
                ' userep1selectionformula has a customised formula and is only reported to the
                ' user, not rendered.
                If Not CType(objArray, Array).GetValue(2, inti) Is Nothing AndAlso CStr(CType(objArray, Array).GetValue(2, inti)).ToLower <> "userep1selectionformula" Then
                    GestMessaggi("MSG_INFO", False, "Nella contratti assistenza c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                Else
                    'Setto la selectionformula che ho recuperato alla variabile esterna che imposta la SF
                    oMenu.PESetSelectionFormula(NTSCInt(CType(objArray, Array).GetValue(0, inti)), srtSelFormula)

                    ' A handle of 0 means no open report for that column, so no PDF is attempted.
                    If NTSCInt(CType(objArray, Array).GetValue(0, inti)) <> 0 Then
                        ' The file name carries the column index, so BNCSGSCO_1.pdf and
                        ' BNCSGSCO_2.pdf do not collide.
                        strFilePDF = Path.Combine(oApp.AscDir, "BNCSGSCO_" & inti & ".pdf")
                        ' Removes any file left from an earlier run, so the existence check below
                        ' reflects only this export; File.Delete does not fail when the file is
                        ' absent.
                        File.Delete(strFilePDF)
                        ' PDF mode is enabled only around this export; Finally also clears it if
                        ' an exception occurs.
                        oMenu.ReportbPDF = True
                        oMenu.ReportPDF(NTSCInt(CType(objArray, Array).GetValue(0, inti)), strFilePDF)
                        oMenu.ReportPEVaiPDF(NTSCInt(CType(objArray, Array).GetValue(0, inti)))
                        oMenu.ReportPEClosePDF(NTSCInt(CType(objArray, Array).GetValue(0, inti)))
                        oMenu.ReportbPDF = False
                        ' Only files that were actually written are added to the list.
                        If My.Computer.FileSystem.FileExists(strFilePDF) Then
                            ReDim Preserve listaPDF(UBound(listaPDF, 1) + 1)
                            listaPDF(UBound(listaPDF, 1) - 1) = strFilePDF
                        End If
                    End If
                End If
            Next inti

            ' Set only after every report column has been processed; the early Return False paths
            ' and exceptions leave it False.
            bolRet = True

        Catch ex As Exception
            GestException(ex)
        Finally

            ' Restores the multireport default and clears PDF mode even after an exception or
            ' early return.
            RestoreDefaultForceNoViewFormMultireport()
            If Not oMenu Is Nothing Then oMenu.ReportbPDF = False

        End Try

        Return bolRet
    End Function

    ''' <summary>
    ''' Opens the document viewer for the selected CRM console item. Offers pass their document type
    ''' and series; leads, opportunities and activities use wildcard keys.
    ''' </summary>
    Public Overridable Sub ConsoleCRM_VisualizzazioneDaToolbar(ByVal oggetto As enumOggettoConsoleCRM, ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            ' Rejects a missing row or an empty list for offers, leads and opportunities.
            If Not ConsoleCRM_TestEventiBusinessFilePossibili(oggetto, drCorrente) Then Exit Sub

            ' True marks this as viewing, which lets offers include all versions when that option
            ' is set.
            If Not ConsoleCRM_CreaArrayValoriChiavi(oggetto, True, drCorrente, informazioniSalvataggio) Then Exit Sub

            Select Case oggetto
                Case enumOggettoConsoleCRM.OFFERTE
                    If Not VisualizzazioneDaSdk("CRM_OFFERTE", NTSCStr(drCorrente("td_tipork")), NTSCStr(drCorrente("td_serie")), "*", informazioniSalvataggio) Then Exit Sub
                Case enumOggettoConsoleCRM.LEAD
                    If Not VisualizzazioneDaSdk("CRM_LEADS", "", "*", "*", informazioniSalvataggio) Then Exit Sub
                Case enumOggettoConsoleCRM.OPPORTUNITA
                    If Not VisualizzazioneDaSdk("CRM_OPPORT", "", "*", "*", informazioniSalvataggio) Then Exit Sub
                Case enumOggettoConsoleCRM.ATTIVITA
                    ' Activities are the last case, so their result is not checked.
                    VisualizzazioneDaSdk("CRM_ATTIVITA", "", "*", "*", informazioniSalvataggio)
            End Select

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that document integration can run and that the list for the chosen CRM item has rows,
    ''' telling the user which item to select. Activities have no row check here.
    ''' </summary>
    Public Overridable Function ConsoleCRM_TestEventiBusinessFilePossibili(ByVal oggetto As enumOggettoConsoleCRM, ByVal drCorrente As DataRow) As Boolean
        Dim objEntity As CLECRGLEA = Nothing

        Try
            If Test_BusinessFile() = False Then Return False

            objEntity = Entity

            ' Checked after the entity is read but before any table access.
            If drCorrente Is Nothing Then Return False

            Select Case oggetto
                Case enumOggettoConsoleCRM.OFFERTE
                    If objEntity.dsShared.Tables("TESTOFF").Rows.Count = 0 Then
                        GestMessaggi("", False, "Occorre selezionare un'offerta")
                        Return False
                    End If
                Case enumOggettoConsoleCRM.LEAD
                    If objEntity.dsShared.Tables("LEADS").Rows.Count = 0 Then
                        GestMessaggi("", False, "Occorre selezionare un lead")
                        Return False
                    End If
                Case enumOggettoConsoleCRM.OPPORTUNITA
                    If objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then
                        GestMessaggi("", False, "Occorre selezionare un'opportunità")
                        Return False
                    End If
            End Select

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the document keys for the selected CRM item into a new ClsBusSalvataggio, using
    ''' fields from drCorrente with per-item column prefixes (td_, le_, op_, ca_). Returns False if
    ''' the shared DataSet is empty, the item's table has no rows, or a lookup or key build fails.
    ''' </summary>
    Public Overridable Function ConsoleCRM_CreaArrayValoriChiavi(ByVal oggetto As enumOggettoConsoleCRM, ByVal bVisualizzazione As Boolean, ByVal drCorrente As DataRow, ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim objEntity As CLECRGLEA = Nothing
        Dim dttVuota As New DataTable
        Dim bVisTutteVersioni As Boolean = True
        Dim bNonUsato As Boolean = False
        Dim bForzatura2 As Boolean = False
        Dim bForzatura3 As Boolean = False
        Dim bForzatura1 As Boolean = False
        Dim intCodCliente As Integer = 0

        Try
            If Test_BusinessFile() = False Then Return False

            ' All offer versions are shown only when the option is on and the call is for viewing;
            ' archiving always uses a single version.
            bVisTutteVersioni = bVisualizzaDocTutteVersioniOfferteCRM And bVisualizzazione

            ' Created before the checks, so the caller gets a fresh, possibly empty object even
            ' when False is returned.
            informazioniSalvataggio = New ClsBusSalvataggio

            objEntity = Entity

            ' Guards the Tables lookups below against a missing or empty DataSet.
            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 Then Return False

            Select Case oggetto
                Case enumOggettoConsoleCRM.OFFERTE
                    If objEntity.dsShared.Tables("TESTOFF").Rows.Count = 0 Then Return False

                    ' Reads the forced-view flags set for the offer form; bNonUsato takes the
                    ' outputs that are ignored.
                    If Not VisualizzazioneForzataDocAltriElementi("BSCRGSOF", bForzatura1, bForzatura2, bNonUsato, bForzatura3, bNonUsato, bNonUsato) Then Return False

                    ' The two zeros and the empty table are passed as fixed values for offer keys.
                    If Not CLEHHCRAR.CRM_Offerte_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(drCorrente("td_codditt")), NTSCStr(drCorrente("td_tipork")), _
                                                                             NTSCInt(drCorrente("td_anno")), NTSCStr(drCorrente("td_serie")), NTSCInt(drCorrente("td_numord")), _
                                                                             NTSCInt(drCorrente("td_vers")), 0, 0, dttVuota, bVisTutteVersioni, bForzatura3, bForzatura1, bForzatura2, _
                                                                             informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

                Case enumOggettoConsoleCRM.LEAD
                    If objEntity.dsShared.Tables("LEADS").Rows.Count = 0 Then Return False

                    ' Leads, opportunities and activities all resolve the customer linked to their
                    ' lead, so the keys can also point to customer documents.
                    If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(drCorrente("le_codditt")), NTSCInt(drCorrente("le_codlead")), intCodCliente) Then Return False

                    If Not CLEHHCRAR.CRM_Leads_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(drCorrente("le_codditt")), NTSCInt(drCorrente("le_codlead")), _
                                                                           intCodCliente, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

                Case enumOggettoConsoleCRM.OPPORTUNITA
                    If objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then Return False

                    If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(drCorrente("op_codditt")), NTSCInt(drCorrente("op_codlead")), intCodCliente) Then Return False

                    If Not CLEHHCRAR.CRM_Opportunita_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(drCorrente("op_codditt")), NTSCInt(drCorrente("op_codoppo")), _
                                                                                 NTSCInt(drCorrente("op_codlead")), NTSCStr(drCorrente("op_codart")), intCodCliente, _
                                                                                 informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

                ' Activities check the CRACT table, which
                ' ConsoleCRM_TestEventiBusinessFilePossibili does not validate.
                Case enumOggettoConsoleCRM.ATTIVITA
                    If objEntity.dsShared.Tables("CRACT").Rows.Count = 0 Then Return False

                    If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(drCorrente("ca_codditt")), NTSCInt(drCorrente("ca_codlead")), intCodCliente) Then Return False

                    If Not CLEHHCRAR.CRM_Attivita_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(drCorrente("ca_codditt")), NTSCInt(drCorrente("ca_codcrac")), _
                                                                              NTSCInt(drCorrente("ca_codlead")), intCodCliente, _
                                                                              informazioniSalvataggio.ListaInfoSalvataggio) Then Return False
            End Select

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens the documents of the journal registration behind the selected due date, reusing the
    ''' journal key builder with company, registration date and number.
    ''' </summary>
    Public Overridable Sub Scadenzario_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            If Not Scadenzario_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' The registration number goes through a string to an Integer; a value that does not
            ' convert raises an exception handled below.
            If Not PrimaNota_CreaArrayValoriChiavi(True, NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("sc_datreg")), CInt(NTSCStr(drCorrente("sc_numreg"))), informazioniSalvataggio) Then Exit Sub

            ' Due dates are viewed under the PARTITARIO object code, not a code of their own.
            VisualizzazioneDaSdk("PARTITARIO", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Verifies that the schedule data is loaded, has rows and that a row is selected, with a
    ''' separate message for each case.
    ''' </summary>
    Public Overridable Function Scadenzario_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean
        Dim objEntity As CLECGSCAD = Nothing

        Try
            If Test_BusinessFile() = False Then Return False

            objEntity = Entity

            If objEntity.dsShared Is Nothing Then
                GestMessaggi("", False, "Datatable dati scadenzario non valorizzato")
                Return False
            End If

            If objEntity.dsShared.Tables("SCADEN").Rows.Count = 0 Then
                GestMessaggi("", False, "Occorre selezionare una scadenza")
                Return False
            End If

            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Selezionare una scadenza")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Archives a file for a bill-of-materials item without user interaction, overwriting the
    ''' existing one, and returns errors through strErrore.
    ''' </summary>
    Public Overridable Function DistintaBase_Archiviazione(ByVal codditt As String, ByVal codArt As String, ByVal codCategoria As Long, ByVal nomeFile As String, ByRef strErrore As String) As Boolean
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Uses the non-interactive archiving flag; Or evaluates both properties before
            ' deciding.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            If Not DistintaBase_Articolo_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Return False

            ' Bill-of-materials items are filed under the ANAGRAFE_MAG object code, like item
            ' master data.
            If Not EseguiArchiviazioneAutomaticaSovrascrittura("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio, codCategoria, nomeFile, False, strErrore) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills the session and object fields of the key set, then asks the SDK to index nomeFile,
    ''' replacing an existing document. In bulk mode, errors are only returned through strErrore and
    ''' no message is shown.
    ''' </summary>
    Public Overridable Function EseguiArchiviazioneAutomaticaSovrascrittura(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal informazioniSalvataggio As ClsBusSalvataggio, ByVal codCategoria As Long, ByVal nomeFile As String, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String) As Boolean
        Try
            If IsModuloIntegrazioneAbilitato = False Then Return False

            ' These fields overwrite whatever the key builder set, so the values always come from
            ' the current user and database.
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = oApp.Db.Nome
            ' The company comes from the entity, not from any company passed to the caller.
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.Provenienza = enumTipoProvenienza.Business

            ' The category is narrowed from Long to Integer for the SDK; a value out of Integer
            ' range raises an exception.
            If Not objSdk.SDKIndicizzazioneAutomaticaSovrascrittura(informazioniSalvataggio, nomeFile, bArchiviazioneMassiva, CInt(codCategoria), strErrore) Then
                If Not bArchiviazioneMassiva Then
                    ' A generic text is supplied only when the SDK gave no error text and no error
                    ' messages are queued.
                    If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore().Count = 0 Then
                        strErrore = "Errore in fase di archiviazione automatica"
                    End If
                    GestMessaggi("", True, strErrore)
                End If
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Lets the user add a document to the bill-of-materials item interactively, after both the
    ''' integration and archiving modules are confirmed.
    ''' </summary>
    Public Overridable Sub DistintaBase_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal codArt As String)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            If Not DistintaBase_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not DistintaBase_Articolo_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            ' Interactive insertion does not use a category or file name; the SDK dialog supplies
            ' them.
            InserimentoDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item's documents without the DistintaBase_TestEventiBusinessFilePossibili check
    ''' used by the other toolbar actions.
    ''' </summary>
    Public Overridable Sub DistintaBase_Articolo_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal codArt As String)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            ' Keys come from the company and item code passed in, not from the entity.
            If Not DistintaBase_Articolo_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            VisualizzazioneDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints an item barcode: the caption text comes from the item data and the encoded string
    ''' from the SDK, both for the entity's current company.
    ''' </summary>
    Public Overridable Sub DistintaBase_StampaBarcodeDaToolbar(ByVal codArt As String)
        Dim strRisultatoCodificaBarcode As String = ""
        Dim strInfoBarcode As String = ""
        Dim objEntity As CLEDBDIBA = Nothing
        Dim strRisultato As String = ""

        Try
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub

            objEntity = Entity

            If Not DistintaBase_TestEventiBusinessFilePossibili() Then Exit Sub

            ' Fills strInfoBarcode with the item description used as the label caption.
            If Not ocldHhBusF.Articoli_GetInfoPerBarcode(objEntity.strDittaCorrente, codArt, strInfoBarcode) Then Exit Sub

            ' Extension hook that can change the caption or stop printing.
            If Not IntegraStringaBarcode(objEntity, strInfoBarcode) Then Exit Sub

            ' SDK failures show the returned message and skip printing.
            If Not objSdk.CosruisciStringaPerBarcode_Articoli(codArt, strRisultatoCodificaBarcode, strRisultato) Then
                GestMessaggi("", True, strRisultato)
                Exit Sub
            End If

            ' Same print call as for contracts, with the encoded string and caption passed
            ' separately.
            StampaBarcode(False, strRisultatoCodificaBarcode, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

End Class
