' Links warehouse order documents to the document archive: it exports the order report to PDF
' files and handles the toolbar actions that archive, show, file into folders, print a barcode for
' and delete the archived header or a single row. Every method reads the open document from the
' Entity's shared dataset, using row 0 of "TESTA" as the header and "CORPO" or one mapped row as
' detail. Most handlers follow the same order: module checks, an event check, building keys into a
' ClsBusSalvataggio, then one SDK call keyed by "DOC_MAG" or "DOC_MAG_RIGHE", et_tipork, et_serie
' and "*". Exceptions are passed to GestException, so a failing Function returns False.
Option Strict Off
Option Explicit On

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "RENREVIA"

#Region " Ordini - PDF"

#Region "ARCHIVIAZIONE AUTOMATICA"

    'INTEGRAZIONE TRA GESTIONE ORDINI DI MAGAZZINO E ARCHIVIAZIONE AUTOMATICA
    '-----------------------------------------------------------------------
    'Descrizione: Le funzioni integrate sono:
    '- Preview ordine
    '-----------------------------------------------------------------------
#Region "Funzioni per l'integrazione tra gestione ordini e archiviazione automatica"
    ''' <summary>
    ''' Exports each report of the order print job to a PDF in oApp.AscDir and returns their paths
    ''' in listaPDF. listaPDF always keeps one empty slot at the end: two exported files give three
    ''' elements, with indexes 0 and 1 filled and index 2 left as Nothing. Returns False for
    ''' production commitments, when the multireport has no calling form, when the print job cannot
    ''' be opened, or on an exception; in that last case no Return runs and the default False comes
    ''' back.
    ''' </summary>
    Public Overridable Function Ordini_GeneraPDF(ByRef listaPDF As String()) As Boolean
        Dim strCodSchema As String = ""
        Dim strCodSelForm As String = ""
        Dim RetPE As Object
        Dim PE_MainReportName As String = "Bsorgsor.rpt"
        Dim loop1, c, r As Integer
        Dim stringaNomefilePdfConPercorso As String = ""
        Dim objGest As CLEORGSOR = Nothing
        Dim objMenuReport As CLE__MENU = Nothing
        Dim _nomerep As String = "bsorgsor"
        Dim bUsatoReportMultiplo As Boolean = False

        Try
            ' Resets the caller's array to one element, so paths from an earlier call never
            ' survive.
            ReDim listaPDF(0)

            objGest = Entity
            objMenuReport = oApp.oMenu

            ' Header type "Y" is refused, as the message states.
            If objGest.dsShared.Tables("TESTA").Rows(0).Item("et_tipork").ToString.ToUpper = "Y" Then
                GestMessaggi("", False, "Per gli impegni di produzione non è ammessa l'archiviazione automatica")
                Return False
            End If

            ' The currency test comes first, so a foreign-currency document uses "Reports3" even
            ' when et_scorpo is "S"; only documents in the base currency can reach "Reports2".
            If objGest.dsShared.Tables("TESTA").Rows(0).Item("et_valuta").ToString <> "0" Then
                strCodSchema = "Reports3"
            ElseIf objGest.dsShared.Tables("TESTA").Rows(0).Item("et_scorpo").ToString.ToUpper = "S" Then
                strCodSchema = "Reports2"
            Else
                strCodSchema = "Reports1"
            End If

            ' Must run before ReportPEInit so that the report reads the data this query prepares.
            objGest.RunQueryBeforePrint("BSORGSOR")

            ' Limits the report to the lines of this one order: company, year, number, series and
            ' type taken from the header, with mo_stasino other than 'N' and the two warehouse
            ' fields different. Text values are wrapped in single quotes and numbers are not, e.g.
            ' serie "A" becomes {MOVORD.mo_serie} = 'A'.
            strCodSelForm = "{MOVORD.codditt} = '" & objGest.strDittaCorrente & "' And " & _
                            "{MOVORD.mo_anno} = " & objGest.dsShared.Tables("TESTA").Rows(0).Item("et_anno").ToString & " AND " & _
                            "{MOVORD.mo_numord} = " & DocMag_Ordini_Testa_GetCampoNumero(objGest.dsShared.Tables("TESTA").Rows(0)).ToString & " AND " & _
                            "{MOVORD.mo_serie} = '" & objGest.dsShared.Tables("TESTA").Rows(0).Item("et_serie").ToString & "' AND " & _
                            "{MOVORD.mo_tipork} = '" & objGest.dsShared.Tables("TESTA").Rows(0).Item("et_tipork").ToString & "' AND " & _
                            "{MOVORD.mo_stasino} <> 'N' AND " & _
                            "{TESTORD.td_magaz2} <> {KEYORD.ko_magaz}"

            ' When a custom "_BF" branch exists for this report, it replaces the standard one,
            ' e.g. "bsorgsor" becomes "bsorgsor_BF".
            If ocldHhBusF.UsaRamoReportPers(_nomerep & "_BF") Then
                _nomerep = _nomerep & "_BF"
            End If

            bUsatoReportMultiplo = VisualizzaFormMultireport(_nomerep, NTSCStr(objGest.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")))

            ' Multireport output needs a form to open on; without FormChiamante the export stops
            ' here instead of failing later.
            If bUsatoReportMultiplo And Me.FormChiamante Is Nothing Then
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione ordini/impegni in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If

            ' The flag is set before ReportPEInit so that the init sees it. It is restored right
            ' after the init and again in Finally, so it also goes back to default when an
            ' exception is thrown.
            objMenuReport.oCrpe.NTSPROJECT_bForceNoViewFormMultireport = Not bUsatoReportMultiplo

            ' RetPE comes back as a two-dimensional array with one column per report. Row 0 holds
            ' the job handle, row 2 a selection-formula name, and rows 3 to 12 any custom
            ' formulas.
            RetPE = objMenuReport.ReportPEInit(objGest.strDittaCorrente, Me.FormChiamante, _nomerep, strCodSchema, objGest.dsShared.Tables("TESTA").Rows(0).Item("et_tipork").ToString, 0, 0, PE_MainReportName, False, "Stampa Ordine", False)
            RestoreDefaultForceNoViewFormMultireport()

            If RetPE Is Nothing Then
                Return False
            End If

            ' Columns run from 1 to the upper bound of dimension 2, so column 0 is never
            ' processed.
            c = UBound(RetPE, 2)
            For loop1 = 1 To c
                ' A report whose selection formula is anything other than blank or
                ' "userep1selectionformula" only produces an info message and is skipped, because
                ' the order filter could not be applied to it.
                If Not (RetPE.GetValue(2, loop1) Is Nothing) AndAlso RetPE.GetValue(2, loop1) <> "" AndAlso CType(RetPE.GetValue(2, loop1), String).ToLower <> "userep1selectionformula" Then
                    GestMessaggi("MSG_INFO", False, "Nella gestione ordini c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                Else
                    ' Replaces the report's selection with the single-order filter built above.
                    objMenuReport.PESetSelectionFormula(NTSCInt(RetPE.GetValue(0, loop1)), strCodSelForm)

                    ' Custom formulas in rows 3 to 12 only raise a message, once per non-blank
                    ' row. The report is still exported.
                    For r = 3 To 12
                        If Trim(RetPE.GetValue(r, loop1)) <> "" Then
                            GestMessaggi("MSG_INFO", False, "Nella gestione ordini c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                        End If
                    Next
                    ' A handle of 0 means no job was opened for this column, so no PDF is
                    ' attempted.
                    If NTSCInt(RetPE.GetValue(0, loop1)) <> 0 Then
                        ' The file name carries the column index, e.g. column 2 gives
                        ' "BNORGSOR_2.pdf", so each report writes its own file.
                        stringaNomefilePdfConPercorso = IO.Path.Combine(oApp.AscDir, "BNORGSOR_" & loop1 & ".pdf")
                        ' Deleting first makes the FileExists check below reflect only this run
                        ' and not a file left by an earlier export. File.Delete does not throw
                        ' when the file is absent.
                        IO.File.Delete(stringaNomefilePdfConPercorso)
                        ' PDF mode is switched on only around the export and then switched off
                        ' again. Finally also clears it, so a failure midway does not leave later
                        ' prints in PDF mode.
                        objMenuReport.ReportbPDF = True
                        objMenuReport.ReportPDF(NTSCInt(RetPE.GetValue(0, loop1)), stringaNomefilePdfConPercorso)
                        objMenuReport.ReportPEVaiPDF(NTSCInt(RetPE.GetValue(0, loop1)))
                        objMenuReport.ReportPEClosePDF(NTSCInt(RetPE.GetValue(0, loop1)))
                        objMenuReport.ReportbPDF = False
                        'Restituisco in ByRef la lista dei file da inviare
                        If My.Computer.FileSystem.FileExists(stringaNomefilePdfConPercorso) Then
                            ' Grows the array by one, then writes into the slot just before the
                            ' new last one. This is why the trailing element stays empty.
                            ReDim Preserve listaPDF(UBound(listaPDF, 1) + 1)
                            listaPDF(UBound(listaPDF, 1) - 1) = stringaNomefilePdfConPercorso
                        End If
                    End If
                End If
            Next

            Return True
        Catch ex As Exception
            GestException(ex)

        Finally
            RestoreDefaultForceNoViewFormMultireport()
            If Not objMenuReport Is Nothing Then objMenuReport.ReportbPDF = False
        End Try

    End Function

    ''' <summary>
    ''' Archives the whole document header from the toolbar. It needs both the integration module
    ''' and the archiving module, existing header data, allowed events and valid keys, and passes
    ''' the key set built with False as its first flag to InserimentoDaSdk.
    ''' </summary>
    Public Overridable Sub DocMag_ArchiviazioneDaToolbar()

        '-------------------------------------------------------------------------------------------------------------------------------
        'UTILIZZARE LA FUNZIONE ARCHIVIAZIONE DOPO IL SALVATAGGIO PER LE GESTIONI  ORDINI/IMPEGNI E PRODUZIONI MENTRE LA funzione DocMag_ArchiviazioneDaToolbar() va inserita all'interno DI OGNI FUNZIONE DI ARCHIVIAZIONE DI OGNI SINGOLA RIGA
        '-------------------------------------------------------------------------------------------------------------------------------

        Dim objInfoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim objHeadBFDoc As CLEVEBOLL = Nothing

        Try

            ' Or evaluates both properties. Either module being disabled exits silently, with no
            ' message.
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            objHeadBFDoc = Me.Entity

            ' Exits quietly when no document is loaded, so the later Rows(0) reads cannot fail.
            If objHeadBFDoc.dsShared Is Nothing OrElse objHeadBFDoc.dsShared.Tables.Count = 0 OrElse objHeadBFDoc.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Exit Sub
            End If

            If Not DocMag_TestEventiBusinessFilePossibili(False, False) Then
                Exit Sub
            End If

            ' False as the first argument distinguishes archiving from viewing, which passes True
            ' for the same key building.
            If Not DocMag_CreaArrayValoriChiavi(False, objHeadBFDoc.dsShared.Tables("TESTA"), objHeadBFDoc.dsShared.Tables("CORPO"), objInfoSalvataggio) Then
                Exit Sub
            End If

            InserimentoDaSdk("DOC_MAG", NTSCStr(objHeadBFDoc.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objHeadBFDoc.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", objInfoSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the automatic folder of the selected row. It first files the row with bTemporaneo
    ''' False and messages enabled, then opens the folder using the keys that filing produced.
    ''' </summary>
    Public Overridable Sub DocMagRighe_VisualizzaFascicoloAutomaticoDaToolbar(drRigaSelezionata As DataRow)

        Dim objInfoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim objBFGrid As CLEVEBOLL = Nothing

        Try

            ' Entity is read before the module checks; nothing here depends on that order.
            objBFGrid = Me.Entity

            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not DocMag_TestEventiBusinessFilePossibili(False, True) Then
                Exit Sub
            End If

            ' A document not yet saved has no stored keys to file against, so the user is told to
            ' save first.
            If objBFGrid.bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare.")
                Exit Sub
            End If

            If Not DocMagRighe_FascicolazioneAutomatica(drRigaSelezionata, False, objInfoSalvataggio, True) Then
                Exit Sub
            End If

            VisualizzaFascicoloAutomatico("DOC_MAG_RIGHE", objInfoSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the filing keys of one document row into
    ''' informazioniSalvataggio.ListaInfoSalvataggio. Only row 0 of dtRiga is read. Header fields
    ''' give company, type, year, series and number, the row gives the line number and its origin
    ''' references, and the actual key layout is left to
    ''' CLEHHCRAR.DocMagRiga_CreazioneChiaviFascicolazione.
    ''' </summary>
    Public Overridable Function DocMagRighe_CreaArrayValoriChiaviFascicolazione(ByVal dtRiga As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim objBFGrid As CLEVEBOLL = Nothing
        Dim strAzienda As String = ""
        Dim strDitta As String = ""
        Dim strTipork As String = ""
        Dim intAnno As Integer = 0
        Dim strSerie As String = ""
        Dim intNumero As Integer = 0
        Dim intRiga As Integer = 0
        Dim strOrtipoOTipoDoc As String = ""
        Dim intOrAnno As Integer = 0
        Dim strOrSerieOPrefDoc As String = ""
        Dim intOrNum As Integer = 0
        Dim intOrRiga As Integer = 0

        Try

            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            'Inizializzazione informazioni salvataggio
            informazioniSalvataggio = New Utility.ClsBusSalvataggio()

            objBFGrid = Me.Entity

            'Controlli preventivi
            If objBFGrid.dsShared Is Nothing OrElse objBFGrid.dsShared.Tables.Count = 0 OrElse objBFGrid.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Return False
            End If
            If dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0 Then
                Return False
            End If

            '------------------------
            'Definizione chiavi
            '------------------------
            ' azienda
            strAzienda = CType(oApp.Db, CLA__DBAS).Nome

            'caso normale
            strDitta = NTSCStr(objBFGrid.dsShared.Tables("TESTA").Rows(0).Item("codditt"))
            strTipork = NTSCStr(objBFGrid.dsShared.Tables("TESTA").Rows(0).Item("et_tipork"))
            intAnno = NTSCInt(objBFGrid.dsShared.Tables("TESTA").Rows(0).Item("et_anno"))
            strSerie = NTSCStr(objBFGrid.dsShared.Tables("TESTA").Rows(0).Item("et_serie"))
            ' The number goes through DocMag_Ordini_Testa_GetCampoNumero, as in the PDF selection
            ' formula, rather than a fixed column, so both use the same order number.
            intNumero = DocMag_Ordini_Testa_GetCampoNumero(objBFGrid.dsShared.Tables("TESTA").Rows(0))

            intRiga = NTSCInt(dtRiga.Rows(0).Item("mm_riga"))

            '------------------------
            'Acquisizione riferimenti di origine
            '------------------------
            strOrtipoOTipoDoc = NTSCStr(dtRiga.Rows(0).Item("mm_ortipo"))
            intOrAnno = NTSCInt(dtRiga.Rows(0).Item("mm_oranno"))
            strOrSerieOPrefDoc = NTSCStr(dtRiga.Rows(0).Item("mm_orserie"))
            intOrNum = NTSCInt(dtRiga.Rows(0).Item("mm_ornum"))
            intOrRiga = NTSCInt(dtRiga.Rows(0).Item("mm_orriga"))

            'Richiamo della funzione generica
            If Not CLEHHCRAR.DocMagRiga_CreazioneChiaviFascicolazione(strAzienda, strDitta, strTipork, intAnno, strSerie, intNumero,
                                                                 intRiga, strOrtipoOTipoDoc, intOrAnno, strOrSerieOPrefDoc, intOrNum, intOrRiga,
                                                                 informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Files one document row into its automatic folder. It maps the grid row to "mm_" columns,
    ''' builds its keys, checks that filing is allowed for this type and series, then runs the
    ''' filing. bTemporaneo is passed straight through to EseguiFascicolazioneAutomatica, and
    ''' bVisMsgFascicolazioneNonAmmessa decides whether a refusal is shown.
    ''' </summary>
    Public Overridable Function DocMagRighe_FascicolazioneAutomatica(ByVal drRigaSelezionata As DataRow, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio,
                                                                     ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            Dim objBFTestata As CLEVEBOLL = Nothing

            objBFTestata = Me.Entity
            ' Replaced at once, so the ByRef argument never keeps the caller's previous contents,
            ' even on failure.
            informazioniFascicolazione = New Utility.ClsBusSalvataggio()

            Dim dtRiga As DataTable = Nothing
            ' Renames "ec_" columns of the grid row to "mm_" so the key builder can read mm_riga
            ' and the origin fields.
            If Not Me.GetDatatablePerMappature(drRigaSelezionata, dtRiga, "ec_", "mm_", enumProvenienzaGetDtMappature.DOC_MAG) Then
                Return False
            End If

            If Not Me.DocMagRighe_CreaArrayValoriChiaviFascicolazione(dtRiga, informazioniFascicolazione) Then
                Return False
            End If

            'Verifica possibilità di fascicolazione automatica di questa tipologia di oggetti.
            If Not Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "DOC_MAG_RIGHE", NTSCStr(objBFTestata.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objBFTestata.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            If Not EseguiFascicolazioneAutomatica("DOC_MAG_RIGHE", NTSCStr(objBFTestata.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objBFTestata.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", True, bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Archives one selected row. Unlike the folder view it does not refuse unsaved documents; it
    ''' passes bNew to the key builder and hands the mapped row to InserimentoDaSdk.
    ''' </summary>
    Public Overridable Sub DocMagRighe_ArchiviazioneDaToolbar(drRigaSelezionata As DataRow)
        Dim objInfoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim objBFGrid As CLEVEBOLL = Nothing
        Dim dtRecTrovato As DataTable = Nothing

        Try

            objBFGrid = Me.Entity

            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            If Not DocMag_TestEventiBusinessFilePossibili(False, True) Then
                Exit Sub
            End If

            If Not Me.GetDatatablePerMappature(drRigaSelezionata, dtRecTrovato, "ec_", "mm_", enumProvenienzaGetDtMappature.DOC_MAG) Then
                Exit Sub
            End If

            ' The two False flags select archiving, not viewing, and keys from the given row
            ' rather than from all rows.
            If Not DocMagRighe_CreaArrayValoriChiavi(False, False, objBFGrid.bNew, dtRecTrovato, objInfoSalvataggio) Then
                Exit Sub
            End If

            InserimentoDaSdk("DOC_MAG_RIGHE", NTSCStr(objBFGrid.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objBFGrid.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", dtRecTrovato.Rows(0), objInfoSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the archived header. Only the integration module is required, so viewing still works
    ''' when archiving is disabled. The keys are built with True as the first flag, unlike in
    ''' archiving.
    ''' </summary>
    Public Overridable Sub DocMag_VisualizzazioneDaToolbar()

        Dim objInfoSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Dim objHeadBFDoc As CLEVEBOLL = Nothing

        Try

            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            objHeadBFDoc = Me.Entity

            If objHeadBFDoc.dsShared Is Nothing OrElse objHeadBFDoc.dsShared.Tables.Count = 0 OrElse objHeadBFDoc.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Exit Sub
            End If

            If Not DocMag_TestEventiBusinessFilePossibili(False, False) Then
                Exit Sub
            End If

            If Not DocMag_CreaArrayValoriChiavi(True, objHeadBFDoc.dsShared.Tables("TESTA"), objHeadBFDoc.dsShared.Tables("CORPO"), objInfoSalvataggio) Then
                Exit Sub
            End If

            VisualizzazioneDaSdk("DOC_MAG", NTSCStr(objHeadBFDoc.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objHeadBFDoc.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", objInfoSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Files the document header into its automatic folder. The header must map to the order layout
    ''' ("et_" to "td_"), and the keys come from
    ''' DocMag_CreaArrayValoriChiaviPerFascicolazioneAutomatica. The filing always runs with
    ''' bTemporaneo False.
    ''' </summary>
    Public Overridable Function DocMag_FascicolazioneAutomatica(ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio,
                                                               ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            Dim objBFTestata As CLEVEBOLL = Nothing

            objBFTestata = Me.Entity
            informazioniFascicolazione = New Utility.ClsBusSalvataggio()

            Dim dtRecTrovato As DataTable = Nothing
            ' A failed mapping aborts the filing, even though the keys below are built from the
            ' header type, not from the mapped table.
            If Not Me.GetDatatablePerMappature(objBFTestata.dsShared.Tables("TESTA").Rows(0), dtRecTrovato, "et_", "td_", enumProvenienzaGetDtMappature.ORDINI) Then
                Return False
            End If

            If Not Me.DocMag_CreaArrayValoriChiaviPerFascicolazioneAutomatica(objBFTestata.dsShared.Tables("TESTA").Rows(0).Item("et_tipork").ToString, informazioniFascicolazione.ListaInfoSalvataggio) Then
                Return False
            End If

            'Verifica possibilità di fascicolazione automatica di questa tipologia di oggetti.
            If Not Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "DOC_MAG", NTSCStr(objBFTestata.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objBFTestata.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            If Not EseguiFascicolazioneAutomatica("DOC_MAG", NTSCStr(objBFTestata.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objBFTestata.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", True, False, informazioniFascicolazione) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Shows the archived entries of the selected row. As with header viewing, only the integration
    ''' module is checked, and the key builder gets True as its first flag.
    ''' </summary>
    Public Overridable Sub DocMagRighe_VisualizzazioneDaToolbar(drRigaSelezionata As DataRow)

        Dim objInfoSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Dim objHeadBFDoc As CLEVEBOLL = Nothing
        Dim dtRecTrovato As DataTable = Nothing

        Try

            objHeadBFDoc = Me.Entity

            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            If Not DocMag_TestEventiBusinessFilePossibili(False, True) Then
                Exit Sub
            End If

            If Not Me.GetDatatablePerMappature(drRigaSelezionata, dtRecTrovato, "ec_", "mm_", enumProvenienzaGetDtMappature.DOC_MAG) Then
                Exit Sub
            End If

            If Not DocMagRighe_CreaArrayValoriChiavi(True, False, objHeadBFDoc.bNew, dtRecTrovato, objInfoSalvataggio) Then
                Exit Sub
            End If

            VisualizzazioneDaSdk("DOC_MAG_RIGHE", NTSCStr(objHeadBFDoc.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objHeadBFDoc.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", dtRecTrovato.Rows(0), objInfoSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a barcode label for the document. The first line of the label is readable text and
    ''' the barcode string comes from the SDK. Any failing step stops the print before
    ''' StampaBarcode.
    ''' </summary>
    Public Overridable Sub DocMag_StampaBarcodeDaToolbar()

        Dim strStringaBarcode As String = ""
        Dim objDatiGen As CLEVEBOLL = Nothing
        Dim strFirstLine As String = ""
        Dim objCodificheAnagraficheCollection As GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim strDescrizioneEstesaCodiceInternaOggetto As String = ""
        Dim strMsgErrNonGest As String = ""

        Try

            objDatiGen = Me.Entity

            If Not Me.IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            ' A failed lookup exits with no message. A lookup that succeeds with an empty
            ' collection leaves the description blank, so the label starts with " num.".
            If Not objSdk.TrovaCodInternaOggetto("DOC_MAG", NTSCStr(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), objCodificheAnagraficheCollection) Then
                Exit Sub
            End If

            If objCodificheAnagraficheCollection IsNot Nothing AndAlso objCodificheAnagraficheCollection.Count > 0 Then
                strDescrizioneEstesaCodiceInternaOggetto = objCodificheAnagraficheCollection(0).DescrizioneEstesa
            End If

            ' Builds e.g. "<description> num. 15/A del " followed by the document date as
            ' day/month/year. The "/series" part is added only when the trimmed series is not
            ' blank, so series "" gives " num. 15 del ...".
            strFirstLine = strDescrizioneEstesaCodiceInternaOggetto & " num. " &
                    NTSCInt(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")) &
                    IIf(NTSCStr(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim = "", "", "/" & NTSCStr(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim) &
                    " del " & Format(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_datdoc"), "dd/MM/yyyy")

            ' Gets the document and the first line before printing; a False result cancels the
            ' barcode.
            If Not IntegraStringaBarcode(objDatiGen, strFirstLine) Then
                Exit Sub
            End If

            ' On failure the SDK text in strMsgErrNonGest is shown to the user.
            If Not Me.objSdk.CosruisciStringaPerBarcode_DocMag(NTSCStr(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCInt(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), NTSCStr(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), NTSCInt(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), strStringaBarcode, strMsgErrNonGest) Then
                GestMessaggi("", True, strMsgErrNonGest)
                Exit Sub
            End If

            StampaBarcode(False, strStringaBarcode, NTSCStr(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), strFirstLine)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the document's archive entries when it is deleted. It first checks the link with a
    ''' passive electronic invoice for types "L" and "J", then deletes the header entries, and then
    ''' deletes the row entries.
    ''' </summary>
    Public Overridable Sub DocMag_Cancellazione(nomeFattElettrPass As String, idSdiFattElettrPass As String)

        Dim objInfoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim objDatiGen As CLEVEBOLL = Nothing
        Dim strTipoOp As String

        Dim strNomeFattElettrPassEsistente As String = ""

        Try

            objDatiGen = Me.Entity

            If objDatiGen.dsShared Is Nothing OrElse objDatiGen.dsShared.Tables.Count = 0 OrElse objDatiGen.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Exit Sub
            End If

            strTipoOp = NTSCStr(objDatiGen.dsShared.Tables("TESTA").Rows(0).Item("et_tipork"))

            ' And and AndAlso bind tighter than Or, so this reads "L" Or ("J" AndAlso name not
            ' empty). Type "L" runs the check even with an empty name, while "J" needs a name.
            If strTipoOp = "L" Or strTipoOp = "J" AndAlso Not String.IsNullOrEmpty(nomeFattElettrPass) Then

                ' A False result stops the method before any archive data is deleted.
                If Not Me.ocldHhBusF.DocMag_LegameConFatturaElettrPassiva(False, "", 0, "", 0, nomeFattElettrPass, idSdiFattElettrPass, strNomeFattElettrPassEsistente) Then
                    Exit Sub
                End If

            End If

            ' Uses the non-interactive variant of the archiving check, since this runs as part of
            ' a delete and not from a toolbar button.
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not DocMag_CreaArrayValoriChiavi(False, objDatiGen.dsShared.Tables("TESTA"), objDatiGen.dsShared.Tables("CORPO"), objInfoSalvataggio) Then
                Exit Sub
            End If

            'Test cancellazione della testata.
            If Not CancellaDati("DOC_MAG", objInfoSalvataggio) Then
                Exit Sub
            End If

            'Creazione parametri e test cancellazione delle righe di dettaglio.
            If Not DocMagRighe_CreaArrayValoriChiavi(False, True, False, Nothing, objInfoSalvataggio) Then
                Exit Sub
            End If
            ' Its result is not checked; the method ends here either way.
            CancellaDati("DOC_MAG_RIGHE", objInfoSalvataggio)

        Catch ex As Exception
            GestException(ex)

        End Try
    End Sub

#End Region
#End Region

#End Region

#End Region

End Class
