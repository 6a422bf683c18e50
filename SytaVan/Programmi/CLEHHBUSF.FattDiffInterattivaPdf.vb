' Generates the PDF files of a deferred invoice and files it automatically in BusinessFile,
' reading the document header from the first TESTMAG row of the entity's shared dataset.
' FattDiffInterattiva_GeneraPDF picks the Crystal report from document type, currency and
' VAT-inclusive flag, sets its selection formula and exports each returned report to a PDF in
' AscDir. The toolbar routine checks the modules, calls
' FattDiffInterattiva_FascicolazioneAutomatica and then shows the resulting dossier. Filing runs
' in order: build the key list from the document, its DDTs, orders and any linked passive
' e-invoice, check the configuration, then save. FattDiffInterattiva_ZoomFattElettrPass opens the
' passive e-invoice lookup form and returns the chosen row's fields.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports SytaVan.CLN__STD

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN


#Region "Archiviazione"

    'funzione che crea il file pdf generato tramite crystal report 
    Public Overridable Function FattDiffInterattiva_GeneraPDF(ByRef listaPDF() As String) As Boolean
        ' Report branch name: Reports3 when tm_valuta is nonzero, otherwise Reports2 when
        ' tm_scorpo is "S", otherwise Reports1; the same currency-then-scorpo order picks the .rpt
        ' file below.
        Dim strNomeFile As String = "Reports1"
        Dim strFormula As String = ""
        Dim vntRitorno As Object
        Dim strNomeStampa As String = "BSVEFATD.rpt"
        Dim i As Integer
        Dim j As Integer
        Dim nomeFile As String = ""
        Dim valoreTmPvr As String
        Dim oVeFDIn As CLEVEFDIN = Nothing
        Dim oMenu As CLE__MENU = Nothing
        Dim codiceRamo As String = "BSVEFDIN"
        Dim bRamoPers As Boolean = False

        Try
            '-- Ridimensiono la lista
            ReDim listaPDF(0)

            ' Every read below uses the first TESTMAG row only; this method does not check that
            ' the row exists.
            oVeFDIn = Me.Entity
            oMenu = oApp.oMenu

            If NTSCInt(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_valuta")) <> 0 Then
                strNomeFile = "Reports3"
            Else
                If oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_scorpo").ToString = "S" Then
                    strNomeFile = "Reports2"
                Else
                    strNomeFile = "Reports1"
                End If
            End If

            ' Only types D, K, £, ( and P have report files; any other type shows a message and
            ' returns False before any report is opened.
            Select Case oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_tipork").ToString

                Case "D", "K", "£", "(" 'fattura, fattura excellent, scontrino, parcella

                    If NTSCInt(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_valuta")) <> 0 Then
                        strNomeStampa = "BSVEFADV.RPT"
                    Else

                        If oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_scorpo").ToString = "S" Then
                            strNomeStampa = "BSVEFADC.RPT"
                        Else
                            strNomeStampa = "BSVEFATD.RPT"
                        End If
                    End If

                Case "P" 'Ricevuta Fiscale
                    If NTSCInt(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_valuta")) <> 0 Then
                        strNomeStampa = "BSVEFRDV.RPT"
                    Else
                        If oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_scorpo").ToString = "S" Then
                            strNomeStampa = "BSVEFRDC.RPT"
                        Else
                            strNomeStampa = "BSVEFRFD.RPT"
                        End If
                    End If

                Case Else ' gli altri tipi non gestiti

                    Call GestMessaggi("", False, "Archiviazione automatica non ammessa per il tipo documento " & oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_tipork").ToString)
                    Return False

            End Select

            valoreTmPvr = ""

            ' The NUMCLIPVR value is built only for type D with PVR management on; otherwise it
            ' stays empty and the formula is never set.
            If oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_tipork").ToString = "D" Then
                If oVeFDIn.bGestPVR Then
                    valoreTmPvr = oMenu.GetSettingBus("OPZIONI", ".", ".", "NsNumCliPVR", "", " ", "")
                    ' Left-pads the setting with zeros to six characters; a value already six or
                    ' longer is left as is. Example: "1234" becomes "001234".
                    For i = 1 To 6 - Len(valoreTmPvr)
                        valoreTmPvr = "0" & valoreTmPvr
                    Next i
                    'aggiunto il 1 o il 3 iniziale andrano sempre agiunti
                    If NTSCInt(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_valuta")) = 0 Then
                        ' The two-digit prefix depends on both the document currency and the
                        ' current one: with tm_valuta 0 and current currency EUR, "001234" becomes
                        ' "03001234"; with a nonzero tm_valuta the choice is swapped.
                        valoreTmPvr = IIf(oApp.ValutaCorrente = "EUR", "03", "01").ToString & valoreTmPvr
                    Else
                        valoreTmPvr = IIf(oApp.ValutaCorrente = "EUR", "01", "03").ToString & valoreTmPvr
                    End If

                    ' The value returned by calcolaPVRCheck for the padded, prefixed string is
                    ' appended at the end.
                    valoreTmPvr = valoreTmPvr & calcolaPVRCheck(valoreTmPvr)

                End If
            End If


            ' Selection formula built by concatenating the document key values, and excluding
            ' movement rows whose mm_stasino is N or B.
            strFormula = "{testmag.codditt} = '" & oVeFDIn.strDittaCorrente & "' And {testmag.tm_anno} = " & oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_anno").ToString & " AND {testmag.tm_numdoc} = " & oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_numdoc").ToString & " AND {testmag.tm_serie} = '" & oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_serie").ToString & "' AND {testmag.tm_tipork} = '" & oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_tipork").ToString & "' AND {movmag.mm_stasino} <> 'N' AND {movmag.mm_stasino} <> 'B'"

            If oVeFDIn.bUsaKeyMag Then
                strFormula = strFormula & " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"
            End If

            '-- Modulo BF attivo?
            If ocldHhBusF.UsaRamoReportPers(codiceRamo & "_BF") Then
                codiceRamo = codiceRamo & "_BF"
            End If

            ' With the multireport form enabled a caller form is required, so without one the
            ' archiving stops with a message.
            bRamoPers = VisualizzaFormMultireport(codiceRamo, NTSCStr(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_tipork")))
            If bRamoPers And Me.FormChiamante Is Nothing Then
                Call GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione fatturazione differita interattiva in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If

            ' The force flag is set only for the ReportPEInit call and restored right after; the
            ' Finally block restores it again for the exception path.
            oMenu.oCrpe.NTSPROJECT_bForceNoViewFormMultireport = Not bRamoPers
            vntRitorno = oMenu.ReportPEInit(oVeFDIn.strDittaCorrente, Me.FormChiamante, codiceRamo, strNomeFile, oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_tipork").ToString, 0, 0, strNomeStampa, False, "Stampa Fattura differita", False)
            RestoreDefaultForceNoViewFormMultireport()

            ' The returned array has one column per report: row 0 holds the report handle, row 2 a
            ' custom selection formula, rows 3 to 12 custom formulas. Column 0 is skipped by the
            ' loop.
            If vntRitorno Is Nothing Then Return False

            '-- Gestione report multipli                                    
            For i = 1 To UBound(vntRitorno, 2)

                '-- Se il report possiede una selection formula personalizzata
                If Not (vntRitorno(2, i) Is Nothing) AndAlso vntRitorno(2, i) <> "" AndAlso CStr(vntRitorno(2, i)).ToLower <> "userep1selectionformula" Then
                    ' A custom selection formula other than the userep1selectionformula
                    ' placeholder would clash with strFormula, so that report is left out with
                    ' only an informational message.
                    Call GestMessaggi("MSG_INFO", False, "Nella gestione fatture differite interattive c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                Else

                    '-- Formule standard
                    If oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_tipork").ToString = "D" Then
                        oMenu.PESetFormula(NTSCInt(vntRitorno(0, i)), "NUMCLIPVR", "'" & valoreTmPvr & "'")
                    End If

                    oMenu.PESetSelectionFormula(NTSCInt(vntRitorno(0, i)), strFormula)

                    '-- Formule personalizzate
                    For j = 3 To 12
                        ' Custom formulas only raise a message; the report is still exported.
                        If Trim(vntRitorno(j, i)) <> "" Then
                            Call GestMessaggi("MSG_INFO", False, "Nella gestione fatture differite interattive c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                        End If
                    Next

                    '-- Genero il file pdf
                    If NTSCInt(vntRitorno(0, i)) <> 0 Then
                        ' One file per report column, named by its index i; an older file is
                        ' deleted first so the existence check below only sees output from this
                        ' call.
                        nomeFile = System.IO.Path.Combine(oApp.AscDir, "BNVEFDIN_" & i & ".pdf")
                        If File.Exists(nomeFile) Then File.Delete(nomeFile)
                        ' ReportbPDF is true only during export; the Finally block also clears it
                        ' if an export throws.
                        oMenu.ReportbPDF = True
                        oMenu.ReportPDF(NTSCInt(vntRitorno(0, i)), nomeFile)
                        oMenu.ReportPEVaiPDF(NTSCInt(vntRitorno(0, i)))
                        oMenu.ReportPEClosePDF(NTSCInt(vntRitorno(0, i)))
                        oMenu.ReportbPDF = False

                        If My.Computer.FileSystem.FileExists(nomeFile) Then

                            ' Grows the array by one and writes the name into the old last slot,
                            ' so the array always ends with one empty element. Example: after two
                            ' PDFs UBound is 2, names at 0 and 1.
                            ReDim Preserve listaPDF(UBound(listaPDF) + 1)
                            listaPDF(UBound(listaPDF) - 1) = nomeFile

                        End If

                    End If

                End If

            Next i

            ' True is returned even when no PDF was produced; the caller must check listaPDF.
            Return True

        Catch ex As Exception
            ' After GestException the function ends without a Return, so it yields the Boolean
            ' default False.
            Call GestException(ex)

        Finally
            RestoreDefaultForceNoViewFormMultireport()
            If Not oMenu Is Nothing Then oMenu.ReportbPDF = False

        End Try

    End Function

    Public Overridable Sub FattDiffInterattiva_VisualizzaFascicoloAutomaticoDaToolbar()

        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim bNew As Boolean
        Dim oVeFDIn As CLEVEFDIN = Nothing

        Try
            ' Both the integration and the archiving modules must be enabled, otherwise nothing
            ' happens.
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then Exit Sub
            oVeFDIn = Me.Entity

            '-- Controlli presenza campi BF e Integrazione
            If Not Me.FattDiffInterattiva_TestEventiBusinessFilePossibili(True) Then Exit Sub

            ' A new, not yet saved document is filed as temporary.
            If oVeFDIn.bNew Then
                bNew = True
            Else
                bNew = False
            End If

            '-- Chiamata  funzione di  fascicolazione automatica
            If Not Me.FattDiffInterattiva_FascicolazioneAutomatica(NTSCStr(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_tipork")), NTSCStr(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_serie")), bNew, informazioniFascicolazione, True) Then Exit Sub

            '-- Funzione di visualizzazione del fascicolo che sara chiamata automaticamente
            '-- se il fascicoli NON SONO ancora stati visualizzati 
            Call Me.VisualizzaFascicoloAutomatico("DOC_MAG", informazioniFascicolazione)

        Catch ex As Exception
            Call GestException(ex)
        End Try

    End Sub

    '''<summary>
    '''Funzione che esegue la fascicolazione automatica della fattura differita su BusinessFile.
    '''</summary>
    ''' <param name="tipoDoc">Tipo documento</param>
    ''' <param name="serie">Serie documento</param>
    ''' <param name="bTemporaneo">Indica se è un documento temporaneo.</param>
    ''' <param name="informazioniFascicolazione">Classe del tipo ClsBusSalvataggio</param>
    ''' <param name="bVisMsgFascicolazioneNonAmmessa">Indica se visualizzare o meno il messaggio qualora non sia stata eseguita la fascicolazione</param>
    ''' <returns>True se la funzione è andata a buon fine, false altrimenti</returns>
    Public Overridable Function FattDiffInterattiva_FascicolazioneAutomatica(ByVal tipoDoc As String, ByVal serie As String, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            ' A fresh object is assigned to the ByRef argument first, so the caller receives it
            ' even when a later step fails. Each of the three steps returns False as soon as one
            ' fails; an exception also yields False.
            informazioniFascicolazione = New Utility.ClsBusSalvataggio

            '-- Creo l'array delle chiavi
            If Not Me.FattDiffInterattiva_CreaArrayValoriChiaviPerFascicolazioneAutomatica(tipoDoc, informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            '-- Test sulla presenza dei parametri nel file di configurazione
            If Not Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "DOC_MAG", tipoDoc, serie, "*", bVisMsgFascicolazioneNonAmmessa) Then Return False

            '-- Funzione di fascicolazione automatica dei documenti
            If Not Me.EseguiFascicolazioneAutomatica("DOC_MAG", tipoDoc, bTemporaneo, informazioniFascicolazione) Then Return False

            '-- Se sono arrivato fino a questo punto la funzione e' andata tutta a buon fine
            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Funzione che crea la lista con le informazioni di fascicolazione automatica del documento
    ''' </summary>
    ''' <param name="tipoDoc">Tipo documento</param>
    ''' <param name="listaInformazioniFascicolazione">Informazioni di fascicolazione</param>
    ''' <returns>True se la funzione è andata a buon fine, false altrimenti</returns>
    Public Overridable Function FattDiffInterattiva_CreaArrayValoriChiaviPerFascicolazioneAutomatica(ByVal tipoDoc As String, _
                                                                ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        ' Key fields of the invoice, plus the registration data used to look for a linked passive
        ' e-invoice.
        Dim dtOrdini As DataTable = Nothing
        Dim oVeFDIn As CLEVEFDIN = Nothing
        Dim ditta As String = ""
        Dim tipork As String = ""
        Dim anno As Integer = 0
        Dim serie As String = ""
        Dim numDoc As Integer = 0
        Dim dtTesta As DataTable = Nothing
        ' Defaults kept when the header is not found: number 0 skips the passive e-invoice lookup.
        Dim dtRegEC As Date = New Date(1900, 1, 1)
        Dim numRegEC As Integer = 0
        Dim bFatturaPassivaCollegata As Boolean = False
        Dim nomeFattElettrPass As String = ""
        Dim idSdi As String = ""

        Try
            '-- Controllo presenza campi BF
            If Not Me.Test_BusinessFile Then Return False

            '-- Preparo l'arraylist
            listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

            oVeFDIn = Me.Entity
            ' Without a TESTMAG row there is no document key, so no list is built and False is
            ' returned.
            If oVeFDIn.dsShared Is Nothing OrElse oVeFDIn.dsShared.Tables.Count = 0 OrElse oVeFDIn.dsShared.Tables("TESTMAG").Rows.Count = 0 Then Return False

            '-- Recupero la chiave del documento da fascicolare
            ditta = NTSCStr(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("codditt"))
            tipork = NTSCStr(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_tipork"))
            anno = NTSCInt(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_anno"))
            serie = NTSCStr(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_serie"))
            numDoc = NTSCInt(oVeFDIn.dsShared.Tables("TESTMAG").Rows(0).Item("tm_numdoc"))

            '-- Leggo i dati di testata della fattura da fascicolare
            dtTesta = ocldHhBusF.DocMag_GetTesta(ditta, tipork, anno, serie, numDoc)
            ' Registration date and number are read from the stored header, not from the dataset
            ' being edited.
            If Not (dtTesta Is Nothing) AndAlso dtTesta.Rows.Count > 0 Then
                dtRegEC = NTSCDate(dtTesta.Rows(0).Item("tm_datregef"))
                numRegEC = NTSCInt(dtTesta.Rows(0).Item("tm_numregef"))
            End If

            '-- Recupero gli ordini legati alla fatture differite
            dtOrdini = ocldHhBusF.FattDiff_GetOrdini(oVeFDIn.dsShared.Tables("ELENCODDT"))

            '-- Se prima nata e' legata ad una fatture elettronica passiva
            If numRegEC > 0 AndAlso Not ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(ditta, dtRegEC, numRegEC, bFatturaPassivaCollegata, nomeFattElettrPass, idSdi) Then Return False
            ' Name and SDI id are cleared unless a link was confirmed, so only a linked passive
            ' invoice reaches the keys.
            If Not bFatturaPassivaCollegata Then
                nomeFattElettrPass = ""
                idSdi = ""
            End If

            '-- Creo l'array delle chiavi per il salvataggio in BF
            If Not CLEHHCRAR.FattDiff_CreazioneChiaviFascicolazione(oApp.Db.Nome, ditta, tipork, anno, serie, numDoc, oVeFDIn.dsShared.Tables("ELENCODDT"), _
                                                    dtOrdini, numRegEC, dtRegEC, nomeFattElettrPass, idSdi, listaInformazioniFascicolazione) Then

                ' A failure while building the keys stops the filing chain in
                ' FattDiffInterattiva_FascicolazioneAutomatica.
                Return False
            End If
            '-- Se sono arrivato fino a qua la funzione è andata a buon fine
            Return True

        Catch ex As Exception
            Call GestException(ex)

        End Try

    End Function

    ''' <summary>
    ''' Opens the passive e-invoice lookup form filtered on the given account and copies the chosen
    ''' row's fields into the ByRef arguments; returns False when BusinessFile fields are missing,
    ''' no caller form exists or nothing is chosen.
    ''' </summary>
    Public Overridable Function FattDiffInterattiva_ZoomFattElettrPass(ByVal conto As Integer, _
                                                 ByRef nomeFattura As String, ByRef idSdi As String, ByRef dataXML As Date, _
                                                 ByRef numeroDocXML As String, ByRef serieXML As String, ByRef numDocXML As Integer, _
                                                 ByRef contoXML As Integer, ByRef strErrore As String) As Boolean

        ' Parameter object shared with the child form: strParam and ctlPar2 go in, bPar1 and
        ' ctlPar1 come back.
        Dim oParBMS As New CLE__CLDP
        Dim rowFatt As DataRow = Nothing

        strErrore = ""
        Try
            '-- Controllo presenza campi BF
            If Not Me.Test_BusinessFile Then Return False
            ' The child form is started through the caller form's menu, so a caller form is
            ' required.
            If Me.FormChiamante Is Nothing Then Return False

            'Scrivo i parametri
            oParBMS.strParam = enumFattElettrPassZoomFrom.FROM_FATDIFFINT.ToString
            oParBMS.ctlPar2 = conto


            '-- Richiamo dell'anagrafica fattura elettronica
            Call Me.FormChiamante.oMenu.RunChild("SytaVan", "FRMQQFAEP", "", Me.strDittaCorrente, "", "BNQQFAEP", oParBMS, "", True, True)

            ' When the child form leaves bPar1 False no row is read and the output arguments keep
            ' their previous values.
            If Not oParBMS.bPar1 Then Return False

            rowFatt = oParBMS.ctlPar1

            nomeFattura = NTSCStr(rowFatt("ie_nome_fattura"))
            idSdi = NTSCStr(rowFatt("ie_id_sdi"))
            dataXML = NTSCDate(rowFatt("ie_dataDoc"))
            numeroDocXML = NTSCStr(rowFatt("ie_numDoc"))
            serieXML = NTSCStr(rowFatt("ie_serieBus"))
            numDocXML = NTSCInt(rowFatt("ie_numDocBus"))
            contoXML = NTSCInt(rowFatt("ie_contoBus"))

            Return True

        Catch ex As Exception
            ' Unlike the other methods, errors here are reported through strErrore rather than
            ' GestException.
            strErrore = ex.Message
            Return False
        End Try

    End Function

#End Region

End Class
