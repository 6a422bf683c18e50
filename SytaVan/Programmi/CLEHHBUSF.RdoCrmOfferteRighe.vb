' Archives, shows and deletes documents in the document archive reached through objSdk, for
' purchase requests (RDA), requests for offer (RDO) and CRM offers and their lines. Each entry
' point casts Entity to the matching entity type and checks that the integration and archiving
' modules are enabled. It then builds a ClsBusSalvataggio key list for the record and passes it to
' an SDK-level operation: insert, view, update, delete, automatic archiving or automatic folder
' creation. Automatic archiving first renders the document's reports to PDF files through the
' report engine on oApp.oMenu, then hands the file list on. The multireport flag on that engine
' and objSdk's document-folder controls are shared state, so they are set before use and reset in
' Finally blocks.
Imports System.IO

Imports SytaVan.CLN__STD



Imports System.Data.OleDb

Imports SytaVan.CLN_SIST
Imports Microsoft.VisualBasic.FileIO
Imports SytaVan.CLN__CLN
Imports Utility


Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " Controlli "

    ''' <summary>
    ''' Renders every report of the RDA currently loaded in the entity to PDF and returns the file
    ''' paths in listaPDF. The record key is read from the first row of TESTRDA, not taken as
    ''' parameters. It returns False when the multireport form is needed but no caller form exists,
    ''' when report initialisation gives nothing, or when an exception is caught, because the
    ''' function then ends without a Return. Reports with a custom selection formula are reported to
    ''' the user and left out, but they do not make the function fail.
    ''' </summary>
    Public Overridable Function RDA_GeneraPDF(ByRef listaPDF() As String) As Boolean
        Const nomeReport As String = "BSRAGRDA.RPT"
        Const nomeFormula As String = "Reports1"
        Dim strSelectionFormula As String = ""
        Dim myArray(,) As Object
        Dim myRow As Integer
        Dim pdfPath As String = ""
        Dim oRDA As CLERAGRDA = Nothing
        Dim oMenu As CLE__MENU = Nothing
        Dim ramo As String = "bsragrda"
        Dim bForzareMultireport As Boolean = False
        Try
            ' Start with a one-slot array, so the caller gets a non-null array even when no PDF is
            ' produced.
            ReDim listaPDF(0)

            ' The direct cast assumes Entity is an RDA entity whose dsShared holds a TESTRDA table
            ' with at least one row. Otherwise the cast or Rows(0) throws, and the Catch makes the
            ' function return False.
            oRDA = CType(Entity, CLERAGRDA)
            oMenu = CType(oApp.oMenu, CLE__MENU)

            ' The formula limits the report to one document: company, type, year, series and
            ' number. Text fields pass through CStrSQL and numeric fields through NTSCInt.
            strSelectionFormula = "{TESTRDA.codditt} = " & CStrSQL(oRDA.dsShared.Tables("TESTRDA").Rows(0)("codditt")) & " AND " & _
                                    "{TESTRDA.td_tipork} = " & CStrSQL(oRDA.dsShared.Tables("TESTRDA").Rows(0)("td_tipork")) & " AND " & _
                                    "{TESTRDA.td_anno} = " & NTSCInt(oRDA.dsShared.Tables("TESTRDA").Rows(0)("td_anno")) & " AND " & _
                                    "{TESTRDA.td_serie} = " & CStrSQL(oRDA.dsShared.Tables("TESTRDA").Rows(0)("td_serie")) & " AND " & _
                                    "{TESTRDA.td_numrda} = " & NTSCInt(oRDA.dsShared.Tables("TESTRDA").Rows(0)("td_numrda"))

            'gestione ramo_BF report (usato per avere un report delle offerte su BF diverso dalle offerte classiche su CRM)
            'se dovessero essere necessari altri report specifici su BF i seguenti blocchi andranno ripetuti potenziando il metodo UsaRamoReportPers
            If ocldHhBusF.UsaRamoReportPers(ramo & "_BF") Then
                ' When a custom "_BF" branch is configured, e.g. "bsragrda_BF", it replaces the
                ' standard branch for the multireport check and for report initialisation.
                ramo = ramo & "_BF"
            End If


            '******  Prima di fare il report controllo per vedere se si visualizza il multireport ******
            bForzareMultireport = VisualizzaFormMultireport(ramo, NTSCStr(oRDA.dsShared.Tables("TESTRDA").Rows(0)("td_tipork")))
            ' `And` evaluates both operands here. Both the multireport check and the caller form
            ' are required, so the method shows a warning and produces no PDF when the form is
            ' missing.
            If bForzareMultireport And FormChiamante Is Nothing Then
                'indico all'utente che per forzare la stampa di pdf da multireport è necessario avere la form chiamante
                'in questo caso se non ce l'ho semplicemente non faccio l'archiviazione automaticia ma esco
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione RDA in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If

            'x fare il report utilizzo un oggetto locale PE rilasciandolo al termine
            oMenu.oCrpe.NTSPROJECT_bForceNoViewFormMultireport = Not bForzareMultireport

            ' Returns a 2-D array with one column per report. Row 0 is read as the report handle
            ' and row 2 as the selection formula name configured for it.
            myArray = oMenu.ReportPEInit(oRDA.strDittaCorrente, _
                                    FormChiamante, _
                                    ramo, _
                                    nomeFormula, _
                                    oRDA.dsShared.Tables("TESTRDA").Rows(0)("td_tipork").ToString, _
                                    0, _
                                    0, _
                                    nomeReport, False, "Richieste di acquisto", False)
            ' The flag is restored right after initialisation so later report calls get the
            ' default. The Finally block restores it again in case ReportPEInit throws.
            Call RestoreDefaultForceNoViewFormMultireport()

            ' A null array means no report could be prepared, so nothing is rendered.
            If myArray Is Nothing Then
                Return False
            End If

            ' All columns from the lower bound of dimension 2 are visited, unlike RDO_GeneraPDF,
            ' which starts at 1.
            For myRow = LBound(myArray, 2) To UBound(myArray, 2)
                ' A column is rendered only when its formula name is empty or equals
                ' "userep1selectionformula", compared case-insensitively. Any other name means a
                ' customised formula that would not select this document, so the user is told and
                ' the column is skipped.
                If Not myArray.GetValue(2, myRow) Is Nothing AndAlso CStr(myArray.GetValue(2, myRow)).ToLower <> "userep1selectionformula" Then
                    GestMessaggi("MSG_INFO", False, "Nella gestione RDA c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                Else
                    oMenu.PESetSelectionFormula(NTSCInt(myArray.GetValue(0, myRow)), strSelectionFormula)
                    ' The handle is used as a condition, so a handle of 0 produces no PDF and any
                    ' non-zero handle does.
                    If NTSCInt(myArray.GetValue(0, myRow)) Then
                        ' Files go in oApp.AscDir with the column index in the name, e.g. column 1
                        ' gives BNRAGRDA1.pdf. Deleting an old copy first means the later
                        ' FileExists check only sees a file written by this run.
                        pdfPath = System.IO.Path.Combine(oApp.AscDir, "BNRAGRDA" & myRow & ".pdf")
                        If System.IO.File.Exists(pdfPath) Then System.IO.File.Delete(pdfPath)
                        oMenu.ReportbPDF = True
                        oMenu.ReportPDF(NTSCInt(myArray.GetValue(0, myRow)), pdfPath)
                        oMenu.ReportPEVaiPDF(NTSCInt(myArray.GetValue(0, myRow)))
                        oMenu.ReportPEClosePDF(NTSCInt(myArray.GetValue(0, myRow)))
                        oMenu.ReportbPDF = False

                        If My.Computer.FileSystem.FileExists(pdfPath) Then
                            ' Each found file grows the array by one slot and fills the slot that
                            ' was last before growing. Starting from one empty slot, two PDFs give
                            ' a 3-element array with paths at 0 and 1 and Nothing at 2, so the
                            ' final slot is always empty.
                            ReDim Preserve listaPDF(listaPDF.Length)
                            listaPDF(listaPDF.Length - 2) = pdfPath
                        End If
                    End If
                End If
            Next myRow

            ' Reaching here counts as success even if no file was produced or some columns were
            ' skipped.
            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            ' Also resets ReportbPDF so that an exception during rendering does not leave the
            ' shared menu engine in PDF mode.
            Call RestoreDefaultForceNoViewFormMultireport()
            If Not oMenu Is Nothing Then oMenu.ReportbPDF = False
        End Try
    End Function

    ''' <summary>
    ''' Opens the SDK insertion for the RDO loaded in the entity, keyed on the first row of TESTRDO
    ''' in dsTestrdoShared. The registry argument is always "*".
    ''' </summary>
    Public Overridable Sub RDO_ArchiviazioneDaToolbar()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oEntity As CLERAGSRO = Nothing
        Try
            oEntity = CType(Entity, CLERAGSRO)

            ' Interactive archiving needs both the integration module and the interactive
            ' archiving module. If either is off, nothing happens.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub
            ' Builds the key list first. If that fails (archive unreachable or key creation
            ' refused), the insertion is not attempted.
            If Not RDO_CreaArrayValoriChiavi(NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("codditt")), _
                                             NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork")), _
                                             NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie")), _
                                             NTSCInt(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoanno")), _
                                             NTSCInt(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdonum")), _
                                             informazioniSalvataggio) Then
                Exit Sub
            End If
            ' The keys built above tell the SDK which document the inserted files belong to.
            InserimentoDaSdk("RDO", _
                            NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork")), _
                            NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie")), _
                            "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the archived files for the current RDO using the same key list as the archiving path.
    ''' </summary>
    Public Overridable Sub RDO_VisualizzazioneDaToolbar()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oEntity As CLERAGSRO = Nothing
        Try
            oEntity = CType(Entity, CLERAGSRO)

            ' Only the integration module is checked here. Viewing stays available even when
            ' archiving is disabled.
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub
            If Not RDO_CreaArrayValoriChiavi(NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("codditt")), _
                                             NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork")), _
                                             NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie")), _
                                             NTSCInt(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoanno")), _
                                             NTSCInt(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdonum")), _
                                             informazioniSalvataggio) Then
                Exit Sub
            End If
            VisualizzazioneDaSdk("RDO", _
                                    NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork")), _
                                    NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie")), _
                                    "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the archive data linked to the current RDO. It uses the non-interactive archiving
    ''' check because it runs as part of a deletion rather than from a toolbar.
    ''' </summary>
    Public Overridable Sub RDO_Cancellazione()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oEntity As CLERAGSRO = Nothing
        Try
            oEntity = CType(Entity, CLERAGSRO)

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub
            If Not RDO_CreaArrayValoriChiavi(NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("codditt")), _
                                             NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdotipork")), _
                                             NTSCStr(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoserie")), _
                                             NTSCInt(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdoanno")), _
                                             NTSCInt(oEntity.dsTestrdoShared.Tables("TESTRDO").Rows(0).Item("to_rdonum")), _
                                             informazioniSalvataggio) Then
                Exit Sub
            End If
            ' CancellaDati receives only the key list; type and series are not needed to delete.
            CancellaDati("RDO", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the archive in step after an RDO is saved. bNew tells an insert from an update: an
    ''' update first pushes changed data, then both try automatic archiving, and a new document may
    ''' offer manual archiving. In mass mode a failed automatic archive returns False with strErrore
    ''' filled by the called method. Interactively it continues, so the function can still return
    ''' True.
    ''' </summary>
    Public Overridable Function RDO_Salvataggio(ByVal bNew As Boolean, _
                                    ByVal codditt As String, ByVal tipork As String, ByVal serie As String, ByVal anno As Integer, ByVal numero As Integer, _
                                    ByVal bArchiviazioneMassiva As Boolean, _
                                    ByRef strErrore As String) As Boolean
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Try
            ' Se Business Soluzione non e' presente esco subito
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                strErrore = "Modulo integrazone con Business non attivo"
                Return False
            End If

            ' Document-folder checks in the SDK are off for the whole save and switched back on in
            ' Finally, even when an exception or early return occurs.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            ' Compongo array delle chiavi
            If Not RDO_CreaArrayValoriChiavi(codditt, tipork, serie, anno, numero, informazioniSalvataggio) Then
                Return False
            End If

            ' Se provengo da evento di update eseguo comunicazione
            If Not bNew Then
                ' Updates run before automatic archiving so the archive record matches the saved
                ' document before new PDFs are attached.
                AggiornaDati("RDO", informazioniSalvataggio)
            End If

            ' Se non e' possibile effettuare l'inserimento automatico e la richiesta non è massiva, visualizzo il messaggio all'utente; in caso di archiviazione massiva il messaggio non verrà visulizzato
            ' nuovo metodo alternativo di archiviazione
            If Not RDO_ArchiviazioneAutomatica(codditt, tipork, serie, anno, numero, informazioniSalvataggio, bArchiviazioneMassiva, strErrore) Then
                ' Outside mass mode, a failed automatic archive is not an error; the flow goes on
                ' to the optional manual insertion.
                If bArchiviazioneMassiva Then
                    Return False
                End If
            End If

            ' Only newly created documents get the manual-archiving question, and only when
            ' VisualizzaMsgArchManualeDopoNuovo allows it for this type.
            If bNew Then
                'Se sono Nuovo mostro gestione inserimento manuale
                If VisualizzaMsgArchManualeDopoNuovo("BSRAGSRO", tipork) Then
                    ' A "no" answer still returns True, because declining manual archiving is not
                    ' a failure.
                    If GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" Then
                        If Not InserimentoDaSdk("RDO", tipork, serie, "*", informazioniSalvataggio) Then
                            Return False
                        End If
                    End If
                End If
            End If

            ' An exception caught below makes the function return False by default.
            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            ' objSdk is checked before use because an exception may have happened before the SDK
            ' was ready.
            If Not (objSdk Is Nothing) Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Creates a fresh ClsBusSalvataggio and fills its ListaInfoSalvataggio with the RDO keys,
    ''' using the current database name. Any previous object in the ByRef argument is replaced. It
    ''' returns False when the archive test fails, key creation fails or an exception occurs.
    ''' </summary>
    Public Overridable Function RDO_CreaArrayValoriChiavi(ByVal codditt As String, ByVal tipork As String, ByVal serie As String, ByVal anno As Integer, ByVal numero As Integer, _
                                                ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Try
            ' Nothing is allocated when the archive is unavailable, so informazioniSalvataggio
            ' stays as the caller passed it.
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio
            ' The shared helper takes year before series, unlike this method's own parameter
            ' order.
            If Not CLEHHCRAR.RDO_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome, _
                                                           codditt, tipork, anno, serie, numero, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the three steps of automatic archiving in order. First it checks that a mapping exists
    ''' for this type and series and gets its index in iMappatura. Then it renders the PDFs. Finally
    ''' it passes keys, mapping and files to EseguiArchiviazioneAutomatica. The first failing step
    ''' stops the chain.
    ''' </summary>
    Public Overridable Function RDO_ArchiviazioneAutomatica(ByVal codditt As String, ByVal tipork As String, ByVal serie As String, ByVal anno As Integer, ByVal numero As Integer, _
                                                ByVal informazioniSalvataggio As ClsBusSalvataggio, ByVal bArchiviazioneMassiva As Boolean, _
                                                ByRef strErrore As String) As Boolean
        Dim iMappatura As Integer = 0
        Dim pdf() As String = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            ' The mapping index is only valid after this call succeeds, and the later archiving
            ' step needs it.
            If Not ArchiviazioneAutomaticaPossibile("RDO", tipork, serie, "*", iMappatura) Then
                strErrore = "Archiviazione automatica non impostata per il tipo documento in esame"
                Return False
            End If

            ' Creo i PDF sul disco
            If Not RDO_GeneraPDF(codditt, tipork, serie, anno, numero, pdf) Then Return False

            ' Seleziono, copio e compilo gli eventuali template
            If Not EseguiArchiviazioneAutomatica("RDO", tipork, serie, "*", _
                                                informazioniSalvataggio, iMappatura, _
                                                pdf, bArchiviazioneMassiva, strErrore) Then
                Return False
            End If

            ' Success means the PDFs were produced and archived with the configured mapping.
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same rendering flow as RDA_GeneraPDF, but the key comes from the parameters and TESTRDO.
    ''' Every report column from 1 up is rendered, with no check on custom selection formulas.
    ''' listaPDF follows the same layout, with a trailing empty slot.
    ''' </summary>
    Public Overridable Function RDO_GeneraPDF(ByVal codditt As String, ByVal tipork As String, ByVal serie As String, ByVal anno As Integer, ByVal numero As Integer, ByRef listaPDF() As String) As Boolean
        Const nomeReport As String = "BSRAGSRO.RPT"
        Const nomeFormula As String = "Reports1"
        Dim strSelectionFormula As String = ""
        Dim myArray(,) As Object
        Dim myRow As Integer
        Dim pdfPath As String = ""
        Dim oMenu As CLE__MENU = Nothing
        Dim ramo As String = "BSRAGSRO"
        Dim bForzareMultireport As Boolean = False

        Try
            ReDim listaPDF(0)

            oMenu = CType(oApp.oMenu, CLE__MENU)

            ' Example: company "01", type "O", year 2020, series "A", number 5 gives a formula
            ' matching only that RDO in TESTRDO.
            strSelectionFormula = "{TESTRDO.codditt} = " & CStrSQL(codditt) & " AND " & _
                                    "{TESTRDO.to_rdotipork} = " & CStrSQL(tipork) & " AND " & _
                                    "{TESTRDO.to_rdoanno} = " & NTSCInt(anno) & " AND " & _
                                    "{TESTRDO.to_rdoserie} = " & CStrSQL(serie) & " AND " & _
                                    "{TESTRDO.to_rdonum} = " & NTSCInt(numero)

            'gestione ramo_BF report (usato per avere un report delle offerte su BF diverso dalle offerte classiche su CRM)
            'se dovessero essere necessari altri report specifici su BF i seguenti blocchi andranno ripetuti potenziando il metodo UsaRamoReportPers
            If ocldHhBusF.UsaRamoReportPers(ramo & "_BF") Then
                ramo = ramo & "_BF"
            End If

            '******  Prima di fare il report controllo per vedere se si visualizza il multireport ******
            bForzareMultireport = VisualizzaFormMultireport(ramo, tipork)
            ' Without a caller form the multireport form cannot be shown, so the user is warned
            ' and no PDF is produced.
            If bForzareMultireport And FormChiamante Is Nothing Then
                'indico all'utente che per forzare la stampa di pdf da multireport è necessario avere la form chiamante
                'in questo caso se non ce l'ho semplicemente non faccio l'archiviazione automaticia ma esco
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione RDO in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If

            'x fare il report utilizzo un oggetto locale PE rilasciandolo al termine
            oMenu.oCrpe.NTSPROJECT_bForceNoViewFormMultireport = Not bForzareMultireport
            ' tipork is passed as the document type so the engine can pick the report configured
            ' for that type.
            myArray = oMenu.ReportPEInit(codditt, _
                                    FormChiamante, _
                                    ramo, _
                                    nomeFormula, _
                                    tipork, _
                                    0, _
                                    0, _
                                    nomeReport, False, "Richieste di offerta", False)
            Call RestoreDefaultForceNoViewFormMultireport()

            If myArray Is Nothing Then
                Return False
            End If


            ' Column 0 is not rendered here. Rendering starts from column 1 and runs to the upper
            ' bound of dimension 2.
            For myRow = 1 To UBound(myArray, 2)
                oMenu.PESetSelectionFormula(NTSCInt(myArray.GetValue(0, myRow)), strSelectionFormula)
                If NTSCInt(myArray.GetValue(0, myRow)) Then

                    ' The name uses an underscore before the index, e.g. column 2 gives
                    ' BNRAGSRO_2.pdf, so it never clashes with the RDA file names in the same
                    ' folder.
                    pdfPath = System.IO.Path.Combine(oApp.AscDir, "BNRAGSRO_" & myRow & ".pdf")
                    If System.IO.File.Exists(pdfPath) Then System.IO.File.Delete(pdfPath)
                    oMenu.ReportbPDF = True
                    oMenu.ReportPDF(NTSCInt(myArray.GetValue(0, myRow)), pdfPath)
                    oMenu.ReportPEVaiPDF(NTSCInt(myArray.GetValue(0, myRow)))
                    oMenu.ReportPEClosePDF(NTSCInt(myArray.GetValue(0, myRow)))
                    oMenu.ReportbPDF = False

                    If My.Computer.FileSystem.FileExists(pdfPath) Then
                        ReDim Preserve listaPDF(listaPDF.Length)
                        listaPDF(listaPDF.Length - 2) = pdfPath
                    End If
                End If
            Next myRow

            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            Call RestoreDefaultForceNoViewFormMultireport()
            If Not oMenu Is Nothing Then oMenu.ReportbPDF = False
        End Try
    End Function

    ''' <summary>
    ''' Opens SDK insertion for the CRM offer currently loaded. It returns quietly when TESTA is
    ''' missing or empty, so an empty form does nothing.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_ArchiviazioneDaToolbar()
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim oEntity As CLECRGSOF = Nothing
        Try
            oEntity = CType(Entity, CLECRGSOF)

            ' OrElse short-circuits, so Tables.Count and TESTA are only read once dsShared exists.
            ' TESTA must be present, or the lookup throws and GestException handles it.
            If oEntity.dsShared Is Nothing OrElse
                oEntity.dsShared.Tables.Count = 0 OrElse
                oEntity.dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Sub

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub
            If Not CRM_Offerte_TestEventiBusinessFilePossibili(False) Then Exit Sub

            ' Header and lines (TESTA and CORPO) both go to key creation. False is passed as the
            ' first argument, the same value used for the event check above.
            If Not CRM_Offerte_CreaArrayValoriChiavi(False, oEntity.dsShared.Tables("TESTA"), oEntity.dsShared.Tables("CORPO"), _
                                                     informazioniSalvataggio) Then
                Exit Sub
            End If
            ' Type and series come from the first TESTA row and select the archive configuration
            ' for this offer kind.
            InserimentoDaSdk("CRM_OFFERTE", _
                            NTSCStr(oEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                            NTSCStr(oEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds or finds the automatic folder for one offer line, then opens it.
    ''' bVisMsgFascicolazioneNonAmmessa is True, so the user sees why folder creation is not allowed
    ''' instead of a silent exit.
    ''' </summary>
    Public Overridable Sub CRM_OfferteRighe_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drRigaSelezionata As DataRow)
        Dim informazioniFascicolo As ClsBusSalvataggio = Nothing
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub
            If Not CRM_Offerte_TestEventiBusinessFilePossibili(False) Then Exit Sub

            'prevedo di far valere anche le flag di disabilitaAStruttura
            If Not Me.CRM_OfferteRighe_FascicolazioneAutomatica(drRigaSelezionata:=drRigaSelezionata, bTemporaneo:=False, _
                                                                informazioniFascicolazione:=informazioniFascicolo, bVisMsgFascicolazioneNonAmmessa:=True) Then
                Exit Sub
            End If

            ' Runs only after folder creation filled informazioniFascicolo with the folder
            ' identity.
            VisualizzaFascicoloAutomatico("CRM_OFFERTE_RIG", informazioniFascicolo)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the folder keys for one offer line and asks the SDK to create or retrieve its
    ''' automatic folder. informazioniFascicolazione is always replaced with a new object. Unsaved
    ''' lines are refused, and the header's type and series pick the configuration. The result is
    ''' False on any failed step or exception.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe_FascicolazioneAutomatica(drRigaSelezionata As DataRow, ByVal bTemporaneo As Boolean, _
                                                              ByRef informazioniFascicolazione As ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Dim oEntity As CLECRGSOF = Nothing
        Dim dtMapp As DataTable = Nothing

        Try
            oEntity = CType(Entity, CLECRGSOF)

            ' The caller's object is replaced at once, so even on failure the caller never gets
            ' back a stale key list.
            informazioniFascicolazione = New ClsBusSalvataggio
            Dim infoSalvRic As Object = New ClsBusSalvataggio

            ' An Added row has no stored key yet, so a folder cannot be linked to it; the user is
            ' asked to save first.
            If drRigaSelezionata.RowState = DataRowState.Added Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare ")
                Return False
            End If

            'ottengo il datatable da usare per le mappature
            'questo deve valere sia in new che in edit dell'modulo per le righe delle offerte crm !!!!
            If Not GetDatatablePerMappature(drRigaSelezionata, dtMapp, "ec_", "mo_", enumProvenienzaGetDtMappature.OFFERTE_CRM) Then Return False


            ' The mapping table built from the line with prefixes "ec_" and "mo_" feeds the folder
            ' keys.
            If Not CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo(dtMapp, informazioniFascicolazione) Then Return False
            infoSalvRic = informazioniFascicolazione
            ' infoSalvRic is filled by a second call on the same mapping table. It is then passed
            ' separately as the search information for the SDK.
            If Not Me.CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo(dtMapp, infoSalvRic) Then Return False

            ' Stops here when folder creation is not configured or not allowed for this type and
            ' series. The message is shown only if the caller asked for it.
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CRM_OFFERTE_RIG", _
                                                     NTSCStr(oEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(oEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                     "*", bVisMsgFascicolazioneNonAmmessa) Then Return False

            ' Exit Function returns False, the default, when the SDK step fails.
            If Not CRM_OfferteRighe_EseguiFascicolazioneAutomatica("CRM_OFFERTE_RIG", NTSCStr(oEntity.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                     NTSCStr(oEntity.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", bTemporaneo, informazioniFascicolazione, infoSalvRic) Then Exit Function

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Stamps informazioniFascicolazione with the current user, database name, company, object
    ''' code, type, series and registry, then calls the SDK. Because the object is ByRef and changed
    ''' in place, the caller sees these fields afterwards. When the SDK refuses, its error text is
    ''' shown and False is returned.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe_EseguiFascicolazioneAutomatica(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, _
                                                             ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, _
                                                             ByVal informazioniFascicolazioneRicerca As ClsBusSalvataggio) As Boolean

        Dim strErrore As String = ""
        Try

            ' Only integration is checked; the callers have already checked the archiving module.
            If Not IsModuloIntegrazioneAbilitato Then Return False

            ' These fields must be set before the SDK call, which needs them to identify the
            ' folder's context.
            informazioniFascicolazione.UtenteBUS = oApp.User.Nome
            informazioniFascicolazione.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniFascicolazione.DittaBUS = Entity.strDittaCorrente
            informazioniFascicolazione.CodiceOggetto = oggetto
            informazioniFascicolazione.TipoOggetto = tipoOggetto
            informazioniFascicolazione.Serie = serie
            informazioniFascicolazione.Registro = registro

            ' The search information is passed unchanged alongside the stamped object. bTemporaneo
            ' is forwarded as given.
            If Not objSdk.SDKFascicolazioneAutomatica(informazioniFascicolazione, informazioniFascicolazioneRicerca, bTemporaneo, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Questo metodo si occupa di aggiornare
    ''' le righe delle offerte collegate 
    ''' ad eventuali fascicoli automatici
    ''' facendomi riottenere il fasicolo
    ''' corretto "aggiornato" alla nuova versione di offerta
    ''' </summary>
    ''' <param name="numOfferta"></param>
    ''' <param name="versOfferta"></param>
    ''' <remarks></remarks>
    Public Overridable Sub CRM_OfferteRighe_FascicolazioneAutomaticaAggiornamentoVersione(ByVal numOfferta As Integer, ByVal versOfferta As Integer, ByVal NumPreSalvataggioOffertaCRM As Integer, ByVal RevPreSalvataggioOffertaCRM As Integer)

        ' dtFascilo receives the offer lines linked to automatic folders for the given offer
        ' number and version.
        Dim dtFascilo As DataTable = Nothing
        Dim dtFascilo_righeSingole As DataTable = Nothing
        Dim oEntity As CLECRGSOF = Nothing
        Dim infoFascicolazione As ClsBusSalvataggio = Nothing

        Try
            ' Uses the non-interactive check because this runs after a save, with no toolbar
            ' action.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub
            If Not CRM_Offerte_TestEventiBusinessFilePossibili(True) Then Exit Sub

            oEntity = CType(Entity, CLECRGSOF)

            ' A failed load ends the update quietly. GestException reports only exceptions.
            If Not Me.CRM_OfferteRighe(numOfferta, versOfferta, dtFascilo) Then Exit Sub

            ' A null table means there are no lines to process, and the method ends without error.
            If Not dtFascilo Is Nothing Then
                dtFascilo_righeSingole = New DataTable
                'la vado a passare riga per riga al metodo di fascicolazione
                'che dovrà così ri-fascicolare
                dtFascilo_righeSingole = dtFascilo.Clone
                ' Each loaded line goes through the same folder creation used from the toolbar, so
                ' the folder is obtained again for the new offer version.
                For Each riga As DataRow In dtFascilo.Rows
                    dtFascilo_righeSingole.Clear()
                    dtFascilo_righeSingole.ImportRow(riga)
                    ' Messages for disallowed folders are off. The first failing line ends the
                    ' loop, so later lines keep their previous folder.
                    If Not CRM_OfferteRighe_FascicolazioneAutomatica(riga, bTemporaneo:=False, _
                                                                     informazioniFascicolazione:=infoFascicolazione, bVisMsgFascicolazioneNonAmmessa:=False) Then Exit Sub
                Next
            End If
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

#End Region


End Class
