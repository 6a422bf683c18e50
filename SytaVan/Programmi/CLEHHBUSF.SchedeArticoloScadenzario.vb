' Compiled only when PDAVER is not defined, this part of the class links accounting registrations,
' article records, scadenzario rows and ledger (partitari) rows to the document-integration layer,
' and checks a registration against its linked passive electronic invoice. Each toolbar handler
' reads its keys from the DataRow of the selected grid row and stops early if the integration
' module is disabled or a check fails. It then builds the key objects (ClsBusSalvataggio) and
' hands them to the fascicolazione, archiving, viewing or barcode calls. The invoice check returns
' True for "nothing to object" and False with a message in strErrori.
#If Not PDAVER Then

Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLDUTIUTI
Imports System.Data.SqlTypes
Imports PersonalControls.DataBind
Imports PersonalControls.DataBind.AggiungiRimuoviAnagrafiche
Imports SytaVan.PriceListManagerEngine
Imports SytaVan.CLDSVUTIL
Imports System.xml
Imports Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN



#Region "Primanota"

    ''' <summary>
    ''' Returns True when there is nothing to report: the registration has no linked invoice, its
    ''' causale is excluded, invoice data is missing or the VAT cases do not match. False means
    ''' strErrori holds a question for the user, and erroreBloccante tells the caller whether to
    ''' forbid confirmation. Errors are raised in a fixed order: first the date, then the rate and
    ''' taxable discrepancies, then the document total.
    ''' </summary>
    Public Overridable Function PrimaNota_ControlliFattElettrPass(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, ByVal causale As Integer, ByVal totaleDoc As Decimal, ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByRef erroreBloccante As Boolean, ByRef strErrori As String) As Boolean
        Dim blnRitorno As Boolean = False
        Dim MyEntity As CLECGPRIN = Nothing
        Dim ocldControlliIvaFattElettr As ClsControlliIvaFattElettr = Nothing
        Dim totFattElettr As Decimal = 0
        Dim listCausaliNoCheck As List(Of Integer) = Nothing
        Dim causEsclusaControllo As Boolean = False
        Dim importoBollo As Decimal = 0
        Dim dataScaricoInNTS As Date?
        Dim dtedDatiControllo As New DataTable
        Dim intAliquota As Short = 0
        Dim blnIsCauNoIva As Boolean = False
        Dim intIDDatiGenerali As Integer = 0
        Dim dtCorrenteFattura As DataTable = Nothing
        Dim blnFatturaEstera As Boolean = False
        Dim dtDatiGenerali As New DataTable
        Dim dtRiepilogoFattura As New DataTable
        Dim blnControlloDtRegDtRic As Boolean = True

        Try
            ' Reset the out parameters first so that each early Return True leaves them with no
            ' error.
            erroreBloccante = False
            strErrori = ""

            ' A failure while looking up the link is treated like "not linked", so the
            ' registration is never stopped by that lookup.
            If Not PrimaNota_IsLegataConFattElettrPassiva(codditt, datReg, numReg, nomeFattElettrPass, idSdi, blnRitorno) Then
                Return True
            End If

            If blnRitorno = False Then
                Return True
            End If

            ' With the setting at its default "N", a date error is only a warning the user can
            ' accept. Any other value makes it blocking through erroreBloccante.
            If NTSCStr(Me.ocldHhBusF.GetSettingBus("BNCGPRIN", "OPZIONI", ".", "SbloccoDataRegMaggioreDataRic", " ", " ", "N")).ToUpper.Trim = "N" Then
                blnControlloDtRegDtRic = False
            End If

            'Controlli di coerenza importo documento fat el e importo documento in business
            If Not PrimaNota_GetDataScarico(nomeFattElettrPass, idSdi, dataScaricoInNTS) Then
                strErrori = "Errore durante la lettura dei dati della fattura elettronica collegata" & vbCrLf & vbCrLf & strErrori
                Return False
            End If

            ' Only the calendar dates are compared, with the time dropped. A registration on the
            ' 10th with the invoice received on the 12th gives TotalDays = -2 and an error. The
            ' same day at different hours gives 0 and passes. No download date skips this check.
            If dataScaricoInNTS.HasValue Then
                Dim dataRegistrazione As New Date(datReg.Year, datReg.Month, datReg.Day)
                Dim dataDiScaricoInNTS As New Date(dataScaricoInNTS.Value.Year, dataScaricoInNTS.Value.Month, dataScaricoInNTS.Value.Day)
                Dim ts As TimeSpan = dataRegistrazione.Subtract(dataDiScaricoInNTS)

                If ts.TotalDays < 0 Then
                    strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & vbCrLf & _
                                "La data di registrazione deve essere maggiore o uguale alla data di ricezione della fattura elettronica " & _
                                "(" & dataScaricoInNTS.Value.ToShortDateString() & ")" & vbCrLf & vbCrLf & _
                                "Procedere comunque?" & strErrori
                    If blnControlloDtRegDtRic Then
                        erroreBloccante = True
                    End If
                    Return False
                End If
            End If

            MyEntity = CType(Me.Entity, CLECGPRIN)

            ' Causali listed for the company as excluded skip every amount check that follows. The
            ' date check above still applies to them.
            listCausaliNoCheck = Me.ocldHhBusF.FattElettr_Passiva_ListaCausaliNoCheck(codditt)

            If Not listCausaliNoCheck Is Nothing Then
                For Each caus As Integer In listCausaliNoCheck
                    If caus = causale Then
                        causEsclusaControllo = True
                        Exit For
                    End If
                Next
            End If

            If causEsclusaControllo Then
                Return True
            End If

            ocldControlliIvaFattElettr = New ClsControlliIvaFattElettr

            ' Despite the variable name, this holds pn_causale from the first PRINOT row. It is
            ' the code looked up in TABCAUC just below.
            If Not MyEntity.dsShared.Tables("PRINOT") Is Nothing And MyEntity.dsShared.Tables("PRINOT").Rows.Count > 0 Then
                intAliquota = NTSCInt(MyEntity.dsShared.Tables("PRINOT").Rows(0).Item("pn_causale"))
            End If

            Me.ocldHhBusF.ValCodiceDb(intAliquota, "", "TABCAUC", "0", "", dtedDatiControllo)

            ' The causale counts as one with no VAT only when exactly one TABCAUC row is found and
            ' tb_numregi2 is non-zero. No match leaves it False.
            If dtedDatiControllo.Rows.Count = 1 Then
                blnIsCauNoIva = NTSCInt(dtedDatiControllo.Rows(0).Item("tb_numregi2")) <> 0
            End If
            Me.ocldHhBusF.GetIDDatiGenerali(nomeFattElettrPass, idSdi, intIDDatiGenerali, strErrori)

            ' Zero means no stored invoice data was found for this file/SdI id, so there is
            ' nothing to compare.
            If intIDDatiGenerali = 0 Then
                Return True
            End If

            Me.ocldHhBusF.GetDatiGenerali(intIDDatiGenerali, dtDatiGenerali)
            Me.ocldHhBusF.GetDettagli(intIDDatiGenerali, dtCorrenteFattura)
            Me.ocldHhBusF.GetDatiRiepilogo(intIDDatiGenerali, dtRiepilogoFattura)

            If (dtCorrenteFattura Is Nothing OrElse dtCorrenteFattura.Rows.Count = 0) Or (dtDatiGenerali Is Nothing OrElse dtDatiGenerali.Rows.Count = 0) Or (dtRiepilogoFattura Is Nothing OrElse dtRiepilogoFattura.Rows.Count = 0) Then
                Return True
            End If

            ' The invoice counts as foreign only when every detail line has Natura N6. A single
            ' other line leaves the flag False.
            If dtCorrenteFattura.Select("Natura = 'N6'").Length = dtCorrenteFattura.Rows.Count Then
                blnFatturaEstera = True
            End If

            ' And binds tighter than Or, so this is an exclusive or. The checks continue only when
            ' the causale and the invoice agree: both no-VAT/foreign, or both ordinary.
            If blnIsCauNoIva And Not blnFatturaEstera Or Not blnIsCauNoIva And blnFatturaEstera Then
                Return True
            End If

            ' For no-VAT causali the comparison needs the xx_revcharge column. If it is absent, or
            ' any purchase row is marked 'N', the check is skipped.
            If blnIsCauNoIva Then
                If MyEntity.dsShared.Tables("MOVIVA").Columns.Contains("xx_revcharge") Then
                    If MyEntity.dsShared.Tables("MOVIVA").Select("mi_tregiva='A' and xx_revcharge = 'N'").Length > 0 Then
                        Return True
                    End If
                Else
                    Return True
                End If
            End If

            ' Registration side: purchase-register VAT rows ('A') in rate order. Their taxable
            ' goes into the third AddImponibile argument. For no-VAT causali the rate is forced to
            ' 0, so it can match the zero-rate lines of a foreign invoice.
            For Each aliquota As DataRow In MyEntity.dsShared.Tables("MOVIVA").Select("mi_tregiva='A'", "mi_aliqiva")

                If blnIsCauNoIva Then
                    If NTSCStr(aliquota.Item("xx_revcharge")) <> "N" Then
                        ocldControlliIvaFattElettr.AddImponibile(0, 0, NTSCDec(aliquota.Item("mi_imponib")))
                    End If
                Else
                    ocldControlliIvaFattElettr.AddImponibile(NTSCDec(aliquota.Item("mi_aliqiva")), 0, NTSCDec(aliquota.Item("mi_imponib")))
                End If
            Next

            ' Invoice side: each summary line adds its rate and taxable in the second argument, so
            ' both sources are paired per rate inside ClsControlliIvaFattElettr.
            For Each elaboraAliqofertura As DataRow In dtRiepilogoFattura.Rows
                ocldControlliIvaFattElettr.AddImponibile(NTSCDec(elaboraAliqofertura.Item("AliquotaIVA")), NTSCDec(elaboraAliqofertura.Item("ImponibileImporto")), 0)
            Next

            importoBollo = NTSCDec(dtDatiGenerali.Rows(0).Item("ImportoBollo"))

            totFattElettr = NTSCDec(dtDatiGenerali.Rows(0).Item("ImportoTotaleDocumento"))

            ' The stamp duty is passed in, presumably so CheckCoerenzaAliquote can take it into
            ' account. A False result returns at once with whatever strErrori it set. A True
            ' result with text in strErrori means discrepancies, which are wrapped in a question
            ' below.
            If Not ocldControlliIvaFattElettr.CheckCoerenzaAliquote(importoBollo, strErrori) Then
                Return False
            End If

            If strErrori.Trim <> "" Then
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & _
                            "Risultano le seguenti discrepanze tra aliquote/imponibili iva della registrazione Business e della fattura elettronica: " & vbCrLf & strErrori & vbCrLf & vbCrLf & _
                            "Confermare comunque la registrazione?"
                Return False
            End If

            ' A missing total is rebuilt from the summary as taxable plus tax. For example, lines
            ' of 100 + 22 and 50 + 0 give 172.
            If totFattElettr = 0 Then
                For Each imponibile As DataRow In dtRiepilogoFattura.Rows
                    totFattElettr += NTSCDec(imponibile.Item("ImponibileImporto")) + NTSCDec(imponibile.Item("Imposta"))
                Next
            End If

            ' An exact Decimal comparison, so even a one-cent difference raises the question.
            ' erroreBloccante stays False, so the user may confirm anyway.
            If totaleDoc <> totFattElettr Then
                strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & _
                            "L'importo della registrazione: " & totaleDoc & "€ differisce da quello della fattura eletronica che è di: " & totFattElettr & "€." & vbCrLf & _
                            "Confermare comunque la registrazione?"

                Return False
            End If

        Catch ex As Exception
            ' The full exception text becomes the message. erroreBloccante is still False, so the
            ' caller sees an error it may override.
            strErrori = ex.ToString
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Shows the passive invoice linked to a registration of the current company. It returns False
    ''' with no message when the link lookup fails, and with a message when nothing is linked. On an
    ''' exception it returns False after GestException.
    ''' </summary>
    Public Overridable Function PrimaNota_VisualizzaFattElettrPass(ByVal datReg As Date, ByVal numReg As Integer, ByVal nomeFattElettrPass As String, ByVal idSdi As String) As Boolean
        Dim legataconFatt As Boolean = False

        Try
            If Not PrimaNota_IsLegataConFattElettrPassiva(Me.Entity.strDittaCorrente, datReg, numReg, nomeFattElettrPass, idSdi, legataconFatt) Then
                Return False
            End If

            If Not legataconFatt Then
                GestMessaggi("", False, "Nessuna fattura elettronica passiva è legata alla registrazione")
                Return False
            End If

            If Not FattElettrPassive_Renderizzazione(nomeFattElettrPass, idSdi) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Same flow as PrimaNota_VisualizzaFattElettrPass. Only the rendering step differs: it uses
    ''' the XSLT 2 variant.
    ''' </summary>
    Public Overridable Function PrimaNota_VisualizzaFattElettrPassXslt2(ByVal datReg As Date, ByVal numReg As Integer, ByVal nomeFattElettrPass As String, ByVal idSdi As String) As Boolean
        Dim legataconFatt As Boolean = False

        Try

            If Not PrimaNota_IsLegataConFattElettrPassiva(Me.Entity.strDittaCorrente, datReg, numReg, nomeFattElettrPass, idSdi, legataconFatt) Then
                Return False
            End If

            If Not legataconFatt Then
                GestMessaggi("", False, "Nessuna fattura elettronica passiva è legata alla registrazione")
                Return False
            End If

            If Not FattElettrPassive_RenderizzazioneXslt2(nomeFattElettrPass, idSdi) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

