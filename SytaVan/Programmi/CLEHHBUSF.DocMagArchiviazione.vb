' Archives and files warehouse documents in BusinessFile, working on the header row (table TESTA)
' and the body rows (table CORPO) of the shared dataset held by the Entity. Automatic archiving
' first checks that the module is enabled and that archiving is configured for the document's type
' and series. It then exports each printable report of the document to a temporary PDF file and
' hands the collected paths to the archiving step. Automatic filing builds a list of key values
' for the document, including its Prima Nota key and any linked passive electronic invoice, checks
' that filing is allowed and then runs it; the toolbar entry also shows the resulting album.
' Further helpers read the document number from whichever column the row offers, and display a
' linked passive electronic invoice with one of two rendering variants.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Collections.Generic
Imports System.Xml.XPath
Imports System.Data

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Variabili"

#End Region

#Region "Documenti di magazzino"

    ''' <summary>
    ''' Archiviazione automatica dei documenti di magazzino.
    ''' </summary>
    ''' <param name="informazioniSalvataggio"></param>
    ''' <param name="bArchiviazioneMassiva"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function DocMag_ArchiviazioneAutomatica(ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio,
                                                    ByVal bArchiviazioneMassiva As Boolean,
                                                    ByRef strErrore As String
                                                    ) As Boolean
        ' The same variable is passed to both the configuration check and the archiving call
        ' below, so both work on one value.
        Dim nCatAll As Integer = 0
        Dim arrFileDaArchiviare() As String = Nothing
        Dim objEntity As CLEVEBOLL = Nothing

        Try

            'Controllo se il modulo di BusinessFile è abilitato
            If Not Test_BusinessFile() Then Return False

            objEntity = Entity

            'Controllo se posso effettuare l'archiviazione automatica
            If Not Me.ArchiviazioneAutomaticaPossibile("DOC_MAG",
                                                        NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                                                        NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                                                        "*",
                                                        nCatAll,
                                                        bArchiviazioneMassiva) Then
                ' Only this refusal fills strErrore in this function; the module check and a
                ' failed PDF export return False and leave strErrore as the caller passed it.
                strErrore = "Archiviazione automatica non impostata per il tipo documento in esame"
                Return False
            End If

            'Creo i file da archiviare
            If Not Me.DocMag_GeneraPDF(arrFileDaArchiviare) Then Return False

            'Eseguo l'archiviazione automaticamente dei documenti di magazzino
            If Not Me.EseguiArchiviazioneAutomatica("DOC_MAG",
                                                    NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                                                    NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                                                    "*",
                                                    informazioniSalvataggio,
                                                    nCatAll,
                                                    arrFileDaArchiviare,
                                                    bArchiviazioneMassiva,
                                                    strErrore) Then Return False

            ' Reached only when the module check, the configuration check, the PDF export and the
            ' archiving call all succeed.
            Return True
        Catch Err As Exception
            ' After the exception is reported the function ends without a Return, so a Boolean
            ' function yields False.
            GestException(Err)
        End Try
    End Function

    ''' <summary>
    ''' Questa funzione crea degli array contenenti i Path dei file da salvare in Business File.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function DocMag_GeneraPDF(ByRef listaPDF As String()) As Boolean
        Dim strFormulaVis As String = ""
        Dim RepModello As String = "BSVEBOLL.rpt" 'report di default
        Dim numCliPVR As String
        Dim iI As Integer
        Dim strSelect As String = ""
        Dim aParam As Object
        Dim ww As Integer
        Dim pathTempFile As String = ""
        Dim oEntityCorrect As CLEVEBOLL = Nothing
        Dim objMenu As CLE__MENU = Nothing
        Dim strUserObjectCode As String = "bsveboll" 'Codice da utilizzare per estrarre gli eventuali report personali dell'utente.
        Dim bVisMultireport As Boolean = False

        Try
            ' Starts with a single empty slot. Each exported file grows the array by one and is
            ' stored one below the new upper bound, so the array always ends with one unassigned
            ' element: after two files it has three elements, the third left empty.
            ReDim listaPDF(0)

            oEntityCorrect = Entity
            objMenu = oApp.oMenu

            'I documenti di carico provenienti dalla produzione non dovrebbero più esistere.
            If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString.ToUpper = "U" Then
                ' Type U is refused before any report is prepared, so no temporary file is created
                ' for it.
                GestMessaggi("", False, "Per gli scarichi a produzione non è ammessa l'archiviazione automatica")
                Return False
            End If

            'Seleziono il codice del report visuale
            If NTSCInt(oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                ' A non-zero et_valuta takes precedence over et_scorpo = "S", which takes
                ' precedence over the default; e.g. valuta 0 and scorpo "s" gives Reports2, since
                ' the flag is upper-cased before comparing.
                strFormulaVis = "Reports3"
            Else
                If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                    strFormulaVis = "Reports2"
                Else
                    strFormulaVis = "Reports1"
                End If
            End If

            'Seleziono il report di stampa in base alla parte testata di movmag***************************************
            Select Case oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString.ToUpper
                ' Each group of types selects its own report family and picks within it by the
                ' same currency/scorporo rule used above. A type outside every Case keeps the
                ' BSVEBOLL.rpt default. Example: type "B" with et_valuta 0 and et_scorpo "S" gives
                ' BSVEBOLC.RPT.
                Case "A", "N", "E", "C", "J", "L"
                    If NTSCInt(oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        RepModello = "BSVEFATV.RPT"
                    Else
                        If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            RepModello = "BSVEFATC.RPT"
                        Else
                            RepModello = "BSVEFATI.RPT"
                        End If
                    End If

                Case "B", "M", "Z", "T"
                    If NTSCInt(oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        RepModello = "BSVEBOLV.RPT"
                    Else
                        If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            RepModello = "BSVEBOLC.RPT"
                        Else
                            RepModello = "BSVEBOLL.RPT"
                        End If
                    End If

                Case "W"
                    If NTSCInt(oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        RepModello = "BSVEPRBV.RPT"
                    Else
                        If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            RepModello = "BSVEPRBC.RPT"
                        Else
                            RepModello = "BSVEPRBN.RPT"
                        End If
                    End If

                Case "F", "I"
                    If NTSCInt(oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        RepModello = "BSVERIFV.RPT"
                    Else
                        If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            RepModello = "BSVERIFC.RPT"
                        Else
                            RepModello = "BSVERIFI.RPT"
                        End If
                    End If

                Case "S"
                    If NTSCInt(oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_valuta")) <> 0 Then
                        RepModello = "BSVEFRFV.RPT"
                    Else
                        If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_scorpo").ToString.ToUpper = "S" Then
                            RepModello = "BSVEFRFC.RPT"
                        Else
                            RepModello = "BSVEFRFI.RPT"
                        End If
                    End If
            End Select
            '**********************************************************************************************************

            numCliPVR = ""
            'se trovo in testa una riga di vendita a cliente e sono configurato per gestire PVR
            'genero il codice di controllo per il PVR
            If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString.ToUpper = "A" _
            AndAlso oEntityCorrect.bGestPVR Then
                'estraggo il numero cliente dalla chiave
                numCliPVR = objMenu.GetSettingBus("OPZIONI", ".", ".", "NsNumCliPVR", "", " ", "")
                'completo il numero cliente con zeri iniziali
                For iI = 1 To 6 - Len(numCliPVR)
                    ' Left-pads the configured number with zeros to six characters; "1234" makes
                    ' the loop run twice, giving "001234", while a value six or more characters
                    ' long is left unchanged.
                    numCliPVR = "0" & numCliPVR
                Next
                ' A two-character prefix is chosen from whether the document carries a currency
                ' and whether the application currency is EUR, the two branches swapping the
                ' prefixes. The check computed by CLN__STD.calcolaPVRCheck on the whole string is
                ' then appended, and the result reaches the report as NUMCLIPVR.
                If NTSCInt(oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_valuta")) = 0 Then
                    numCliPVR = IIf(oApp.ValutaCorrente = "EUR", "03", "01").ToString & numCliPVR
                Else
                    numCliPVR = IIf(oApp.ValutaCorrente = "EUR", "01", "03").ToString & numCliPVR
                End If
                numCliPVR = numCliPVR & CLN__STD.calcolaPVRCheck(numCliPVR)
            End If

            ' Executed before the selection formula is built and before the reports are
            ' initialised.
            oEntityCorrect.RunQueryBeforePrint("BSVEBOLL")

            ' Record selection formula restricting the report to this document: company, year,
            ' number (read through DocMag_Ordini_Testa_GetCampoNumero), series and type, excluding
            ' rows whose mm_stasino is 'N'. The text values are inserted between single quotes.
            strSelect = "{MOVMAG.codditt} = '" & oEntityCorrect.strDittaCorrente &
                        "' And {MOVMAG.mm_anno} = " & oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_anno").ToString &
                        " AND {MOVMAG.mm_numdoc} = " & DocMag_Ordini_Testa_GetCampoNumero(oEntityCorrect.dsShared.Tables("TESTA").Rows(0)).ToString &
                        " AND {MOVMAG.mm_serie} = '" & oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_serie").ToString &
                        "' AND {MOVMAG.mm_tipork} = '" & oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString & "'" &
                        " AND {MOVMAG.mm_stasino} <> 'N'"

            ' When KEYMAG is in use, the formula also ties its warehouse to the movement's
            ' warehouse.
            If oEntityCorrect.bUsaKeyMag Then strSelect = strSelect & " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"

            ' The type is read here from dttET, not from TESTA; for type B, rows with mm_stasino
            ' 'D' are excluded as well.
            If oEntityCorrect.dttET.Rows(0).Item("et_tipork").ToString = "B" Then
                strSelect &= " AND {MOVMAG.mm_stasino}<>'D'"
            End If


            'BusinessFile
            If Me.ocldHhBusF.UsaRamoReportPers(strUserObjectCode & "_BF") Then
                strUserObjectCode = strUserObjectCode & "_BF"
            End If

            bVisMultireport = VisualizzaFormMultireport(strUserObjectCode, NTSCStr(oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_tipork")))

            If bVisMultireport = True And Me.FormChiamante Is Nothing Then
                ' A multireport form cannot be shown without a calling form, so the export is
                ' refused with a message instead of being attempted.
                GestMessaggi("", False, "Attenzione: archiviazione automatica non effettuabile per la gestione documenti di magazzino in quanto è presente l'opzione di visualizzazione del multireport ma non è presente una form di riferimento")
                Return False
            End If

            ' The flag is set only for the ReportPEInit call below and is restored right after it;
            ' the Finally block restores it again if the initialisation throws.
            objMenu.oCrpe.NTSPROJECT_bForceNoViewFormMultireport = Not bVisMultireport

            aParam = objMenu.ReportPEInit(oEntityCorrect.strDittaCorrente, Me.FormChiamante, strUserObjectCode, strFormulaVis, oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString, 0, 0, RepModello, False, "Stampa documento", False)
            RestoreDefaultForceNoViewFormMultireport()
            ' A Nothing result stops the export with False, and listaPDF is left with only its
            ' empty slot.
            If aParam Is Nothing Then Return False
            ' The loop starts at column 1 of the second dimension, so column 0 is never used. In
            ' each column, row 0 holds the handle passed to every PE call, row 2 is compared with
            ' userep1selectionformula, and rows 3 to 12 are checked for text.
            For ww = 1 To UBound(aParam, 2)
                ' A report whose row 2 holds any non-empty value other than
                ' userep1selectionformula (compared case-insensitively) gets a notice and is
                ' skipped completely, so no PDF is produced for it.
                If Not CType(aParam, Array).GetValue(2, ww) Is Nothing AndAlso CType(aParam, Array).GetValue(2, ww) <> "" Then
                    If CStr(CType(aParam, Array).GetValue(2, ww)).ToLower <> "userep1selectionformula" Then
                        GestMessaggi("MSG_INFO", False, "Nella gestione documenti di magazzino c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede una selection formula personalizzata tramite registro di Business")
                        Continue For
                    End If
                End If
                ' PREZZOINBOLLA is set for type B from the header's xx_przbol, and NUMCLIPVR for
                ' type A; both are passed as quoted literals. NUMCLIPVR is an empty string when
                ' PVR is not handled.
                If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString = "B" Then
                    objMenu.PESetFormula(NTSCInt(CType(aParam, Array).GetValue(0, ww)), "PREZZOINBOLLA", "'" & oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("xx_przbol").ToString & "'")
                End If
                If oEntityCorrect.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString = "A" Then
                    objMenu.PESetFormula(NTSCInt(CType(aParam, Array).GetValue(0, ww)), "NUMCLIPVR", "'" & numCliPVR & "'")
                End If
                objMenu.PESetSelectionFormula(NTSCInt(CType(aParam, Array).GetValue(0, ww)), strSelect)
                ' Non-blank values in rows 3 to 12 only raise a notice, once per non-blank row,
                ' and unlike the case above the report is still exported.
                For iI = 3 To 12
                    If Trim(CStr(CType(aParam, Array).GetValue(iI, ww))) <> "" Then
                        GestMessaggi("MSG_INFO", False, "Nella gestione documenti di magazzino c'è un report che non può essere archiviato automaticamente in BusinessFile in quanto possiede delle formule personalizzate tramite registro di Business")
                    End If
                Next
                ' A report with a zero handle is not exported. The temporary name carries the
                ' column index, e.g. BNVEBOLL_2.pdf for column 2. Any leftover file with that name
                ' is deleted first, so the existence test below reflects this export only.
                If NTSCInt(CType(aParam, Array).GetValue(0, ww)) <> 0 Then
                    pathTempFile = System.IO.Path.Combine(oApp.AscDir, "BNVEBOLL_" & CStr(ww) & ".pdf")
                    If File.Exists(pathTempFile) Then File.Delete(pathTempFile)
                    ' PDF mode stays on while the output path is set, the export runs and the
                    ' report is closed, and is switched off right after. The Finally block also
                    ' switches it off if one of these calls throws.
                    objMenu.ReportbPDF = True
                    objMenu.ReportPDF(NTSCInt(CType(aParam, Array).GetValue(0, ww)), pathTempFile)
                    objMenu.ReportPEVaiPDF(NTSCInt(CType(aParam, Array).GetValue(0, ww)))
                    objMenu.ReportPEClosePDF(NTSCInt(CType(aParam, Array).GetValue(0, ww)))
                    objMenu.ReportbPDF = False
                    ' Only files that were actually written are added, so a report that produced
                    ' no file is left out without a message.
                    If My.Computer.FileSystem.FileExists(pathTempFile) Then
                        ReDim Preserve listaPDF(UBound(listaPDF) + 1)
                        listaPDF(UBound(listaPDF) - 1) = pathTempFile
                    End If
                End If
            Next

            ' True is returned even when every report was skipped; in that case listaPDF holds
            ' only its empty slot and the caller receives no paths.
            Return True

        Catch Err As Exception
            GestException(Err)
        Finally
            ' Runs on every exit, including the early returns, so the multireport flag and PDF
            ' mode are reset before any later print.
            RestoreDefaultForceNoViewFormMultireport()
            If Not objMenu Is Nothing Then objMenu.ReportbPDF = False
        End Try
    End Function

    ''' <summary>
    ''' Permette di visualizzare il fascicolo automatico in modalità "istantaneo".
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub DocMag_VisualizzaFascicoloAutomaticoDaToolbar()
        Dim objInformazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim bTemporaneo As Boolean = False
        Dim objEntity As CLEVEBOLL = Nothing

        Try
            ' Both the integration and the archiving modules must be enabled; otherwise the sub
            ' ends here without showing anything.
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then Return

            objEntity = Entity

            If Not Me.DocMag_TestEventiBusinessFilePossibili(True, False) Then Return

            ' A document not yet saved (bNew) is filed as temporary, and a stored one is filed
            ' normally.
            If objEntity.bNew Then
                bTemporaneo = True
            Else
                bTemporaneo = False
            End If

            ' The filing object is created inside DocMag_FascicolazioneAutomatica and comes back
            ' through the ByRef argument, which is why it starts as Nothing here. True is passed
            ' as bVisMsgFascicolazioneNonAmmessa. The album is shown only if the filing succeeded.
            If Not Me.DocMag_FascicolazioneAutomatica(NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                                                       NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                                                       bTemporaneo,
                                                       objInformazioniFascicolazione,
                                                       True) Then Return

            'Istanzio il WebService e visualizzo l'album.
            Me.VisualizzaFascicoloAutomatico("DOC_MAG", objInformazioniFascicolazione)

        Catch Err As Exception
            GestException(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Fascicola automaticamente il documento di magazzino.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function DocMag_FascicolazioneAutomatica(ByVal tipoDoc As String,
                                                                ByVal serie As String,
                                                                ByVal bTemporaneo As Boolean,
                                                                ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio,
                                                                ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            ' A new object replaces whatever the caller passed, so no keys from a previous call
            ' are carried over. The keys must be built first, because both the permission check
            ' and the filing receive this object.
            informazioniFascicolazione = New Utility.ClsBusSalvataggio()

            'Creo l'array dei valori delle chiavi.
            If Not Me.DocMag_CreaArrayValoriChiaviPerFascicolazioneAutomatica(tipoDoc,
                                                                              informazioniFascicolazione.ListaInfoSalvataggio) Then Return False

            'Controllo se posso effettuare la fascicolazione automatica
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione,
                                                    "DOC_MAG",
                                                    tipoDoc,
                                                    serie,
                                                    "*",
                                                    bVisMsgFascicolazioneNonAmmessa) Then Return False

            'Eseguo la fascicolazione automatica
            If Not EseguiFascicolazioneAutomatica("DOC_MAG",
                                                  tipoDoc,
                                                  bTemporaneo,
                                                  informazioniFascicolazione) Then Return False

            ' Reached only when key creation, the permission check and the filing all succeed.
            Return True

        Catch Err As Exception
            ' After the exception is reported the function ends without a Return and so yields
            ' False.
            GestException(Err)
        End Try
    End Function

    ''' <summary>
    ''' Crea l'array dei valori da passare successivamente al webservice che si occuperà della fascicolazione automatica.
    ''' </summary>
    ''' <param name="tipoDoc"></param>
    ''' <param name="listaInformazioniFascicolazione"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function DocMag_CreaArrayValoriChiaviPerFascicolazioneAutomatica(ByVal tipoDoc As String,
                                                                                        ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim objEntity As CLEVEBOLL = Nothing
        Dim codiceDitta As String = ""
        Dim tipoOrdine As String = ""
        Dim anno As Integer = 0
        Dim serie As String = ""
        Dim numeroDocumento As Integer = 0
        Dim dtMovMag As DataTable = Nothing
        Dim datRegEfc As Date = #1/1/1900#
        Dim numRegEfc As Integer = 0
        Dim nomeFattElettrPass As String = ""
        Dim idSdi As String = ""
        Dim bLegataFattElettrPass As Boolean = False

        Try
            'Controllo se il modulo di BusinessFile è abilitato
            If Not Me.Test_BusinessFile() Then Return False

            ' The list is replaced only after the module check. Any later False return therefore
            ' leaves the caller with this new list, possibly partly filled.
            listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

            objEntity = Entity

            ' Without a header row there is nothing to build the keys from, so the function gives
            ' up before reading any field.
            If objEntity.dsShared Is Nothing OrElse
                objEntity.dsShared.Tables.Count = 0 OrElse
                objEntity.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            codiceDitta = NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("codditt"))
            tipoOrdine = NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("et_tipork"))
            anno = NTSCInt(objEntity.dsShared.Tables("TESTA").Rows(0)("et_anno"))
            serie = NTSCStr(objEntity.dsShared.Tables("TESTA").Rows(0)("et_serie"))
            ' Read through the helper so that a row without et_numdoc falls back to et_numcom.
            numeroDocumento = DocMag_Ordini_Testa_GetCampoNumero(objEntity.dsShared.Tables("TESTA").Rows(0))

            'Prendo la chiave di Prima Nota del movimento di magazzino.
            dtMovMag = Me.ocldHhBusF.DocMag_GetTesta(codiceDitta, tipoOrdine, anno, serie, numeroDocumento)
            ' If the movement header is not found, the Prima Nota key keeps its defaults (1/1/1900
            ' and 0), and the invoice lookup below is skipped because it needs a positive number.
            If Not dtMovMag Is Nothing AndAlso dtMovMag.Rows.Count > 0 Then
                datRegEfc = NTSCDate(dtMovMag.Rows(0)("tm_datregef"))
                numRegEfc = NTSCInt(dtMovMag.Rows(0)("tm_numregef"))
            End If

            'Se ho le chiavi di Prima Nota prendo da lì le informazioni relative all'eventuale fattura elettronica passiva legata alla Prima Nota.
            If numRegEfc > 0 Then
                ' A failed lookup aborts the whole key creation.
                If Not Me.ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(codiceDitta, datRegEfc, numRegEfc, bLegataFattElettrPass, nomeFattElettrPass, idSdi) Then Return False

                ' When no link is found, the name and SDI id are blanked so that no leftover
                ' values reach the keys.
                If Not bLegataFattElettrPass Then
                    nomeFattElettrPass = ""
                    idSdi = ""
                End If
            End If

            'Creo e restituisco la lista contenente tutti i dati da passare al webservice.
            If Not CLEHHCRAR.DocMag_CreazioneChiaviFascicolazione(CType(oApp.Db, CLA__DBAS).Nome, codiceDitta, tipoOrdine, anno, serie, numeroDocumento, objEntity.dsShared.Tables("CORPO"), numRegEfc, datRegEfc, nomeFattElettrPass, idSdi, listaInformazioniFascicolazione) Then Return False

            ' At this point the caller's list has been filled by
            ' CLEHHCRAR.DocMag_CreazioneChiaviFascicolazione, using the database name, the
            ' document key, the body rows (CORPO) and the Prima Nota and invoice data gathered
            ' above.
            Return True

        Catch Err As Exception
            GestException(Err)
        End Try
    End Function


    ''' <summary>
    ''' Effettua il controllo per sapere se il campo passato in input è in formato numerico o carattere (per compatibilità).
    ''' Attenzione: questo criterio vale solo per le testate dei documenti di magazzino di tipo ordine.
    ''' </summary>
    ''' <param name="drTesta"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function DocMag_Ordini_Testa_GetCampoNumero(ByVal drTesta As System.Data.DataRow) As Integer
        Dim nNumDoc As Integer = 0

        If Not drTesta Is Nothing Then
            Try
                ' If reading et_numdoc throws, for instance because the row has no such column,
                ' the number is taken from et_numcom instead. A Nothing row gives 0.
                nNumDoc = NTSCInt(drTesta("et_numdoc"))
            Catch ex As Exception
                nNumDoc = NTSCInt(drTesta("et_numcom"))
            End Try
        End If

        Return nNumDoc
    End Function

    ''' <summary>
    ''' Effettua il controllo per sapere se il campo passato in input è in formato numerico o carattere (per compatibilità).
    ''' Attenzione: questo criterio vale solo per i corpi dei documenti di magazzino di tipo ordine.
    ''' </summary>
    ''' <param name="drCorpo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function DocMag_Ordini_Corpo_GetCampoNumero(ByVal drCorpo As System.Data.DataRow) As Integer
        Dim nNumDoc As Integer = 0

        If Not drCorpo Is Nothing Then
            Try
                ' Same fallback as for the header: ec_numdoc first, then ec_numcom if the first
                ' read throws, and 0 for a Nothing row.
                nNumDoc = NTSCInt(drCorpo("ec_numdoc"))
            Catch ex As Exception
                nNumDoc = NTSCInt(drCorpo("ec_numcom"))
            End Try
        End If

        Return nNumDoc
    End Function

    ''' <summary>
    ''' Visualizza la fattura elettronica passiva legata ai dati passati in input.
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="anno"></param>
    ''' <param name="tipork"></param>
    ''' <param name="serie"></param>
    ''' <param name="numDoc"></param>
    ''' <param name="nomeFattElettrPass"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function DocMag_VisualizzaFattElettrPass(ByVal codditt As String,
                                                                ByVal anno As Short,
                                                                ByVal tipork As String,
                                                                ByVal serie As String,
                                                                ByVal numDoc As Integer,
                                                                ByVal nomeFattElettrPass As String,
                                                                ByVal idSdi As String) As Boolean
        Dim bLegata As Boolean = False

        Try
            ' The company passed on is the Entity's current one. A failed check is treated the
            ' same as no link, so the user sees the same message in both cases.
            If Not Me.DocMag_IsLegataConFattElettrPassiva(Me.Entity.strDittaCorrente, anno, tipork, serie, numDoc, nomeFattElettrPass, idSdi, bLegata) Then
                bLegata = False
            End If

            If Not bLegata Then
                GestMessaggi("", False, "Nessuna fattura elettronica passiva è legata al documento")
                Return False
            End If

            'Visualizzo la fattura elettronica passiva presente in archivio.
            If Not Me.FattElettrPassive_Renderizzazione(nomeFattElettrPass, idSdi) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
            ' Unlike several functions above, this one returns False explicitly after reporting
            ' the exception.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Visualizza la fattura elettronica passiva legata ai dati passati in input tramite foglio di stile XSLT2 anzichè XSLT1.
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="anno"></param>
    ''' <param name="tipork"></param>
    ''' <param name="serie"></param>
    ''' <param name="numDoc"></param>
    ''' <param name="nomeFattElettrPass"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function DocMag_VisualizzaFattElettrPassXslt2(ByVal codditt As String,
                                                                ByVal anno As Short,
                                                                ByVal tipork As String,
                                                                ByVal serie As String,
                                                                ByVal numDoc As Integer,
                                                                ByVal nomeFattElettrPass As String,
                                                                ByVal idSdi As String) As Boolean
        Dim bLegata As Boolean = False

        Try
            ' Same flow as DocMag_VisualizzaFattElettrPass; only the rendering call at the end
            ' differs.
            If Not Me.DocMag_IsLegataConFattElettrPassiva(Me.Entity.strDittaCorrente, anno, tipork, serie, numDoc, nomeFattElettrPass, idSdi, bLegata) Then
                bLegata = False
            End If

            If Not bLegata Then
                GestMessaggi("", False, "Nessuna fattura elettronica passiva è legata al documento")
                Return False
            End If

            'Visualizzo la fattura elettronica passiva presente in archivio.
            If Not Me.FattElettrPassive_RenderizzazioneXslt2(nomeFattElettrPass, idSdi) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Controlla se il documento di magazzino è legato con una fattura elettronica passiva.
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="anno"></param>
    ''' <param name="tipork"></param>
    ''' <param name="serie"></param>
    ''' <param name="numDoc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function DocMag_IsLegataConFattElettrPassiva(ByVal codditt As String,
                                                                     ByVal anno As Integer,
                                                                     ByVal tipork As String,
                                                                     ByVal serie As String,
                                                                     ByVal numDoc As Integer,
                                                                     ByRef nomeFattElettrPass As String,
                                                                     ByRef idSdi As String,
                                                                     ByRef bLegata As Boolean) As Boolean
        Try
            ' A non-blank name passed in counts as linked without querying the database, and the
            ' given name and SDI id are kept as they are.
            bLegata = False

            'Per prima cosa guardo se sono appena arrivato dalla fattura elettronica passiva e quindi posso visualizzarla senza interrogare il database.
            bLegata = NTSCStr(nomeFattElettrPass).Trim <> ""

            If Not bLegata Then
                ' Only with a blank name are bLegata, nomeFattElettrPass and idSdi handed to the
                ' data-layer lookup; a failed lookup returns False.
                If Not Me.ocldHhBusF.DocMag_IsLegataConFattElettrPassiva(codditt, anno, tipork, serie, numDoc, bLegata, nomeFattElettrPass, idSdi) Then Return False
            End If

            Return True

        Catch ex As Exception
            ' Exceptions are reported and turned into False, so callers see the same result as a
            ' failed lookup.
            GestException(ex)
            Return False
        End Try
    End Function

#End Region
End Class
