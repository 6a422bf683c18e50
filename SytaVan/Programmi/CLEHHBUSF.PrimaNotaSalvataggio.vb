' Runs the document-archiving steps that follow the save of a journal registration (CLECGPRIN)
' when the integration modules are enabled. PrimaNota_Salvataggio drives the sequence: it builds
' the key list, updates the archive for existing registrations, reads the registry number and
' series, optionally links an electronic passive invoice, archives barcode files, offers manual
' archiving for new registrations, and ends with automatic filing. The other functions build
' ClsBusSalvataggio/ClsInfoSalvataggio key lists for saving, filing and late association, or open
' the invoice picker and return its reference fields. They share the current entity cast from
' Me.Entity, the ocldHhBusF data layer and the objSdk instance, whose document/folder checks stay
' disabled only while a save runs.
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System.Data
Imports DevExpress.XtraBars
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.Utility.StringaConnessione
Imports SytaVan.CLDHHBUSF
Imports IntegrazioneSdk

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Set to False at the start of every save. It becomes True only when a new registration was
    ''' created, the user chose to archive files and InserimentoDaSdk succeeded, so callers can read
    ''' it once the save has finished.
    ''' </summary>
    Public bPrimaNotaAperturaBFDopoSalvataggio As Boolean

#Region " PRIMA NOTA "

    ''' <summary>
    ''' Override del salvataggio per inserire note e scadenze su intestatario/conto
    ''' da integrazione con modulo Acquisizione Documenti
    ''' </summary>
    ''' <param name="barcodeGenerico"></param>
    ''' <param name="bBarcordeMantieniFile"></param>
    ''' <remarks>NON e' un override ma un"creation" (in ogni caso necessaria x il super)</remarks>
    Public Overridable Sub PrimaNota_Salvataggio(ByVal strBarcodeGenerico As String, ByVal bBarcordeMantieniFile As Boolean, ByVal nomeFattElettrPass As String, ByVal idSdi As String)
        ' The two objects declared after this one are never assigned here. They reach
        ' PrimaNota_FascicolazioneAutomatica as Nothing.
        Dim ClsSalvataggioFatt As Utility.ClsBusSalvataggio = Nothing
        Dim ClsSalvataggioFattXIntest As Utility.ClsBusSalvataggio = Nothing
        Dim ClsSalvataggioScaden As Utility.ClsBusSalvataggio = Nothing
        Dim oEntityPrinota As CLECGPRIN = Nothing

        ' Filled ByRef by PrimaNota_CercaInfoRegistro before any later step uses them; a single
        ' space is the blank-series convention also applied in the zoom below.
        Dim strNumRegistro As String = "0"
        Dim strSerieRegistro As String = " "

        Dim strErrore As String = ""

        Try
			Me.bPrimaNotaAperturaBFDopoSalvataggio = False

            ' Or does not short-circuit, so both module properties are evaluated even when the
            ' first one is already False.
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

			' The checks stay disabled for the whole save; the Finally block turns them back on
			' even after an early Exit Sub or an exception.
			objSdk.SetDisabilitaControlliDocFascicoli(True)

			' A DirectCast failure throws InvalidCastException, which the Catch hands to
			' GestException.
			oEntityPrinota = DirectCast(Me.Entity, CLECGPRIN)


			' With bPerVisualizzazione False the leads come from PrimaNota_GetLeads and no
			' forced-visualization settings are read; a False result ends the save with no further
			' steps.
			If Not Me.PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(oEntityPrinota.strDittaCorrente), NTSCDate(oEntityPrinota.strDatreg), NTSCInt(oEntityPrinota.lNumeroReg), ClsSalvataggioFatt) Then Exit Sub
			' The archive update runs only for registrations that already existed; a new
			' registration skips it.
			If Not oEntityPrinota.bNew Then
				' aggiorna informazioni su PRIMA_NOTA e categorie correlate
				AggiornaDati("PRIMA_NOTA", ClsSalvataggioFatt)
			End If


			' Registry number and series are required by the invoice link, barcode archiving and
			' filing below; on failure the helper has already shown its message.
			If Not Me.PrimaNota_CercaInfoRegistro(NTSCStr(oEntityPrinota.strDittaCorrente), NTSCDate(oEntityPrinota.strDatreg), NTSCInt(oEntityPrinota.lNumeroReg), strNumRegistro, strSerieRegistro) Then Exit Sub


			If nomeFattElettrPass.Trim() <> "" Then
				' The causal code is read from the first row of dttTabcauc, so that table must
				' have at least one row. CInt throws if the registry number is not numeric, and
				' the Catch then reports it.
				If Not Me.PrimaNota_Legame_FattElettrPassiva(NTSCStr(oEntityPrinota.strDittaCorrente), NTSCDate(oEntityPrinota.strDatreg), NTSCInt(oEntityPrinota.lNumeroReg), NTSCInt(oEntityPrinota.dttTabcauc.Rows(0)("tb_codcauc")), strSerieRegistro, CInt(strNumRegistro), _
																NTSCInt(oEntityPrinota.lNumdoc), NTSCStr(oEntityPrinota.strAlfDoc), NTSCInt(oEntityPrinota.lNumpar), NTSCStr(oEntityPrinota.strAlfpar), _
																nomeFattElettrPass, idSdi, strErrore) Then
					' A failed link does not stop the save: the user gets an explanation followed
					' by whatever detail the link left in strErrore.
					strErrore = "Il sistema non è riscito ad archiviare automaticamente la fattura elettronica passiva di nome: " & nomeFattElettrPass & ". Archiviare la fattura manualmente" & vbCrLf & strErrore
					GestMessaggi("MSG_INFO", False, strErrore)
				End If
			End If


            ' Barcode archiving runs only when a barcode text is supplied; a Nothing string would
            ' throw on Trim and end in the Catch.
            If strBarcodeGenerico.Trim() <> "" Then
				' per sistemare il bug della cartella generica che non viene spostata nella cartella definitiva
				ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico, "PRIMA_NOTA", NTSCStr(oEntityPrinota.dttTabcauc.Rows(0)("tb_codcauc")), strSerieRegistro, _
													strNumRegistro, ClsSalvataggioFatt)
            End If

			If oEntityPrinota.bNew Then
				' archiviazione manuale durante inserimento: Apro automaticamente il wip documenti
				If Me.VisualizzaMsgArchManualeDopoNuovo("BSCGPRIN", NTSCStr(oEntityPrinota.dttTabcauc.Rows(0)("tb_codcauc"))) Then
					' The question is asked only for new registrations and only when
					' VisualizzaMsgArchManualeDopoNuovo allows it for this causal.
					If GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare alla registrazione appena creata?").RetValue = "YES" Then
                        ' If the SDK insertion fails, Exit Sub also skips automatic filing; the
                        ' Finally still re-enables the checks.
                        If Not Me.InserimentoDaSdk("PRIMA_NOTA", NTSCStr(oEntityPrinota.dttTabcauc.Rows(0)("tb_codcauc")), strSerieRegistro, strNumRegistro, ClsSalvataggioFatt) Then Exit Sub

						Me.bPrimaNotaAperturaBFDopoSalvataggio = True
					End If
				End If
			End If


            ' Automatic filing always runs last, for both new and existing registrations, unless
            ' an earlier step exited.
            Me.PrimaNota_FascicolazioneAutomatica(ClsSalvataggioFattXIntest, ClsSalvataggioScaden, False, NTSCStr(oEntityPrinota.dttTabcauc.Rows(0)("tb_codcauc")), strSerieRegistro, strNumRegistro, True, True, False)


        Catch ex As Exception
            ' Exceptions are reported and not rethrown, so the caller's save flow continues.
            GestException(ex)
		Finally
			' Guarded because the exception may have occurred before or regardless of objSdk being
			' available.
			If Not objSdk Is Nothing Then
				objSdk.SetDisabilitaControlliDocFascicoli(False)
			End If
        End Try
    End Sub


    ''' <summary>
    ''' TRUE = esiste legame (dati in imput compilati)
    ''' </summary>
    ''' <param name="nomeFattElettrPass"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function PrimaNota_Legame_FattElettrPassiva(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, ByVal causale As Integer, ByVal serieRegistro As String, ByVal numRegistro As Integer, ByVal numDoc As Integer, ByVal serieDoc As String, ByVal numPar As Integer, ByVal seriePar As String, _
                                                   ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        ' Returns True only after the link and both archive updates succeed. An exception leaves
        ' the default False and replaces strErrore with the full exception text.
        Dim ClsSalvataggioFat As Utility.ClsBusSalvataggio = Nothing

        Try

			' Records the link in the data layer first; if that fails, nothing in the archive is
			' touched.
			If Not ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(True, codditt, datReg, numReg, nomeFattElettrPass, idSdi, strErrore) Then Return False

            ' aggiorno F_RIFERIMENTI della primanota con anagrafica doc emesso da elettronica
            ocldHhBusF.PrimaNota_AggiornaFRiferimentiDoc(numDoc, serieDoc, numPar, seriePar, nomeFattElettrPass, idSdi, strErrore)

			' A fresh key list whose principal entry is the invoice row, plus the prinot row, for
			' the late-association update.
			ClsSalvataggioFat = New Utility.ClsBusSalvataggio
			If Not PrimaNota_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPass(ClsSalvataggioFat.ListaInfoSalvataggio, codditt, nomeFattElettrPass, idSdi, datReg, numReg) Then Return False
			' aggiorna informazioni su PRIMA_NOTA e categorie correlate
			AssociazioneTardiva("PRIMA_NOTA", ClsSalvataggioFat)


			' Rebuilt again from company, date and number so records whose references changed can
			' be updated with the causal and registry values.
			ClsSalvataggioFat = New Utility.ClsBusSalvataggio
			If Generico_AggiornamentoRecordDaModificaRiferimentiPrimaNota_CreaArrayValoriChiavi(ClsSalvataggioFat.ListaInfoSalvataggio, codditt, datReg, numReg) = False Then Return False
			AggiornaRecordCategorieDaModificaRiferimentiPrimaNota("PRIMA_NOTA", ClsSalvataggioFat, causale, serieRegistro, numRegistro)

			Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Any exception becomes False; dataScarico keeps whatever the data layer set before failing.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDataScarico(ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByRef dataScarico As Date?) As Boolean
        Try
            Return ocldHhBusF.PrimaNota_GetDataScarico(nomeFattElettrPass, idSdi, dataScarico)
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Serve a verificare se la corrente registrazione di primanota e' già legata a una Fattura Elettronica Passiva
    ''' </summary>
    ''' <param name="bLegata">ByRef param: E' true se sia ha un legame tra PrimaNota e Fattura Elettronica Passiva.</param>
    ''' <param name="nomeFattElettrPass">ByRef param: Nome della Fattura Elettronica passiva collegata. Nothing se non è collegata a nessuna fattElettrPass.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function PrimaNota_IsLegataConFattElettrPassiva(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, _
                                                                       ByRef nomeFattElettrPass As String, ByRef idSdi As String, ByRef bLegata As Boolean) As Boolean
        Try

            ' bLegata is reset before the integration check, so it is False whenever the function
            ' returns early.
            bLegata = False
            If Not IsIntegrazioneAttiva() Then Return False

            ' A non-empty name passed in counts as linked without a lookup. With "" the data layer
            ' decides and may fill name and SDI id; a Nothing name throws and GestException makes
            ' the result False.
            bLegata = (nomeFattElettrPass.Trim() <> "")
            If bLegata = False Then
                If ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(codditt, datReg, numReg, bLegata, nomeFattElettrPass, idSdi) = False Then Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
	''' <summary>
	''' Crea ClsInfoSalvataggio classe utilizzata per cancellazioni di legami (riferimenti documenti...)
	''' </summary>
	Public Overridable Function PrimaNota_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPass(ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of Utility.ClsInfoSalvataggio), ByVal codditt As String, ByVal nomeFattElettrPass As String, ByVal idSdi As String, ByVal dataReg As Date, ByVal numReg As Integer) As Boolean
		' Replaces the caller's list through ByRef, discarding any previous content, then adds
		' exactly two entries.
		Dim objInfoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

		Try
			' Without the business-file prerequisite the list is left untouched and False is
			' returned.
			If Not Me.Test_BusinessFile Then Return False

			listaInformazioniSalvataggio = New System.Collections.Generic.List(Of Utility.ClsInfoSalvataggio)


			objInfoSalvataggio = New Utility.ClsInfoSalvataggio
			' The invoice row is the principal entry; the registration row follows as a secondary
			' one.
			objInfoSalvataggio.bPrincipale = True
			objInfoSalvataggio.TabellaGestionale = "HHNTSPJ_FEPA_Fatture"
			objInfoSalvataggio.ListCampiValore = New System.Collections.Generic.Dictionary(Of String, String)
			' Each key is added once; Dictionary.Add would throw on a duplicate key.
			objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
			objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
			objInfoSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattElettrPass)
			objInfoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
			listaInformazioniSalvataggio.Add(objInfoSalvataggio)


			objInfoSalvataggio = New Utility.ClsInfoSalvataggio
			objInfoSalvataggio.bPrincipale = False
			objInfoSalvataggio.TabellaGestionale = "prinot"
			objInfoSalvataggio.ListCampiValore = New System.Collections.Generic.Dictionary(Of String, String)
			objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
			objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
			' The date is written as text with two-digit day and month and a four-digit year,
			' independent of the current culture.
			objInfoSalvataggio.ListCampiValore.Add("pn_datreg", NTSCStr(Format(dataReg, "dd/MM/yyyy")))
			objInfoSalvataggio.ListCampiValore.Add("pn_numreg", NTSCStr(numReg))
			listaInformazioniSalvataggio.Add(objInfoSalvataggio)

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Guard for business-file actions: they need a saved registration.
	''' </summary>
	Public Overridable Function PrimaNota_TestEventiBusinessFilePossibili() As Boolean
		Dim bNewPrinota As Boolean
		Dim oEntityPrinota As CLECGPRIN

		Try
			If Not Me.Test_BusinessFile Then Return False
			oEntityPrinota = DirectCast(Me.Entity, CLECGPRIN)

			' A new, unsaved registration shows a message and returns False; the user must save
			' first.
			bNewPrinota = oEntityPrinota.bNew
			If bNewPrinota = True Then
				GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare la registrazione corrente")
				Return False
			End If

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function


    ' ------------------------ INIZIO PRIMANOTA --------------------------------

	Public Overridable Function PrimaNota_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
		' Builds the save or visualization keys for a registration. Data and leads are loaded
		' here, then CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio composes the list.
		Dim tabCliFor As DataTable = Nothing
		Dim tabDocumentoMag As DataTable = Nothing

		' tabella tabClientiFor che alcuni da mettere come obbligatoria o no
		Dim bUsaCliForDocMagNo_DaTabliv As Boolean = False
		Dim bUsaArticoli_DaTabliv As Boolean = False

		Dim bGestLeadIndirizzo As Boolean = False
		Dim bGestMagazzino As Boolean = False
		Dim bGestConsuntivo As Boolean = False

		Dim listaLead As System.Collections.Generic.List(Of Integer) = Nothing
		Dim listaAllLead As System.Collections.Generic.List(Of Integer) = Nothing

		Try
			If Not Me.Test_BusinessFile Then Return False

			' The caller's object is replaced even when a later step fails.
			informazioniSalvataggio = New Utility.ClsBusSalvataggio

			tabCliFor = ocldHhBusF.PrimaNota_GetClientiFornitori(codditt, datReg, numReg)
			tabDocumentoMag = ocldHhBusF.PrimaNota_GetDocumentoDiMagazzino(codditt, datReg, numReg)

			If bPerVisualizzazione Then
				' Forced-visualization settings are read only for display. The same local
				' bUsaArticoli_DaTabliv receives several ByRef outputs, so the last assignment
				' made by the callee is the one kept.
				If Me.VisualizzazioneForzataDocAltriElementi("BSCGPRIN", bUsaCliForDocMagNo_DaTabliv, bUsaArticoli_DaTabliv, bUsaArticoli_DaTabliv, bGestMagazzino, bGestConsuntivo, bUsaArticoli_DaTabliv) = False Then Return False
				' Leads are keyed by address when either warehouse or final-cost management is
				' active; when saving, this stays False.
				bGestLeadIndirizzo = (bGestMagazzino Or bGestConsuntivo)
			End If

			' With final-cost management, the leads of every account in tabCliFor are collected;
			' the first failing account aborts with False.
			If bPerVisualizzazione And bGestConsuntivo Then
				listaAllLead = New Generic.List(Of Integer)
				' con consuntivo i lead sono multipli (su tutti i conti selezionati)

				For Each rwCliFor As DataRow In tabCliFor.Rows

					If Not ocldHhBusF.ClientiFornitori_GetAllLeads(codditt, NTSCInt(rwCliFor("an_conto")), listaLead) Then
						Return False
					End If
					' listaLead is reused ByRef on each row and appended, so leads of all accounts
					' end up in one list, duplicates included.
					listaAllLead.AddRange(listaLead)
				Next

			Else
				' Saving, or display with warehouse management, takes the leads of the
				' registration itself. Display with neither option leaves listaAllLead as Nothing.
				If bPerVisualizzazione = False Or (bPerVisualizzazione And bGestMagazzino) Then
					' ged'indirizzo x inserimento dall sdk anche con il documenti di magazzino
					If Not ocldHhBusF.PrimaNota_GetLeads(codditt, datReg, numReg, listaAllLead) Then
						Return False
					End If
				End If
			End If

			If Not CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, numReg, datReg, bUsaCliForDocMagNo_DaTabliv, bGestLeadIndirizzo, tabCliFor, listaAllLead, tabDocumentoMag, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Crea informazioniSalvataggio standard più quella con alcuni info passate nei paramentri. Da utilizzare in fascicolazione automatica x cercare foto prima nota
	''' </summary>
	Public Overridable Overloads Function PrimaNota_CreaArrayValoriChiaviFascicolazione(ByRef strDittaCorrente As String, ByRef strDatreg As String, ByRef lNumeroReg As Integer, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByRef informazioniSalvataggioPerRicerca As Utility.ClsBusSalvataggio) As Boolean
		' Filing keys for a registration given by company, date text and number. The invoice link
		' found in the data layer is included so the search keys can locate it.
		Dim TabDocumentoMag As DataTable = Nothing
		Dim bIsLegataConFattElettrPassiva As Boolean = False
		Dim nomeFattElettrPass As String = ""
		Dim idSdi As String = ""

		Try
			If Not Me.Test_BusinessFile Then Return False


			informazioniSalvataggio = New Utility.ClsBusSalvataggio
			informazioniSalvataggioPerRicerca = New Utility.ClsBusSalvataggio

			TabDocumentoMag = ocldHhBusF.PrimaNota_GetDocumentoDiMagazzino(NTSCStr(strDittaCorrente), NTSCDate(strDatreg), NTSCInt(lNumeroReg))

			' Name and SDI id are passed on as the lookup returned them, whether or not a link
			' exists.
			If ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(NTSCStr(strDittaCorrente), NTSCDate(strDatreg), NTSCInt(lNumeroReg), bIsLegataConFattElettrPassiva, nomeFattElettrPass, idSdi) = False Then Return False

			If Not CLEHHCRAR.PrimaNota_CreazioneChiaviFascicolazione(oApp.Db.Nome, NTSCStr(strDittaCorrente), NTSCInt(lNumeroReg), NTSCDate(strDatreg), TabDocumentoMag, nomeFattElettrPass, idSdi, informazioniSalvataggio.ListaInfoSalvataggio, informazioniSalvataggioPerRicerca.ListaInfoSalvataggio) Then Return False


			Return True
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

	''' <summary>
	''' Crea informazioniSalvataggio standard più quella con alcuni info prese dall'ocmrEtPrimaNota. Da utilizzare in fascicolazione automatica x cercare foto prima nota
	''' </summary>
	Public Overridable Overloads Function PrimaNota_CreaArrayValoriChiaviFascicolazione(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByRef informazioniSalvataggioPerRicerca As Utility.ClsBusSalvataggio) As Boolean
		Dim oEntityPrinot As CLECGPRIN = Nothing

		Try
			If Not Me.Test_BusinessFile Then Return False

			informazioniSalvataggio = New Utility.ClsBusSalvataggio
			informazioniSalvataggioPerRicerca = New Utility.ClsBusSalvataggio

			oEntityPrinot = DirectCast(Me.Entity, CLECGPRIN)
			' The date is converted to text here and parsed back by NTSCDate in the callee, so
			' both conversions must agree on format. The objects created just above are replaced
			' by the callee.
			Return Me.PrimaNota_CreaArrayValoriChiaviFascicolazione(NTSCStr(oEntityPrinot.strDittaCorrente), CStr(NTSCDate(oEntityPrinot.strDatreg)), NTSCInt(oEntityPrinot.lNumeroReg), informazioniSalvataggio, informazioniSalvataggioPerRicerca)
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function

    Public Overridable Function PrimaNota_CercaInfoRegistro(ByVal codditt As String, ByVal datRegistrazione As Date, ByVal numRegistrazione As Integer, ByRef numRegistro As String, ByRef serieRegistro As String) As Boolean
        Dim strErrore As String = ""

        Try
			' The data layer supplies the registration info; CLEHHCRAR extracts registry number
			' and series or returns an error text, which is shown before returning False.
			If Not CLEHHCRAR.PrimaNota_CercaInfoRegistro(ocldHhBusF.PrimaNota_InfoPrimaNota(codditt, datRegistrazione, numRegistrazione), numRegistro, serieRegistro, strErrore) Then
                GestMessaggi("", False, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function PrimaNota_ZoomFattElettrPass(ByVal datReg As Date, ByVal numReg As Integer, ByVal codCausale As Integer, ByRef nomeFattura As String, ByRef idSdi As String, ByRef conto As Integer, ByRef numDoc As Integer, ByRef serieDoc As String, ByRef dataDoc As Date, ByRef numPar As Integer, ByRef seriePar As String, ByRef annoPar As Integer, ByRef totale As Decimal, ByRef strErrore As String) As Boolean
        ' Passes a literal for the ByRef numDocXML, so the XML document number found by the picker
        ' is discarded.
        Return PrimaNota_ZoomFattElettrPass(datReg, numReg, codCausale, nomeFattura, idSdi, conto, numDoc, serieDoc, dataDoc, numPar, seriePar, annoPar, totale, "", strErrore)
    End Function

    ''' <summary>
    ''' Ritorna la fattElettrPass (nome, id_sdi) e altre info x compilare e identificare i rif.doc.
    ''' </summary>
    ''' <param name="numDocXML">Numero doc presente nella Fattura elettronica passiva XML</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function PrimaNota_ZoomFattElettrPass(ByVal datReg As Date, ByVal numReg As Integer, ByVal codCausale As Integer, ByRef nomeFattura As String, ByRef idSdi As String, ByRef conto As Integer, ByRef numDoc As Integer, ByRef serieDoc As String, ByRef dataDoc As Date, ByRef numPar As Integer, ByRef seriePar As String, ByRef annoPar As Integer, ByRef totale As Decimal, ByRef numDocXML As String, ByRef strErrore As String) As Boolean
        ' Opens the invoice picker and fills the ByRef reference fields from the chosen row.
        ' Without a selection it returns False and leaves them unchanged.
        Dim ocmrEtPrimanota As CLECGPRIN = Nothing
        Dim ClsParametri As New CLE__CLDP

        Dim rwFrif As DataRow = Nothing

        Try
            If Not Me.Test_BusinessFile Then Return False

            ' The picker is launched through the calling form's menu, so without a form nothing
            ' can be shown.
            If Me.FormChiamante Is Nothing Then Return False


            ocmrEtPrimanota = DirectCast(Me.Entity, CLECGPRIN)


            ' Tells the picker it was opened from a journal registration and passes causal and
            ' account as filters.
            ClsParametri.strParam = enumFattElettrPassZoomFrom.FROM_PN.ToString
            ClsParametri.dPar1 = codCausale
            ClsParametri.ctlPar2 = conto

            Me.FormChiamante.oMenu.RunChild("SytaVan", "FRMQQFAEP", "", strDittaCorrente, "", "BNQQFAEP", ClsParametri, "", True, True)

            ' bPar1 is False when the user closed the picker without choosing; no message is
            ' shown.
            If Not ClsParametri.bPar1 Then Return False

            rwFrif = DirectCast(ClsParametri.ctlPar1, DataRow)

            nomeFattura = NTSCStr(rwFrif("ie_nome_fattura"))
            idSdi = NTSCStr(rwFrif("ie_id_sdi"))
            conto = NTSCInt(rwFrif("ie_contoBus"))
            numDoc = NTSCInt(rwFrif("ie_numDocBus"))
            numDocXML = NTSCStr(rwFrif("ie_numDoc"))
            serieDoc = NTSCStr(rwFrif("ie_serieBus"))
			dataDoc = NTSCDate(rwFrif("ie_dataDoc"))
            totale = NTSCDec(rwFrif("ie_totale"))

			Dim bEsenzioneN6 As Boolean = False
			' An empty value means no N6 exemption; other text goes through Convert.ToBoolean, and
			' text other than True or False throws into the Catch.
			If NTSCStr(rwFrif("ie_esenzioneN6")) <> "" Then
				bEsenzioneN6 = Convert.ToBoolean(rwFrif("ie_esenzioneN6"))
			End If


            ' A credit note ("N") references its own partita fields and the year of ie_dataPar.
            ' Any other type uses the document series, number and document-date year as the
            ' partita.
            If NTSCStr(rwFrif("ie_tipoDocBus")).ToUpper = "N" Then
                ' NOTA DI ACCREDITO
                seriePar = NTSCStr(rwFrif("ie_serieParBus"))
                numPar = NTSCInt(rwFrif("ie_numParBus"))
                annoPar = NTSCDate(rwFrif("ie_dataPar")).Year
            Else
                ' LEGAME CON FATTURA
                seriePar = NTSCStr(rwFrif("ie_serieBus"))
                ' The value read as text is converted implicitly to Integer, like the year text on
                ' the next line.
                numPar = NTSCStr(rwFrif("ie_numDocBus"))
                annoPar = NTSCDate(rwFrif("ie_dataDoc")).Year.ToString
            End If

			' Blank series are normalized to a single space so both serie outputs are never empty.
			If serieDoc.Trim() = "" Then
				serieDoc = " "
			End If
			If seriePar.Trim() = "" Then
				seriePar = " "
			End If

			Dim msgTmp As String = ""
			' The mismatch is only a warning; the selection is still returned as True.
			If IsIncongruenza_CausalePN_RevCharge(codCausale, bEsenzioneN6, msgTmp) Then
				GestMessaggi("MSG_INFO", False, msgTmp)
			End If


			Return True
		Catch ex As Exception
            GestException(ex)
        End Try
	End Function


	''' <summary>
	''' TRUE se causale ha doppio registro iva, ma non ESENZIONE
	''' </summary>
	Public Overridable Function IsIncongruenza_CausalePN_RevCharge(ByVal codiceCausale As Short, ByVal esenzioneN6 As Boolean, ByRef strMsg As String) As Boolean
		' Compares the causal's second VAT registry with the invoice's N6 flag. Either mismatch
		' returns True with a message; a causal not found as exactly one row returns False and no
		' message.
		Dim tabTmp As DataTable
		Dim bDoppioRegistroIva As Boolean

		strMsg = ""
		tabTmp = New DataTable
		Try
			' The caller passes an Integer into this Short parameter; values above 32767 overflow
			' at the call, inside the caller's Try.
			ocldHhBusF.ValCodiceDb(CStr(CInt(codiceCausale)), "", "TABCAUC", "0", "", tabTmp, "", "", "")
			If tabTmp.Rows.Count = 1 Then
				' A second registry exists when tb_numregi2 is non-zero. For example, tb_numregi2
				' = 0 with esenzioneN6 True returns True with the incompatibility text, while
				' tb_numregi2 = 5 with esenzioneN6 True returns False.
				bDoppioRegistroIva = (NTSCInt(tabTmp.Rows(0)("tb_numregi2")) <> 0)

				If esenzioneN6 Then
					' causale senza doppio registro
					If Not bDoppioRegistroIva Then
						strMsg = "Attenzione: Causale contabile non compatibile con esenzione iva N6 della fattura elettronica"
						Return True
					End If
				Else
					If bDoppioRegistroIva Then
						strMsg = "Attenzione, la causale ha un doppio registro iva, ma non esiste un codice esenzione N6 nell'XML della fattura collegata"
						Return True
					End If
				End If
			End If

			Return False
		Catch ex As Exception
			GestException(ex)
		End Try
	End Function


    ' ------------------------ FINE PRIMANOTA --------------------------------

#End Region

End Class