#Region "Schede artcolo"

    ''' <summary>
    ''' The article-record handlers pass only the company and km_codart of the row to the matching
    ''' Articoli_ method, with False as the last argument.
    ''' </summary>
    Public Overridable Sub SchedeArticolo_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)

        Try

            Articoli_VisualizzaFascicoloAutomaticoDaToolbar(NTSCStr(drCorrente.Item("codditt")), NTSCStr(drCorrente.Item("km_codart")), False)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub SchedeArticolo_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)

        Try

            Articoli_ArchiviazioneDaToolbar(NTSCStr(drCorrente.Item("codditt")), NTSCStr(drCorrente.Item("km_codart")), False)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub SchedeArticolo_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)

        Try

            Articoli_VisualizzazioneDaToolbar(NTSCStr(drCorrente.Item("codditt")), NTSCStr(drCorrente.Item("km_codart")), False)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: module check, then extra info from the data layer, then the overridable hook,
    ''' which can alter the info or cancel. Only after that is the barcode string built from the
    ''' article code and printed. A build failure shows strErrori as an error message.
    ''' </summary>
    Public Overridable Sub SchedeArticolo_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)
        Dim strStringa As String = ""
        Dim strStringaInfoAggiuntive As String = ""
        Dim strErrori As String = ""

        Try
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            If Not Me.ocldHhBusF.Articoli_GetInfoPerBarcode(NTSCStr(drCorrente.Item("codditt")), NTSCStr(drCorrente.Item("km_codart")), strStringaInfoAggiuntive) Then Exit Sub

            If Not SchedeArticolo_IntegraStringaBarcode(drCorrente, strStringaInfoAggiuntive) Then Exit Sub

            If Not objSdk.CosruisciStringaPerBarcode_Articoli(NTSCStr(drCorrente.Item("km_codart")), strStringa, strErrori) Then
                GestMessaggi("", True, strErrori)
                Exit Sub
            End If

            Me.StampaBarcode(False, strStringa, , strStringaInfoAggiuntive)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Extension point with no logic here. It leaves strInfoBarcode unchanged and returns True. An
    ''' override that returns False cancels the barcode print.
    ''' </summary>
    Public Overridable Function SchedeArticolo_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        Try
            'da utilizzare nel progetto principale 

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks the partitario entity (CLECGPART): the file check must pass, dsSharedPers must exist,
    ''' and its PRINOT table must have at least one registration row. A message is shown for each
    ''' failure.
    ''' </summary>
    Public Overridable Function SchedeArticolo_TestEventiBusinessFilePossibili() As Boolean
        Dim dcClienti As CLECGPART = Nothing

        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            dcClienti = CType(Me.Entity, CLECGPART)

            If dcClienti.dsSharedPers Is Nothing Then
                GestMessaggi("", False, "Datatable dati partitario non valorizzato")
                Return False
            End If

            If dcClienti.dsSharedPers.Tables("PRINOT").Rows.Count = 0 Then
                GestMessaggi("", False, "Occorre selezionare una registrazione")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

#Region "Stampa scadenzario"

    ''' <summary>
    ''' For a scadenzario row, the causale, date and number (sc_ fields) identify the registration.
    ''' The keys are built, the fascicolazione is checked and then run, and only when both succeed
    ''' is the resulting folder displayed.
    ''' </summary>
    Public Overridable Sub StampaScadenzario_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)
        Dim objClsElemComuni As ClsBusSalvataggio = Nothing
        Dim objClsELemSpecifici As ClsBusSalvataggio = Nothing
        Dim intcausale As Integer = 0

        Try
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            If Not StampaScadenzario_TestEventiBusinessFilePossibili() Then Exit Sub

            intcausale = NTSCInt(drCorrente.Item("sc_causale"))

            If Not PrimaNota_CreaArrayValoriChiaviFascicolazione(NTSCStr(drCorrente.Item("codditt")), NTSCDate(drCorrente.Item("sc_datreg")), NTSCStr(drCorrente.Item("sc_numreg")), objClsElemComuni, objClsELemSpecifici) Then Exit Sub

            If Not FascicolazioneAutomaticaPossibile(objClsElemComuni, "PRIMA_NOTA", intcausale, "", "", True) Then Exit Sub

            If Not EseguiFascicolazioneAutomatica("PRIMA_NOTA", intcausale, "", "", True, False, True, objClsElemComuni, objClsELemSpecifici) Then Exit Sub

            Me.VisualizzaFascicoloAutomatico("PRIMA_NOTA", objClsElemComuni)
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Needs both the integration and the archiving modules. The registry number and series start
    ''' as "0" and " " and are filled in by PrimaNota_CercaInfoRegistro before the SDK insert.
    ''' </summary>
    Public Overridable Sub StampaScadenzario_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim objClsComuni As ClsBusSalvataggio = Nothing
        Dim numRegistro As String = "0"
        Dim serieRegistro As String = " "
        Dim intCausale As Integer = 0

        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            If Not StampaScadenzario_TestEventiBusinessFilePossibili() Then Exit Sub

            intCausale = NTSCInt(drCorrente.Item("sc_causale"))

            If Not PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(drCorrente.Item("codditt")), NTSCDate(drCorrente.Item("sc_datreg")), NTSCStr(drCorrente.Item("sc_numreg")), objClsComuni) Then Exit Sub

            If Not PrimaNota_CercaInfoRegistro(NTSCStr(drCorrente.Item("codditt")), NTSCDate(drCorrente.Item("sc_datreg")), NTSCStr(drCorrente.Item("sc_numreg")), numRegistro, serieRegistro) Then Exit Sub

            Me.InserimentoDaSdk("PRIMA_NOTA", intCausale, serieRegistro, numRegistro, objClsComuni)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the keys in viewing mode (first argument True, unlike the archiving path) and opens
    ''' the documents filed under "PRIMA_NOTA".
    ''' </summary>
    Public Overridable Sub StampaScadenzario_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim objComuni As ClsBusSalvataggio = Nothing

        Try
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            If Not StampaScadenzario_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not PrimaNota_CreaArrayValoriChiavi(True, NTSCStr(drCorrente.Item("codditt")), NTSCDate(drCorrente.Item("sc_datreg")), NTSCStr(drCorrente.Item("sc_numreg")), objComuni) Then Exit Sub

            Me.VisualizzazioneDaSdk("PRIMA_NOTA", "", "*", "*", objComuni)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The data layer is asked for extra barcode info by company, number and date only. The barcode
    ''' string itself is built from the registration date formatted dd/MM/yyyy and the number as an
    ''' integer.
    ''' </summary>
    Public Overridable Sub StampaScadenzario_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)
        Dim strStringa As String = ""
        Dim strStringaInfoAggiuntive As String = ""
        Dim strErrori As String = ""

        Try
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            If Not StampaScadenzario_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not Me.ocldHhBusF.PrimaNota_GetInfoPerBarcode(True, NTSCStr(drCorrente.Item("codditt")), NTSCStr(drCorrente.Item("sc_numreg")), NTSCDate(drCorrente.Item("sc_datreg")), 0, "", 0, "", strStringaInfoAggiuntive) Then Exit Sub

            If Not StampaScadenzario_IntegraStringaBarcode(drCorrente, strStringaInfoAggiuntive) Then Exit Sub

            If Not objSdk.CosruisciStringaPerBarcode_PrimaNota(Format(NTSCDate(drCorrente.Item("sc_datreg")), "dd/MM/yyyy"), NTSCInt(drCorrente.Item("sc_numreg")), strStringa, strErrori) Then
                GestMessaggi("", True, strErrori)
                Exit Sub
            End If

            Me.StampaBarcode(False, strStringa, , strStringaInfoAggiuntive)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hook with no logic here: returns True and leaves strInfoBarcode unchanged. Overriding it to
    ''' return False stops the scadenzario barcode print.
    ''' </summary>
    Public Overridable Function StampaScadenzario_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        Try
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Always returns True here, so scadenzario actions are never blocked unless an override adds
    ''' its own checks.
    ''' </summary>
    Public Overridable Function StampaScadenzario_TestEventiBusinessFilePossibili() As Boolean

        Try


            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

#Region "partitari"

    ''' <summary>
    ''' Same flow as the scadenzario version, but the keys come from the pn_ fields of a ledger row.
    ''' </summary>
    Public Overridable Sub Partitari_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)
        Dim objClsElemComuni As ClsBusSalvataggio = Nothing
        Dim objClsELemSpecifici As ClsBusSalvataggio = Nothing
        Dim intcausale As Integer = 0

        Try
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            If Not Partitari_TestEventiBusinessFilePossibili() Then Exit Sub

            ' A DataRow throws when the column does not exist. Rows without pn_causale fall back
            ' to xpn_causale; if both are missing, the outer handler reports the error.
            Try
                intcausale = NTSCInt(drCorrente.Item("pn_causale"))
            Catch ex As Exception
                intcausale = NTSCInt(drCorrente.Item("xpn_causale"))
            End Try

            If Not PrimaNota_CreaArrayValoriChiaviFascicolazione(NTSCStr(drCorrente.Item("codditt")), NTSCDate(drCorrente.Item("pn_datreg")), NTSCStr(drCorrente.Item("pn_numreg")), objClsElemComuni, objClsELemSpecifici) Then Exit Sub

            If Not FascicolazioneAutomaticaPossibile(objClsElemComuni, "PRIMA_NOTA", intcausale, "", "", True) Then Exit Sub

            If Not EseguiFascicolazioneAutomatica("PRIMA_NOTA", intcausale, "", "", True, False, True, objClsElemComuni, objClsELemSpecifici) Then Exit Sub

            Me.VisualizzaFascicoloAutomatico("PRIMA_NOTA", objClsElemComuni)
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Ledger counterpart of StampaScadenzario_ArchiviazioneDaToolbar, using the same
    ''' pn_causale/xpn_causale fallback. The default registry number "0" and series " " are kept if
    ''' the lookup does not change them.
    ''' </summary>
    Public Overridable Sub Partitari_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim objClsComuni As ClsBusSalvataggio = Nothing
        Dim numRegistro As String = "0"
        Dim serieRegistro As String = " "
        Dim intCausale As Integer = 0

        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            If Not Partitari_TestEventiBusinessFilePossibili() Then Exit Sub

            Try
                intCausale = NTSCInt(drCorrente.Item("pn_causale"))
            Catch ex As Exception
                intCausale = NTSCInt(drCorrente.Item("xpn_causale"))
            End Try

            If Not PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(drCorrente.Item("codditt")), NTSCDate(drCorrente.Item("pn_datreg")), NTSCStr(drCorrente.Item("pn_numreg")), objClsComuni) Then Exit Sub

            If Not PrimaNota_CercaInfoRegistro(NTSCStr(drCorrente.Item("codditt")), NTSCDate(drCorrente.Item("pn_datreg")), NTSCStr(drCorrente.Item("pn_numreg")), numRegistro, serieRegistro) Then Exit Sub

            Me.InserimentoDaSdk("PRIMA_NOTA", intCausale, serieRegistro, numRegistro, objClsComuni)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
#End Region

End Class

#End If
