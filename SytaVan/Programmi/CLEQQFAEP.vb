Imports System.IO
Imports ZalvoLia.GestorePEC.enumProtServerSmtp
Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports System.Collections.Generic
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' Nearly every method is Overridable. BeforeColUpdate and AfterColUpdate look up their per-column
''' handlers on Me.GetType, so a subclass can add or replace a column handler just by declaring a
''' Public method with the expected name.
''' </summary>
Public Class CLEQQFAEP
	Inherits CLE__BASE

	''' <summary>
	''' Typed view of the base class's ocldBase, assigned in Init. Every database call in this class
	''' goes through it, so no method here works before Init has run.
	''' </summary>
	Public oCldFaep As CLDQQFAEP = Nothing
	''' <summary>
	''' Key of the grid table inside dsShared. RimuoviTabelleDaDsShared, AssociaEventiADsShared,
	''' ApriElencoFattElettr and Save all address the table by this name, so renaming it means
	''' changing only this constant.
	''' </summary>
	Public Const NOME_TAB As String = "HHNTSPJ_FEPA_Fatture"
	''' <summary>
	''' Set to True at the start of Esecuzione, EsecuzioneDocEasy and EsecuzioneManuale, and reset
	''' in each one's Finally block, so it is False again even after an exception.
	''' </summary>
	Public bInElaborazione As Boolean = False
	''' <summary>
	''' When True, both column event handlers return at once. Rows being torn down with the grid
	''' then cause no validation, messages or reflection calls.
	''' </summary>
	Public bInUnload As Boolean = False
	''' <summary>
	''' Second bypass for the column handlers. While it is True, values can be written into the grid
	''' table with no checks and no follow-up handlers.
	''' </summary>
	Public bNonValidare As Boolean = False
	''' <summary>
	''' Read by AfterColUpdate. When True, the row's pending edit is ended after each column change
	''' that reaches the per-column stage.
	''' </summary>
	Public bEndEditET As Boolean = True

	' entity di businessfile
	Public ocleBusf As CLEHHBUSF = Nothing


	''' <summary>
	''' Series passed to AnalizzaFatture for both the document and the referenced invoice.
	''' LeggiParametri turns an empty setting into a single space, so the field is never the empty
	''' string after that call.
	''' </summary>
	Public serieDocDefault As String = ""
	''' <summary>
	''' Supplier ledger code from settings. Zero means no restriction. Any other value is passed to
	''' the supplier lookups and is enforced by BeforeColUpdate_ie_contobus when the user picks an
	''' account.
	''' </summary>
	Public codMastroFiltro As Integer = 0

	''' <summary>
	''' Numeric codes 0 to 3 for the document states. The grid column ie_stato itself is compared
	''' against the letters "A" and "R" in this class.
	''' </summary>
	Public Enum StatoDocumento
		RICEVUTO = 0
		ACCETTATO = 1
		RIFIUTATO = 2
		DECORRENZATERMINI = 3
	End Enum


	' gestione fatture elettroniche      
	Public giorniLettura As Integer = 0
	''' <summary>
	''' This field and the ones down to smtpPort are filled ByRef by
	''' ocleBusf.FattElettrPassive_GetParametri, called from LeggiParametriProvider or
	''' LeggiParametriDocEasy. They are then read by the mailbox reader and the SMTP sender, so they
	''' must be reloaded before each send or read.
	''' </summary>
	Public codDest As String = ""
	Public nomeXmlCert As String = ""
	Public imapAddress As String = ""
	Public imapPort As Integer = 0
	Public userPec As String = ""
	Public pwdPec As String = ""
	Public mailbox As String = ""
	Public indirizzoPec As String = ""
	Public indirizzoSdi As String = ""
	''' <summary>
	''' Passed unchanged to the mailbox reader in LetturaNotificheDaSdiTramitePec.
	''' </summary>
	Public strPreavvisoNonConsegna As String = ""
	''' <summary>
	''' Size limit passed to InvioASdi when an outcome notification is mailed.
	''' </summary>
	Public maxDimInBytes As Integer = 0
	Public smtpAddress As String = ""
	''' <summary>
	''' Derived from the parameter sSeiTCP: zero gives smtpNoSecure, and any other value gives SSL.
	''' </summary>
	Public smtpProtocol As ZalvoLia.GestorePEC.enumProtServerSmtp
	Public smtpPort As Integer = 0

	''' <summary>
	''' Set to True only when the setting HHNTSPJ_DittaCorrentePA reads "S" in any case.
	''' LeggiParametri never sets it back to False, so once True it stays True for this instance. It
	''' enables outcome notifications and the rejected state "R".
	''' </summary>
	Public bDittaCorrentePA As Boolean = False

	' gestione DocEasy
	Public l_idDatiGenerali As New List(Of Integer)
	'Variabili apertura file sbc xml P7m
	Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"
	' ----------------------------------
	' Variabili DocEasy
	' ----------------------------------
	Public urlApiDocEasy As String = ""
	''' <summary>
	''' API user and password, filled by LeggiParametriDocEasy and serialized into the login request
	''' body. LeggiParametriDocEasy fails if either one, or the URL, is blank.
	''' </summary>
	Public userApiDocEasy As String = ""
	Public pwdApiDocEasy As String = ""
	Public cedenteIdCodice As String = "" 'DocEasy

	''' <summary>
	''' Both provider flags are True only when their setting reads "S" in any case. The default
	''' passed to GetSettingBus is "N".
	''' </summary>
	Public bGestioneProviderDocEasy As Boolean = False
	Public bGestioneProvider As Boolean = False
	''' <summary>
	''' Tax code and VAT number of the current company, read from TABANAZ in LeggiParametri and
	''' trimmed. Each import route compares the invoice's recipient against them, and
	''' CheckPartitaIvaCodiceFiscale refuses to start when both are blank.
	''' </summary>
	Public strCessionarioCommittenteCF As String = ""
	Public strCessionarioCommittentePIVA As String = ""


	Public lNumGGRecuperoEmailFePassive As Integer = 0

	'DocEasy
	Public strImportType As String = ""
	''' <summary>
	''' Starting document id used by EsecuzioneDocEasy when strImportType is START_ID, in place of
	''' the next id read from the data layer.
	''' </summary>
	Public intAcqStartID As Integer = 0
	Public intAcqSingoloIdDoc As Integer = 0

	''' <summary>
	''' Selects the URL shape built by LeggiElencoFatturePassiveDocEasy: ELENCO requests
	''' /elenco/{id} and expects a list, while SINGOLO_ID requests /{id} and expects one document.
	''' </summary>
	Public Structure MetodoDocEasy
		Public Const ELENCO As String = "ELENCO"
		Public Const SINGOLO_ID As String = "SINGOLO_ID"
	End Structure

	''' <summary>
	''' Allowed values of strImportType. EsecuzioneDocEasy chooses the starting id from them and
	''' applies the already-imported filter only for START_ID and SINGOLO_ID.
	''' </summary>
	Public Structure ImportType
		Public Const STANDARD As String = "STANDARD"
		Public Const START_ID As String = "START_ID"
		Public Const SINGOLO_ID As String = "SINGOLO_ID"
	End Structure

	''' <summary>
	''' Three-letter provider codes. ImportaFatturePassive receives "PEC" or "MAN" as idProvider,
	''' and the provider route passes "DOC", which is also used to read the next provider id and the
	''' rows awaiting an outcome.
	''' </summary>
	Public Structure FornitoreServizio
		Public Const DOCEASY As String = "DOC"
		Public Const SDI As String = "PEC"
		Public Const MANUALE As String = "MAN"

	End Structure


	''' <summary>
	''' MODFORN table kept from the last successful GetModelliDati call on this entity.
	''' </summary>
	Public dttModelliFornitore As DataTable
	''' <summary>
	''' Cached by GetStatiContabiliDisponibili. While it is Nothing,
	''' BeforeColUpdate_ie_statocontabile accepts any code without checking it.
	''' </summary>
	Public dttStatiContabili As DataTable

	''' <summary>
	''' Columns that must not change once a row is registered. The leading and trailing commas let a
	''' whole-name search of the form ",name," match the first and last entries as well, without
	''' matching names that merely contain another.
	''' </summary>
	Private strElencoColonneNonModificabili As String = ",ie_stato,ie_legataMano,ie_tipodocbus,ie_contoBus,ie_serieBus,ie_numParBus,ie_serieParBus,ie_dataPar,ie_anno_protocollo,ie_progr_protocollo,ie_codmodellocontabile,ie_datreg,ie_numreg,"
	''' <summary>
	''' Overridable, so a subclass can widen or narrow the protected column list without touching
	''' the backing field.
	''' </summary>
	Public Overridable Property ElencoColonneNonModificabiliSeRegistrata As String
		Set(Value As String)
			strElencoColonneNonModificabili = Value
		End Set
		Get
			Return strElencoColonneNonModificabili
		End Get
	End Property



	''' <summary>
	''' Default row colour read in LeggiParametri. BeforeColUpdate_ie_statocontabile puts it back in
	''' xx_backcolor when an unknown accounting state is typed.
	''' </summary>
	Public iBackcolor As Integer = 0


	''' <summary>
	''' Order matters here. The data-layer name is chosen before MyBase.Init so the base creates a
	''' CLDQQFAEP. The cast follows, then the companion entity is loaded, and only then are settings
	''' read. Returns False when the companion entity cannot be created. An exception goes to
	''' GestErr and the function returns its default False.
	''' </summary>
	Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, strTabella As String, bFiller1 As Boolean, strFiller1 As String, strFiller2 As String) As Boolean
		Try

			' Only the base default name is replaced, so a subclass that already chose its own
			' data layer keeps it.
			If strNomeDal = "BD__BASE" Then
				strNomeDal = "BDQQFAEP"
			End If

			' -----------------------
			' eseguo l'init di livello inferiore
			' -----------------------
			MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
			' The CType works only because the name set above makes the base build a CLDQQFAEP. A
			' data layer with another name must still derive from CLDQQFAEP, or this line throws.
			oCldFaep = CType(ocldBase, CLDQQFAEP)
			oCldFaep.Init(oApp)

			' carico la dll di business file
			If Not IstanziaEntityBusf(ocleBusf) Then
				Return False
			End If

			' Loads the settings and the company's VAT number and tax code. Every import method
			' later compares invoices against these values.
			LeggiParametri()

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Second initialization stage for provider use. It returns False when ocleBusf reports that
	''' its database is not up to date, and otherwise loads the mailbox and SMTP parameters.
	''' </summary>
	Public Overridable Function Init_BusinessFile() As Boolean
		Try
			If Not ocleBusf.IsBusinessFileAggiornato Then
				Return False
			End If

			LeggiParametriProvider()
			' fine init solo busines file


			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Delegates to ocleBusf, so it needs a successful IstanziaEntityBusf first.
	''' </summary>
	Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
		Return ocleBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
	End Function

	Public Overridable Function VerificaVersioneDll(strNomeDll As String, strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
		Return ocleBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
	End Function

	''' <summary>
	''' Loads the BEHHBUSF entity dynamically and wires it back to this entity. The ByRef parameter
	''' shadows the field of the same name, and Init passes the field itself, so the loaded instance
	''' ends up in the field.
	''' </summary>
	Public Overridable Function IstanziaEntityBusf(ByRef ocleBusf As CLEHHBUSF) As Boolean
		Dim strErrore As String = ""
		Dim obj As Object = Nothing
		Try
			' Removing the handler before adding it keeps exactly one registration, however many
			' times this method runs. Removing a handler that was never added does nothing.
			RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
			AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler

			' On failure the loader's error text is raised to the UI between pipe characters, and
			' the method returns False.
			If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQFAEP", "BEHHBUSF", obj, strErrore, False, "", "") Then
				ThrowRemoteEvent(New NTSEventArgs("", "ERRORE in fase di creazione Entity busf:" & vbCrLf & "|" & strErrore & "|"))
				Return False
			End If
			ocleBusf = obj

			' The same remove-then-add pattern keeps a single subscription to the companion
			' entity's events.
			RemoveHandler ocleBusf.RemoteEvent, AddressOf GestioneEccezioniBF
			AddHandler ocleBusf.RemoteEvent, AddressOf GestioneEccezioniBF

			' The companion entity shares this entity's application, script engine, command object
			' and table name.
			If Not ocleBusf.Init(oApp, oScript, oCleComm, strNomeTabella, False, "", "") Then Return False

			' Back-reference that lets the companion entity call into this instance.
			ocleBusf.Entity = Me

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function


	''' <summary>
	''' Filters events coming from the companion entity. Yes/no prompts fall through to a dialog
	''' here, "IstanziaIntegrBF|" is swallowed, and every other event is forwarded unchanged to this
	''' entity's own listeners.
	''' </summary>
	Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
		Select Case e.TipoEvento
			' An empty Case leaves the Select, so both prompt types reach the dialog below.
			Case "MSG_NOYES", "MSG_YESNO"
			Case "IstanziaIntegrBF|"
				Return
			Case Else
				ThrowRemoteEvent(e)
				Return
		End Select

		' The dialog defaults to Yes. The answer goes back to the sender through e.RetValue as
		' "YES" or "NO".
		If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = Windows.Forms.DialogResult.Yes Then
			e.RetValue = "YES"
		Else
			e.RetValue = "NO"
		End If
	End Sub

	''' <summary>
	''' Creates the DataSet when the caller passes Nothing, so the data layer always has a target to
	''' fill.
	''' </summary>
	Public Overridable Function GetDatiCombo(codditt As String, ByRef ds As DataSet, ByRef strErrore As String) As Boolean


		If ds Is Nothing Then ds = New DataSet

		Return oCldFaep.GetDatiCombo(codditt, ds, strErrore)

	End Function

	''' <summary>
	''' On success the MODFORN table is also kept in dttModelliFornitore. On failure the field keeps
	''' its previous value.
	''' </summary>
	Public Overridable Function GetModelliDati(codditt As String, ByRef ds As DataSet, ByRef strErrore As String, ByRef codconto As Integer, Optional pTipoDocumentoBus As String = "") As Boolean
		If ds Is Nothing Then ds = New DataSet

		If oCldFaep.GetModelliDati(codditt, ds, strErrore, codconto, pTipoDocumentoBus) Then
			dttModelliFornitore = ds.Tables("MODFORN")
			Return True
		End If
		Return False
	End Function


	Public Overridable Function GetModelliSQL(ByRef codditt As String, ByRef codconto As Integer, pTipoDocumentoBus As String) As String
		Return oCldFaep.GetModelliSQL(codditt, codconto, pTipoDocumentoBus)
	End Function

	''' <summary>
	''' A model is valid when its code matches, it is tied to the given account or to account 0 (a
	''' model open to every supplier), and its document type matches. For model 5, account 1001 and
	''' type "F", rows with mf_codconto 1001 or 0 qualify. Any exception, such as a missing MODFORN
	''' table, yields False.
	''' </summary>
	Public Overridable Function IsValidModel(ByRef dsModelli As DataSet, pModelloContabile As Integer, pConto As Integer, pTipoDocumentoBus As String) As Boolean

		Try
			If dsModelli.Tables("MODFORN").Select(String.Format("tb_codmodello={0} AND (mf_codconto={1} OR mf_codconto=0) AND tb_tipodocumento={2}", pModelloContabile, pConto, CStrSQL(pTipoDocumentoBus))).Length > 0 Then Return True
		Catch ex As Exception
			Return False
		End Try

		Return False

	End Function

	''' <summary>
	''' Reads the import options through GetSettingBus. The Boolean options are True only for "S" in
	''' any case. An exception goes to GestErr and the function returns False.
	''' </summary>
	Public Overridable Function LeggiParametri() As Boolean

		Dim strScelta As String = ""
		Try


			' GESTIONE FATTURE ELETTRONICHE
			strScelta = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "SerieDocDefault", " ", " ", " "))
			' IIf turns an empty setting into a single space, so serieDocDefault is never "".
			serieDocDefault = CStr(IIf(strScelta = "", " ", strScelta))
			strScelta = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "CodMastroFiltro", "0", " ", "0"))
			codMastroFiltro = NTSCInt(strScelta)
			strScelta = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "GestioneProviderDocEasy", "0", " ", "N"))
			bGestioneProviderDocEasy = (strScelta.ToUpper = "S")
			strScelta = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "HHNTSPJ_GestioneProvider", "0", " ", "N"))
			bGestioneProvider = (strScelta.ToUpper = "S")
			strScelta = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "HHNTSPJ_DittaCorrentePA", "", " ", "N"))
			' Only ever sets the flag. A later call with the option switched off leaves it True.
			If Not String.IsNullOrEmpty(strScelta) AndAlso strScelta.ToUpper = "S" Then bDittaCorrentePA = True

			' When the colour setting is blank, the default 13369046 is written back to settings,
			' so every later read returns a stored value.
			strScelta = NTSCStr(oCldFaep.GetSettingBus("BSQQFAEP", "VELTADEX_OPZIONI", ".", "ColoreDefaultNonAssegnato", "0", " ", ""))
			If strScelta.Trim = "" Then
				strScelta = NTSCStr(13369046)
				oCldFaep.SaveSettingBus("BSQQFAEP", "VELTADEX_OPZIONI", ".", "ColoreDefaultNonAssegnato", strScelta, " ", False, False, False)
			End If
			iBackcolor = NTSCInt(strScelta)

			' leggo la partita iva di quest'azienda
			Dim dttAziende As New DataTable
			' Looks up the current company in TABANAZ. The VAT number and tax code are taken only
			' when exactly one row comes back. Otherwise both fields keep their earlier values.
			oCldFaep.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "0", "", dttAziende, "", "", "")
			If dttAziende.Rows.Count = 1 Then
				' A DBNull column is skipped, leaving the field at its previous value, which is ""
				' on a fresh instance.
				If dttAziende.Rows(0).Item("tb_azpiva") IsNot DBNull.Value Then
					strCessionarioCommittentePIVA = NTSCStr(dttAziende.Rows(0).Item("tb_azpiva")).Trim
				End If
				If dttAziende.Rows(0).Item("tb_azcodf") IsNot DBNull.Value Then
					strCessionarioCommittenteCF = NTSCStr(dttAziende.Rows(0).Item("tb_azcodf")).Trim
				End If
			End If


			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Function

	''' <summary>
	''' Fills the mailbox and SMTP fields from the companion entity's parameters and derives
	''' smtpProtocol. Returns False when the parameters cannot be read. The mail read and send
	''' methods call it again each time, so parameter changes made since Init are picked up.
	''' </summary>
	Public Overridable Function LeggiParametriProvider() As Boolean
		Dim sSeiTCP As Integer = 0
		Try
			' GESTIONE FATTURE ELETTRONICHE
			ocleBusf.FattElettrPassive_NumeroGiorniRecuperoEmail(strDittaCorrente, giorniLettura)

			If Not ocleBusf.FattElettrPassive_GetParametri(strDittaCorrente,
														codDest, nomeXmlCert, imapAddress, imapPort, userPec, pwdPec, mailbox, indirizzoPec, indirizzoSdi,
														strPreavvisoNonConsegna, maxDimInBytes, smtpAddress, smtpPort, sSeiTCP) Then Return False

			' The integer out-parameter acts as a switch: 0 gives an unsecured SMTP connection,
			' and any other value gives SSL.
			If sSeiTCP = 0 Then
				smtpProtocol = ZalvoLia.GestorePEC.enumProtServerSmtp.smtpNoSecure
			Else
				smtpProtocol = ZalvoLia.GestorePEC.enumProtServerSmtp.SSL
			End If
			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	' torna il dataset con i dati delle ftture elettroniche, da passare alla grid
	<Obsolete>
	Public Overridable Function ApriElencoFattElettr(daConto As Integer, aConto As Integer, stato As String, flagRegInPN As String, bEscludiLegateAMano As Boolean, nomeFattSpecifica As String, idSdiFattSpecifica As String, bEscludiDocumentiCollegati As Boolean, ByRef dsFatt As DataSet) As Boolean
		' Kept for older callers. It passes -1 as the accounting state and the full Date range for
		' both the receipt dates and the document dates.
		Return ApriElencoFattElettr(daConto, aConto, stato, flagRegInPN, bEscludiLegateAMano, nomeFattSpecifica, idSdiFattSpecifica, bEscludiDocumentiCollegati, -1, dsFatt, Date.MinValue, Date.MaxValue, Date.MinValue, Date.MaxValue)
	End Function


	''' <summary>
	''' Loads the invoice list into a fresh DataSet and installs it as dsShared. It rebinds the
	''' column handlers and clears bHasChanges, so loading is not seen as a user edit. On a
	''' data-layer failure the error is shown here and False is returned.
	''' </summary>
	Public Overridable Function ApriElencoFattElettr(daConto As Integer, aConto As Integer, stato As String, flagRegInPN As String, bEscludiLegateAMano As Boolean, nomeFattSpecifica As String, idSdiFattSpecifica As String, bEscludiDocumentiCollegati As Boolean, idStatoContabile As Integer, ByRef dsFatt As DataSet, daDataRicez As Date, aDataRicez As Date, daDataDoc As Date, aDataDoc As Date) As Boolean


		Dim dsLocal As New DataSet
		Dim strErrore As String = ""
		Try

			' Dropping the old table first means a reload never leaves two grid tables, or
			' handlers on a stale one.
			RimuoviTabelleDaDsShared()

			'apro l'elenco delle fatture elettroniche della ditta
			If Not oCldFaep.ApriElencoFattElettr(strDittaCorrente, daConto, aConto, stato, flagRegInPN, bEscludiLegateAMano, nomeFattSpecifica, idSdiFattSpecifica, bEscludiDocumentiCollegati, idStatoContabile, dsLocal, strErrore, daDataRicez, aDataRicez, daDataDoc, aDataDoc) Then


				' visualizzo il messaggio solo qua dentro, fuori verrà segnalato se empty dataset unload

				ThrowRemoteEvent(New NTSEventArgs("", strErrore))
				' The message is shown here, so callers must not show it again. dsShared has
				' already lost its old table at this point.
				Return False
			End If

			'assegno l'header della tabella del dataset vuoto
			oCldFaep.SetTableDefaultValueFromDB(NOME_TAB, dsFatt)

			' assegno il dataset localmente utilizzato come dataset shared, scatenando nel contempo gli apri
			dsShared = dsLocal

			' restituisco il dataset come parametro in uscita
			dsFatt = dsShared

			' The handlers attach to a table instance, so they must be wired after dsShared has
			' been replaced, not before.
			AssociaEventiADsShared()
			' perchè quando sposto un registro sulla grid diventa "hasChanges" solo all'uscita
			bHasChanges = False

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function


	''' <summary>
	''' Makes sure dsShared exists and removes the grid table when present, so the next load starts
	''' from an empty set.
	''' </summary>
	Public Overridable Sub RimuoviTabelleDaDsShared()
		Try
			' istanzio un dataset se non c'è
			If Me.dsShared Is Nothing Then dsShared = New DataSet
			' tolgo la tabella
			If Me.dsShared.Tables(NOME_TAB) IsNot Nothing Then dsShared.Tables.Remove(NOME_TAB)

			' -------------
			' fine RimuoviTabelleDaDsShared
			' -------------
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' Removes and then adds both column handlers on the current grid table, so repeated calls
	''' leave exactly one subscription each.
	''' </summary>
	Public Overridable Sub AssociaEventiADsShared()
		Try
			If Me.dsShared IsNot Nothing Then
				' dissocio eventuali eventi, per ripartire
				RemoveHandler dsShared.Tables(NOME_TAB).ColumnChanging, AddressOf BeforeColUpdate
				RemoveHandler dsShared.Tables(NOME_TAB).ColumnChanged, AddressOf AfterColUpdate

			End If
			'associo gli eventi di prima elaborazione
			AddHandler dsShared.Tables(NOME_TAB).ColumnChanging, AddressOf BeforeColUpdate
			AddHandler dsShared.Tables(NOME_TAB).ColumnChanged, AddressOf AfterColUpdate

			' -------------
			' fine AssociaEventiADsShared
			' -------------
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Sub


	''' <summary>
	''' Runs before a column value is stored. It bails out on unload or bypass, skips unchanged
	''' values, runs the generic cell check, then invokes a Public method named BeforeColUpdate_
	''' plus the lower-case column name when one exists. Exceptions, including the one thrown for a
	''' failed cell check, go to GestErr.
	''' </summary>
	Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

		Dim strMsg As String = ""


		Try

			' annullo il cambiamento se sono in unload, perchè carrozze il la grid dopo l'unload
			If bInUnload Then Exit Sub
			If bNonValidare Then
				Return
			End If

			' When the value does not change, the column's upper-case name plus ";" is stored,
			' replacing any earlier marker. AfterColUpdate then recognizes this column and skips
			' its work. For example, retyping the same state stores "IE_STATO;".
			If ValoriUguali(e.ProposedValue.ToString(), e.Row.Item(e.Column.ColumnName).ToString()) Then
				Me.strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
				Exit Sub
			End If

			' per validare
			If Not CheckCellaShort(e, strMsg) Then Throw New NTSException(strMsg)


			' GetMethod is case-sensitive and sees only public members, so handlers must be Public
			' and named with the lower-case column name, for example BeforeColUpdate_ie_contobus
			' for column ie_contoBus.
			Dim strName As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
			' se c'è una procedura con questo nome, la eseguo, senno' la sottoclasse mi avverte...
			Dim miAggChk As Reflection.MethodInfo = Me.GetType.GetMethod(strName)
			If miAggChk IsNot Nothing Then
				' The handler's Boolean result is not read. A handler rejects a change by setting
				' e.ProposedValue back to the row's current value.
				miAggChk.Invoke(Me, New Object() {sender, e})
			End If

			' ----------------
			' fine BeforeColUpdate, niente deve stare sotto...
			' ----------------
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Sub

	''' <summary>
	''' Runs after a column value is stored. It skips columns flagged by BeforeColUpdate, tells the
	''' UI which column changed, optionally ends the row edit, and invokes an AfterColUpdate_ method
	''' for the column when one exists.
	''' </summary>
	Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

		Try

			' annullo il cambiamento se sono in unload, perchè carrozze il la grid dopo l'unload
			If bInUnload Then Exit Sub
			If bNonValidare Then Exit Sub

			' se è stata tolta, ho già fatto l'update...
			If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
				Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
				Exit Sub
			End If

			'!!! ATTENZIONE !!!
			'se stai aggiungendo codice NON qui ma a valle, ricordati che cmq vale il return prima di questo commento
			If Not e.Column.ColumnName.ToLower = "fd_idfatt" Then
				Dim oEvent As New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
				ThrowRemoteEvent(oEvent)
			End If

			If bEndEditET Then
				e.Row.EndEdit()
				e.Row.EndEdit()
			End If

			' Same lookup rule as in BeforeColUpdate: a Public method named with the lower-case
			' column name.
			Dim strName As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
			' se c'è una procedura con questo nome, la eseguo, senno' la sottoclasse mi avverte...
			Dim miAggChk As Reflection.MethodInfo = Me.GetType.GetMethod(strName)
			If miAggChk IsNot Nothing Then
				miAggChk.Invoke(Me, New Object() {sender, e})
			End If


			' ----------------
			' fine AfterColUpdate, niente deve stare sotto...
			' ----------------
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Sub


	''' <summary>
	''' Validates only the folder settings for the bulk manual import; no file is read here. It
	''' returns True when PathImportFE_Manuale is set and exists, and PathImportFE_Manuale_Elaborati
	''' is either blank or exists. The processed folder is checked before the source folder.
	''' </summary>
	Public Overridable Function EsecuzioneImportFE_PassiveManuale(bBatch As Boolean, ByRef msgErrore As String) As Boolean

		Dim sErrori As New List(Of String)
		Dim pathImportFattPassiveManuale As String = ""
		pathImportFattPassiveManuale = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "PathImportFE_Manuale", "", " ", ""))
		If pathImportFattPassiveManuale = "" Then
			sErrori.Add("Nessun Path per import fatture elettroniche passive  impostato. Controllare la chiave di registro: 'PathImportFE_Manuale'")
			scriviSegnalazioni(msgErrore, sErrori)
			Return False
		Else
			Dim pathFilesElaborati As String = ""
			pathFilesElaborati = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "PathImportFE_Manuale_Elaborati", "", " ", ""))
			If pathFilesElaborati <> "" AndAlso Not Directory.Exists(pathFilesElaborati) Then
				sErrori.Add("Il path impostato per i file elborati nell'import massivo delle fatture elttroniche passive non esiste o non è raggiungibile. PathImportFE_Manuale_Elaborati: '" & pathFilesElaborati & "'")
				scriviSegnalazioni(msgErrore, sErrori)
				Return False
			End If

			If Not System.IO.Directory.Exists(pathImportFattPassiveManuale) Then
				sErrori.Add("Il path impostato per l'import massivo delle fatture elttroniche passive non esiste o non è raggiungibile. (chiave PathImportFE_Manuale)  Path impostato: '" & pathImportFattPassiveManuale & "'")
				scriviSegnalazioni(msgErrore, sErrori)
				Return False
			End If

		End If

		Return True
	End Function

	''' <summary>
	''' Joins the messages with Environment.NewLine into msgErrore. A single message comes out
	''' unchanged.
	''' </summary>
	Private Sub scriviSegnalazioni(ByRef msgErrore As String, sErrori As List(Of String))

		msgErrore = String.Join(Environment.NewLine, sErrori)

	End Sub

	''' <summary>
	''' Runs the mailbox-based cycle in a fixed order: read the mailbox, import invoices, record
	''' notifications, send outcomes. Each phase is switched on by its own flag and appends a titled
	''' section to strWarning. The first phase that returns False ends the run with False. The work
	''' folder is deleted in Finally.
	''' </summary>
	Public Overridable Function Esecuzione(bBatch As Boolean, bImportaFatturePassive As Boolean, bLeggiNotificheSdiPec As Boolean, bInvioNotificheEsito As Boolean, daData As Date, aData As Date, ByRef strWarning As String, ByRef msgErrore As String) As Boolean

		Dim pathCartellaLavoro As String = ""
		Dim pathCopiaFilesNotifiche As String = ""
		Dim notifiche As ZalvoLia.DatiNotifiche = Nothing
		Dim mailNonCorrettamenteTrattate As String = ""
		Dim notificheSdiNotScartate As String = ""

		Dim notificheSdiNonScartate As New List(Of ZalvoLia.DatiNotificheSdi)
		Dim arrNotificheScartate As New List(Of ZalvoLia.DatiNotificheSdi)
		Dim numeroFattImportate As Integer = 0

		Try

			bInElaborazione = True

			' LETTURA DA PEC DELLE NOTIFICHE SDI (ESITI, SCARTI,..)
			If bImportaFatturePassive Or bLeggiNotificheSdiPec Then
				Dim bOk As Boolean = LetturaNotificheDaSdiTramitePec(daData, aData, pathCartellaLavoro, pathCopiaFilesNotifiche, notifiche, mailNonCorrettamenteTrattate, msgErrore)
				' Messages the reader could not handle are reported as a warning. The read itself
				' may still have succeeded.
				If mailNonCorrettamenteTrattate.Trim <> "" Then strWarning = "MAIL NON CORRETTAMENTE TRATTATE: " & vbCrLf & mailNonCorrettamenteTrattate
				If Not bOk Then Return False

				' devo scremare le notifiche di SCARTO che dovranno essere trattate diversamente da quelle in arrivo,
				' nell'importa fatture passive
				If notifiche IsNot Nothing AndAlso notifiche.notificheSdi IsNot Nothing Then
					' Entries of type SCARTO_ESITO_COMMITTENTE go to arrNotificheScartate, which
					' is the list passed to ImportaFatturePassive. All other entries go to
					' notificheSdiNonScartate, which TrattaNotificheSdiPec records.
					For Each notifica In notifiche.notificheSdi
						If notifica.tipo = ZalvoLia.DatiNotificheSdi.TipoNotifica.SCARTO_ESITO_COMMITTENTE Then
							arrNotificheScartate.Add(notifica)
						Else
							notificheSdiNonScartate.Add(notifica)
						End If
					Next
				End If

			End If

			' IMPORTO FATTURE PASSIVE
			If bImportaFatturePassive Then
				l_idDatiGenerali = New List(Of Integer)
				' "PEC" makes ImportaFatturePassive check for duplicates by file name and SDI id.
				' The string notificheSdiNotScartate is reused as each phase's warning buffer, and
				' every callee resets it at its start, so each section holds only that phase's
				' text.
				Dim bOk As Boolean = ImportaFatturePassive(bBatch, arrNotificheScartate, "PEC", notificheSdiNotScartate, numeroFattImportate, msgErrore)
				' The imported count is appended before the result is checked, so it also appears
				' when the import stops with an error.
				strWarning &= vbCrLf & vbCrLf & "IMPORTATI " & numeroFattImportate & " DOCUMENTI"
				If notificheSdiNotScartate.Trim <> "" Then strWarning = strWarning & vbCrLf & vbCrLf & "===========================" & vbCrLf & "IMPORT FATTURE PASSIVE: " & vbCrLf & notificheSdiNotScartate
				If Not bOk Then Return False
			End If

			' TRATTAMENTO DELLE NOTIFICHE SDI (SCARTI)	
			If bLeggiNotificheSdiPec Then
				Dim bOk As Boolean = TrattaNotificheSdiPec(notifiche.notifichePec, notificheSdiNonScartate, notificheSdiNotScartate, msgErrore)
				If notificheSdiNotScartate.Trim <> "" Then strWarning = strWarning & vbCrLf & vbCrLf & "===========================" & vbCrLf & "NOTIFICHE PEC/SDI PASSIVE CON WARNING: " & vbCrLf & notificheSdiNotScartate
				If Not bOk Then Return False
			End If

			' Only companies flagged as public administration send outcome notifications. For any
			' other company the caller's request is overridden here.
			If Not bDittaCorrentePA Then bInvioNotificheEsito = False

			' INVIO DELLE NOTIFICHE DI ESITO ALLO SDI
			If bInvioNotificheEsito Then
				Dim bOk As Boolean = InviaNotificheEsito(notificheSdiNotScartate, msgErrore)
				If notificheSdiNotScartate.Trim <> "" Then strWarning = strWarning & vbCrLf & vbCrLf & "===========================" & vbCrLf & "INVIO NOTIFICHE ESITO COMMITTENTE CON WARNING: " & vbCrLf & notificheSdiNotScartate
				If Not bOk Then Return False
			End If

			Return True

		Catch ex As Exception
			' Any exception ends the run with the exception text and a False result.
			msgErrore = ex.ToString
		Finally
			bInElaborazione = False

			' pulizia file temporanei dalla cartella WORK
			Try
				' Removes the timestamped work folder and everything in it. When the mailbox was
				' not read, the path is "" and the resulting exception is swallowed.
				Directory.Delete(pathCartellaLavoro, True)
			Catch errDelete As Exception
			End Try

		End Try
	End Function

	''' <summary>
	''' Convenience overload that discards the imported count.
	''' </summary>
	Public Overridable Function ImportaFatturePassive(bBatch As Boolean, notificheFatture As List(Of ZalvoLia.DatiNotificheSdi), idProvider As String, ByRef strWarning As String, ByRef msgErrore As String) As Boolean
		Dim intTemp As Integer = 0
		Return ImportaFatturePassive(bBatch, notificheFatture, idProvider, strWarning, intTemp, msgErrore)
	End Function

	''' <summary>
	''' Imports each notification that carries an invoice file. Per invoice it checks for
	''' duplicates, reads the .p7m or .xml file, requires version 1.2 and a recipient matching the
	''' company, then calls AnalizzaFatture, rolling back partial writes when that fails. Skipped
	''' invoices only add text to strWarning. False is returned on an exception, on a failed version
	''' read, or on a non-1.2 version; those last two stop the whole list.
	''' </summary>
	Public Overridable Function ImportaFatturePassive(bBatch As Boolean, notificheFatture As List(Of ZalvoLia.DatiNotificheSdi), idProvider As String, ByRef strWarning As String, ByRef numeroFattImportate As Integer, ByRef msgErrore As String) As Boolean


		Dim strErrore As String = ""
		Dim strIntestazioneErrore As String = ""
		Dim strErroreGraveSuFattura As String = ""
		Dim objFattura As Object = Nothing
		Dim objFattElettrSDI12 As FattElettr_1_2.FatturaElettronicaType = Nothing
		Dim fileByteArray As Byte() = Nothing
		Dim streamFileFatt As Byte() = Nothing
		Dim bStreamXmlLoad As Boolean = False
		Dim estensioneFile As String = ""
		Dim nomeDocProvider As String = ""
		Dim idSdi As String = ""
		Dim fatturaPassiva As ZalvoLia.FatturePassive = Nothing
		Dim bLottoFatture As Boolean = False
		Dim versione As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Sdi12
		Dim nomeProvider As String = ""
		Dim numeroFatt As Integer = 0

		Try
			strWarning = ""
			numeroFatt = 0
			' Reset here, so after the call the list holds only the DatiGenerali ids inserted by
			' this run. AnalizzaFatture appends one id per invoice body.
			l_idDatiGenerali = New List(Of Integer)

			' Refuses to import when the company has neither a VAT number nor a tax code, since no
			' invoice could then be matched to it.
			If Not CheckPartitaIvaCodiceFiscale(False, msgErrore) Then Return False

			For Each notificaFattura As ZalvoLia.DatiNotificheSdi In notificheFatture
				' Entries without an invoice file are pure notifications and are skipped.
				If notificaFattura.fatturaPassiva Is Nothing Then Continue For

				fatturaPassiva = notificaFattura.fatturaPassiva
				strIntestazioneErrore = "--------------------------------------------------------------------------------" & vbCrLf
				strErroreGraveSuFattura = vbCrLf & "Fattura [" & fatturaPassiva.nomeFileNoExt & "] non importata: " & vbCrLf
				strErrore = ""

				objFattura = Nothing
				streamFileFatt = Nothing
				bLottoFatture = False
				' AnalizzaFatture adds to numeroFatt, so it is reset for each invoice. It is added
				' to the running total only when that invoice succeeds.
				numeroFatt = 0

				nomeDocProvider = fatturaPassiva.nomeFileNoExt

				idSdi = notificaFattura.idSdi
				If idProvider = "PEC" Then
					' The mailbox route looks for a prior import by file name and SDI id. The
					' other routes look by provider document name, and that check also returns
					' nomeProvider.
					If Not oCldFaep.VerificaGiaImportata(strDittaCorrente, nomeDocProvider, idSdi, bStreamXmlLoad, strErrore) Then
						strWarning = strIntestazioneErrore & strWarning & vbCrLf & strErrore
						Continue For
					End If
				Else
					If Not oCldFaep.VerificaGiaImportataProvider(strDittaCorrente, nomeDocProvider, bStreamXmlLoad, nomeProvider, strErrore) Then
						strWarning = strIntestazioneErrore & strWarning & vbCrLf & strErrore
						Continue For
					End If
				End If


				' The check reports that this document's XML is already loaded, so the invoice is
				' skipped with the data layer's message.
				If bStreamXmlLoad Then
					strWarning = strIntestazioneErrore & strWarning & vbCrLf & strErrore
					Continue For
				End If


				If Not System.IO.File.Exists(fatturaPassiva.pathFile) Then
					strWarning &= strIntestazioneErrore & strErroreGraveSuFattura & "File non trovato/raggiungibile"
					Continue For
				End If

				' estraggo la fattura elettronica, se è in busta cifrata
				' (adeguata per 1, 2, 2.1) 
				estensioneFile = IO.Path.GetExtension(fatturaPassiva.pathFile)
				' For a signed file the raw bytes are kept as the stream to archive, while the
				' companion entity unwraps the envelope into the invoice object and reports its
				' version.
				If estensioneFile.ToLower = ".p7m" Then
					streamFileFatt = System.IO.File.ReadAllBytes(fatturaPassiva.pathFile)
					If Not ocleBusf.FattElettr_GetFattElettrFromP7m(fatturaPassiva.pathFile, objFattura, fileByteArray, versione, strErrore) Then
						strWarning = strIntestazioneErrore & strErroreGraveSuFattura & strWarning & vbCrLf & strErrore
						Continue For
					End If

				ElseIf estensioneFile.ToLower = ".xml" Then
					' For plain XML the file is read as text and re-encoded as UTF-8 bytes before
					' parsing as version 1.2. The version is then read separately from the file;
					' if that read fails, the whole list stops with False.
					streamFileFatt = ocleBusf.GetUTF8ByteArray(IO.File.ReadAllText(fatturaPassiva.pathFile))
					If Not ocleBusf.FattElettr_GetObjFattElettrStreamXml(Utility.ClsVersione.VersioneFatturaElettronica.Sdi12, streamFileFatt, objFattura, strErrore) Then
						strWarning = strIntestazioneErrore & strErroreGraveSuFattura & strWarning & vbCrLf & strErrore
						Continue For
					End If
					If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(fatturaPassiva.pathFile, versione) Then
						Return False
					End If

				Else
					strWarning &= strIntestazioneErrore & strErroreGraveSuFattura & "Estensione " & estensioneFile & " non valida"
					Continue For

				End If

				' Only version 1.2 is handled. Any other version adds a warning and returns False,
				' leaving the remaining invoices unprocessed.
				If versione <> Utility.ClsVersione.VersioneFatturaElettronica.Sdi12 Then
					strWarning &= strIntestazioneErrore & strErroreGraveSuFattura & "La versione del file XML non è valida, è diversa da 1.2"
					Return False
				End If


				objFattElettrSDI12 = CType(objFattura, FattElettr_1_2.FatturaElettronicaType)
				objFattura = Nothing

				' la fattura é in lotto?
				bLottoFatture = (objFattElettrSDI12.FatturaElettronicaBody.Length > 1)

				Dim parIva As String = ""
				Dim codiceFiscale As String = ""
				Dim bEstrazioneOk As Boolean = False

				' The recipient's IdCodice is compared without its IdPaese prefix, trimmed. For
				' example, header IdPaese "IT" with IdCodice "01234567890" matches a company VAT
				' stored as "01234567890", but not one stored as "IT01234567890".
				If Not bEstrazioneOk And Not strCessionarioCommittentePIVA Is Nothing Then
					If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA Is Nothing Then
						If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice Is Nothing Then
							parIva = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim

							If strCessionarioCommittentePIVA = parIva Then
								bEstrazioneOk = True
							End If
						End If
					End If
				End If


				' The tax code is tried only when the VAT comparison has not already matched.
				If Not bEstrazioneOk And Not strCessionarioCommittenteCF Is Nothing Then
					If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale Is Nothing Then
						codiceFiscale = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale.Trim

						If strCessionarioCommittenteCF = codiceFiscale Then
							bEstrazioneOk = True
						End If
					End If
				End If

				Dim nomeFattElettronicaSenzaEstensione As String = Path.GetFileName(fatturaPassiva.pathFile)

				Dim intesazioneLog As String = CreateIntestazioneLog(fatturaPassiva.nomeFileNoExt, objFattElettrSDI12)

				' A recipient that matches neither identifier is skipped with both sets of
				' identifiers in the warning. Nothing has been written yet at this point.
				If Not bEstrazioneOk = True Then
					strWarning = strWarning & strIntestazioneErrore & strErroreGraveSuFattura & intesazioneLog & "La partita iva e\o il codice fiscale del destinatario " &
								 "(PIva: " & parIva & " - C.F.: " & codiceFiscale & ") è diversa " &
								 "quella della ditta corrente " &
								 "(PIva:" & strCessionarioCommittentePIVA & " - C.F.: " & strCessionarioCommittenteCF & ")." & vbCrLf & strErrore
					Continue For
				End If


				Dim numDocProviderBusiness As Integer = 0


				' provo ad analizzare tutto il documento per verificare se è importabile
				Dim bEsitoImportFatt As Boolean = AnalizzaFatture(objFattElettrSDI12, nomeDocProvider, bLottoFatture, streamFileFatt,
													 fatturaPassiva.pathFile, notificaFattura, serieDocDefault, numeroFatt, strErrore, notificaFattura.idSdi,
													 notificaFattura.fatturaPassiva.formato, notificaFattura.dataArrivoMail, notificaFattura.fatturaPassiva.note, idProvider, "", numDocProviderBusiness)


				' On failure some bodies may already be stored. A batch is undone by SDI id and a
				' single invoice by name and SDI id, then the DatiGenerali data is removed. A
				' failure in any of these steps is only appended to the warning.
				If Not bEsitoImportFatt Then

					strWarning = strIntestazioneErrore & strErroreGraveSuFattura & strWarning & vbCrLf & strErrore

					' se ha dato errore, vuol dire che ha già importato lo stato o il lotto, o la singola fattura, allora lo deve annullare:
					If bLottoFatture Then
						If Not oCldFaep.AnnullaImportLotto(strDittaCorrente, notificaFattura.idSdi, strErrore) Then
							strWarning = strWarning & vbCrLf & vbCrLf & "Problemi in annullamento lotto:" & vbCrLf & strErrore
						End If
					Else
						If Not oCldFaep.CancellazioneFattura(nomeDocProvider, idSdi, strErrore) Then
							strWarning = strWarning & vbCrLf & vbCrLf & "Problemi in cancellazione fattura:" & vbCrLf & strErrore
						End If
					End If
					If Not oCldFaep.CancellazioneFatturaInBusiness(numDocProviderBusiness, strErrore) Then
						strWarning = strWarning & vbCrLf & vbCrLf & "Problemi in cancellazione dati FE in Business:" & vbCrLf & strErrore
					End If

					Continue For

				End If

				strWarning = strWarning & strIntestazioneErrore & vbCrLf & "Fattura [" & fatturaPassiva.nomeFileNoExt & "] importata correttamente" & vbCrLf
				' Adds the number of bodies stored for this invoice, which is one for a single
				' invoice and N for a batch of N.
				numeroFattImportate += numeroFatt ' va sempre messa, all'uscita del true...


				' inserisco nella tabella di trasporto tra businessfile e business le notifiche collegate alla fattura
				If Not ocleBusf.ArchiviaNotificheFEPAssive(strDittaCorrente, notificaFattura, strErrore) Then
					strWarning = strWarning & vbCrLf & "-------------------------------------" &
								vbCrLf & "--> Errore in fase di scrittura  email notifica SDI" &
								" con nome file fattura: " & notificaFattura.nomeFileFattura &
								", message-id committente: " & notificaFattura.messageIdCommittente &
								" e id notifica: " & notificaFattura.uniqueMessageId_EmailNotifica &
								vbCrLf & strErrore
				End If


				' cancello la fattura dalla cartella htm e dal dominio posta (ma non l'email)
				oCldFaep.CancellazioneFile(notificaFattura.pathFileXml)
				oCldFaep.CancellazioneFile(notificaFattura.pathFileEml)

			Next

			' True even when every invoice was skipped. Callers read per-invoice outcomes from
			' strWarning.
			Return True

		Catch ex As Exception
			' On an exception the text goes to msgErrore and the function returns False. Invoices
			' already imported stay imported.
			msgErrore = ex.ToString
		End Try

	End Function


	''' <summary>
	''' Overload that discards the last DatiGenerali id.
	''' </summary>
	Public Overridable Function AnalizzaFatture(objFattElettr As FattElettr_1_2.FatturaElettronicaType, nomeFattura As String, bLotto As Boolean, streamFile As Byte(), pathFile As String, notifica As ZalvoLia.DatiNotificheSdi, serieDoc As String, ByRef numFattImportate As Integer, ByRef strErrore As String, idSdi As String, versioneTracciato As String, dataArrivoMail As Date, fatturaPassivaNote As String, idProvider As String, idDocProvider As String) As Boolean
		Dim idDatiGenerali As Integer = 0
		Return AnalizzaFatture(objFattElettr, nomeFattura, bLotto, streamFile, pathFile, notifica, serieDoc, numFattImportate, strErrore, idSdi, versioneTracciato, dataArrivoMail, fatturaPassivaNote, idProvider, idDocProvider, idDatiGenerali)
	End Function


	''' <summary>
	''' Stores each invoice body: reads fiscal data, resolves the supplier account and default
	''' model, takes a protocol number, inserts the XML data and the console row, writes the batch
	''' row once, then archives the file and logs it. The first failing step returns False, leaving
	''' earlier bodies stored for the caller to roll back. The temporary file is deleted in Finally.
	''' </summary>
	Public Overridable Function AnalizzaFatture(objFattElettr As FattElettr_1_2.FatturaElettronicaType, nomeFattura As String, bLotto As Boolean, streamFile As Byte(), pathFile As String, notifica As ZalvoLia.DatiNotificheSdi, serieDoc As String, ByRef numFattImportate As Integer, ByRef strErrore As String, idSdi As String, versioneTracciato As String, dataArrivoMail As Date, fatturaPassivaNote As String, idProvider As String, idDocProvider As String, ByRef idDatiGenerali As Integer) As Boolean

		Dim codiceFiscaleFornit As String = ""
		Dim partitaIvaFornitore As String = ""
		Dim ragSocFornitore As String = ""
		Dim nomeFornitore As String = ""
		Dim cognomeFornitore As String = ""
		Dim tipoDocFatt As FattElettr_1_2.TipoDocumentoType = Nothing
		Dim numeroDocFatt As String = ""
		Dim dataDocFatt As Date = New Date(1900, 1, 1)
		Dim numParFatt As String = ""
		Dim dataParFatt As Date = New Date(1900, 1, 1)
		Dim totaleFatt As Decimal = 0

		Dim contoBus As Integer = 0
		Dim tipoDocBus As String = ""
		Dim numDocBus As Integer = 0
		Dim numParBus As Integer = 0
		Dim nomeFileAllegato As String = ""
		Dim nomeFatturaCompleto As String = ""
		Dim nomeLotto As String = ""
		Dim annoLotto As Integer = 0
		Dim numPosizLotto As Integer = 0
		Dim errMsg As String = ""
		Dim pathFileXmlDaScrivereInTemp As String = ""

		Dim anno_prot As Integer = 0
		Dim progr_prot As Integer = 0
		Dim suffissoLotto As String = ""
		Dim numAllegatiFatt As Integer = 0

		Dim idModello As Integer = 0
		Dim idModelloPrev As Integer = 0
		Dim registrazAutoFromModello As String = "N"

		' After the loop this holds the DatiGenerali id of the last body inserted.
		idDatiGenerali = 0

		Dim iFatturaElettronicaBody As Integer = 0

		Try


			' A single invoice has one body, so the loop runs once. For a batch it runs once per
			' body, in file order.
			For iFatturaElettronicaBody = 0 To objFattElettr.FatturaElettronicaBody.Length - 1


				' --------------------------------------------------------------------------------
				' estraggo i dati fiscali dalla fattura (per scrivere il registro cartaceo)
				' --------------------------------------------------------------------------------
				If Not GetDatiFattura(objFattElettr, iFatturaElettronicaBody,
										codiceFiscaleFornit, partitaIvaFornitore, ragSocFornitore,
										nomeFornitore, cognomeFornitore, tipoDocFatt, numeroDocFatt, dataDocFatt, numParFatt, dataParFatt, totaleFatt, versioneTracciato, strErrore) Then
					Return False
				End If

				' --------------------------------------------------------------------------------
				' estraggo i dati di business (modello contabile, tipo doc, ... )
				' --------------------------------------------------------------------------------

				If Not DeterminaDatiBusiness(partitaIvaFornitore, codiceFiscaleFornit, tipoDocFatt, numeroDocFatt, numParFatt, contoBus, tipoDocBus, numDocBus, numParBus, strErrore) Then
					Return False

				End If

				' --------------------------------------------------------------------------------
				' recupero il possibile modello contabile da associare al fornitore
				' --------------------------------------------------------------------------------
				If contoBus = 0 Then
					idModello = 0
				Else
					If contoBus = idModelloPrev Then
						' nota: il modello è già stato passato e già restituito prima
					Else
						' nota:metto un cartello sopra il modello che sto testando, sl TRUE non lo rifaccio,
						'      in quanto per quell'ID conto ho già lo IDModello
						idModello = oCldFaep.GetModelloDefault(strDittaCorrente, contoBus, tipoDocBus, registrazAutoFromModello)
						idModelloPrev = contoBus
					End If
				End If

				If bLotto Then

					' se è in lotto prendo il nome della fattura elettronica premendo un
					' _ più il numero di fattura come indicizzatore

					suffissoLotto = "_" & (iFatturaElettronicaBody + 1).ToString
					nomeFatturaCompleto = nomeFattura & suffissoLotto
					' GetFileName drops the directory that was just joined on, so the value is
					' only the body name plus ".xml", for example "IT01_AB12_2.xml".
					nomeFileAllegato = Path.GetFileName(System.IO.Path.GetDirectoryName(NTSCStr(pathFile)) & "\" & (nomeFatturaCompleto & ".xml"))
					' Within a batch, the lotto name is the body's document number and the year is
					' that document's date year. The position is the 1-based body index.
					nomeLotto = numeroDocFatt
					annoLotto = dataDocFatt.Year
					numPosizLotto = (iFatturaElettronicaBody + 1)

				Else
					nomeFatturaCompleto = nomeFattura
					nomeFileAllegato = Path.GetFileName(NTSCStr(pathFile))
					' A single invoice stores a one-space lotto name with year and position 0.
					nomeLotto = " "
					annoLotto = 0
					numPosizLotto = 0
				End If


				' -------------------------------------------------------
				' 1. assegno i dati relativi al contatore di protocollo
				' -------------------------------------------------------
				anno_prot = CInt(IIf(Not NTSCDate(dataArrivoMail).Year = 1, NTSCDate(dataArrivoMail).Year, Now.Year))
				' NOTA 1: questo è il controprotocollo alfanumerico dei documenti passivi
				' NOTA 2: usiamo il controprotocollo da parte di business perchè vogliamo fare uscire la prima numerazione
				'         come "da questo numero a questo numero il protocollo"
				Call oCldFaep.LeggiNuovoIdProtocollo(strDittaCorrente, anno_prot, progr_prot)

				' Marked "A" only for a company not flagged as public administration whose
				' supplier account was found. Every other case stays "N".
				Dim registrataInPN As String = "N"
				If Not bDittaCorrentePA AndAlso Not contoBus = 0 Then
					registrataInPN = "A"
				End If

				' Zero when the body has no attachments array or an empty one.
				numAllegatiFatt = 0
				If Not objFattElettr.FatturaElettronicaBody(iFatturaElettronicaBody).Allegati Is Nothing Then
					If objFattElettr.FatturaElettronicaBody(iFatturaElettronicaBody).Allegati.Length > 0 Then
						numAllegatiFatt = objFattElettr.FatturaElettronicaBody(iFatturaElettronicaBody).Allegati.Length
					End If
				End If

				' Inserts this body's XML data and returns its id in idDatiGenerali. The id is
				' added to l_idDatiGenerali so callers can see every body inserted in the run.
				If Not ocleBusf.InsertXML_Acquisto(objFattElettr, iFatturaElettronicaBody, idDatiGenerali,
												   errMsg) Then
					strErrore = errMsg
					Return False
				End If
				l_idDatiGenerali.Add(idDatiGenerali)

				' Se c'è un riepilogo su natura=N5 per trasporto arriva il codice IVA DEPO e devo metterlo nella fattura

				Dim bCodiceIvaDepo As Boolean = False
				' Sets bCodiceIvaDepo when any summary line has nature N5, stopping at the first
				' match. A body without summaries leaves it False.
				If Not objFattElettr.FatturaElettronicaBody(iFatturaElettronicaBody).DatiBeniServizi.DatiRiepilogo Is Nothing Then
					For j As Integer = 0 To objFattElettr.FatturaElettronicaBody(iFatturaElettronicaBody).DatiBeniServizi.DatiRiepilogo.Length - 1
						If objFattElettr.FatturaElettronicaBody(iFatturaElettronicaBody).DatiBeniServizi.DatiRiepilogo(j).Natura = FattElettr_1_2.NaturaType.N5 Then
							bCodiceIvaDepo = True
							Exit For
						End If
					Next
				End If

				' ************* richiamo funzione di BUSrec per inserire il documento *********
				If Not oCldFaep.ScriviFatturaElettrImportata(strDittaCorrente, nomeFatturaCompleto,
														 CStr(IIf(bLotto, nomeFattura, Nothing)),
														 idSdi,
														 nomeLotto, annoLotto, numPosizLotto, codiceFiscaleFornit,
														 partitaIvaFornitore, ragSocFornitore,
														 nomeFornitore, cognomeFornitore, contoBus, tipoDocFatt.ToString, tipoDocBus, numeroDocFatt,
														 numDocBus, serieDoc, dataDocFatt,
														 numParFatt, numParBus, serieDoc, dataParFatt, totaleFatt, NTSCDate(dataArrivoMail),
														 registrataInPN, "N",
														 nomeFileAllegato, NTSCStr(versioneTracciato), NTSCStr(fatturaPassivaNote), idProvider, idDocProvider, anno_prot, progr_prot, notifica,
														 numAllegatiFatt,
														 idDatiGenerali, bCodiceIvaDepo, idModello, strErrore) Then
					' Bodies written on earlier passes are left in place. ImportaFatturePassive
					' and ImportaFatturePassiveDocEasy undo them when this function returns False.
					Return False
				End If

				' -------------------------------------------------------
				' 5. A FINE CICLO, SE ERA IN LOTTO, AGGIORNO LA TABELLA HHNTSPJ_FEPA_ImportazioniLotto
				' -------------------------------------------------------
				If bLotto And iFatturaElettronicaBody = 0 Then

					' vale per queste situazioni:
					'1. fattura elettronica è in lotto proveniente da flusso dati in busta cifrata (p7m)
					'   ----
					'   nome file XML metadati che contiene il lotto:             6838.xml
					'   nome fattura elettronica busta cifrata (mi contiene lotto [FIT_008427/2016.xml.p7m]):  FIT_008427/2016.xml.p7m
					'2. fattura elettronica è in lotto proveniente pre flusso dati XML non cifrati
					'   ----
					'   nome file XML metadati che contiene il lotto:						 FIT_008427/2016.xml
					'   nome fattura elettronica busta cifrata (mi contiene lotto [FIT_008427/2016.xml.p7m]):  FIT_008427/2016.xml.p7m

					If Not oCldFaep.ScriviLottoImportato(nomeFattura, idSdi, streamFile, NTSCStr(pathFile), idProvider, idDocProvider, NTSCStr(versioneTracciato), strErrore) Then Return False

				End If

				' The archived name of a batch body carries the body suffix. For
				' "C:\in\IT01_AB12.xml.p7m" with suffix "_2", GeneraNomeFileAllegatoLotto gives
				' "C:\in\IT01_AB12_2.xml.p7m", and only the file name is used below.
				If bLotto Then
					' se la fatture elettronica stava in lotto, sul disco ci va scritta col nome della singola fattura estratta, ma col
					' nome del lotto di appartenenza. Il nome estratto dalla proc che torna la variabile
					' "nomeFileAllegato" contiene il nome della singola fattura elettronica estratta con l'estensione
					' dell'SDI:
					' FIT_011302_350221.xml
					' Il nome da salvare sul disco dovrebbe essere (se archivio in BusF):
					' 93093_FIT_011302_350221.xml
					nomeFileAllegato = GeneraNomeFileAllegatoLotto(pathFile, suffissoLotto)
				End If

				' SALVATAGGIO FILE XML TEMPORANEO SU APPOGGIO DEL COMPUTER (da passare alla funzione di archiviazione)
				pathFileXmlDaScrivereInTemp = System.IO.Path.Combine(oApp.AscDir, System.IO.Path.GetFileName(nomeFileAllegato))
				' Writes the whole original file, which for a batch means the full batch each
				' time, into AscDir under the body's name. WriteAllBytes overwrites a file of the
				' same name.
				System.IO.File.WriteAllBytes(pathFileXmlDaScrivereInTemp, streamFile)

				' archiviazione automatica della fattura in businessfile
				If Not ArchiviaAutomaticamenteInBF(nomeFatturaCompleto, idSdi, pathFileXmlDaScrivereInTemp, strErrore) Then Return False
				' For a batch the temporary copy is removed after each body, so each body writes
				' its own copy. A single invoice's copy is removed in Finally.
				If bLotto Then
					File.Delete(pathFileXmlDaScrivereInTemp)   ' questa cancella il file appena copiato sopra su AppoggioPC di Windows
				End If

				' mettiamo le fatture già esistenti in LOG
				If Not oCldFaep.CallSpPer(nomeFatturaCompleto, idSdi, strErrore) Then
					Return False
				End If


				' Counts bodies, not files. The caller adds this to its running total.
				numFattImportate += 1

			Next

			Return True

		Catch ex As Exception
			' Exception text goes to strErrore and the function returns False, which triggers the
			' caller's rollback.
			strErrore = ex.ToString
		Finally
			' Deletes the last temporary file, even after an error. When nothing was written the
			' path is "", and the resulting exception is swallowed.
			Try
				' cancello il file scritto, anche se c'è stato un errore
				File.Delete(pathFileXmlDaScrivereInTemp)
			Catch errDeleteFattElettr As Exception
			End Try
		End Try


	End Function

	''' <summary>
	''' Archives one invoice file in the companion archive, checking the archive before and after.
	''' Whatever the outcome, a log line is written. The function returns True only when the second
	''' check finds the invoice archived.
	''' </summary>
	Public Overridable Function ArchiviaAutomaticamenteInBF(nomeFattura As String, idSdi As String, pathFile As String, ByRef msgErrore As String) As Boolean
		Dim idDocFisico As Integer = -1
		Dim motivoErr As String = ""
		Dim msgEsito As String = ""
		Dim bGiaArchiviata As Boolean = False


		Try
			' controllo che non sia già presente in businessfile
			If Not ocleBusf.FattElettrPassive_VerificaFatturaArchiviata(strDittaCorrente, nomeFattura, idSdi, bGiaArchiviata, idDocFisico, msgErrore) Then Return False
			' Finding the invoice already archived before archiving means the console and the
			' archive disagree, so the import stops with an anomaly naming the archive record.
			If bGiaArchiviata Then
				msgErrore = "ANOMALIA : La fattura non è presente in consolle ma risulta già archiviata in BF con chiave record categoria: " & idDocFisico
				Return False
			End If

			' eseguo l'archiviazione automatica
			ocleBusf.FattElettrPassive_ArchiviazioneAutomatica(strDittaCorrente, nomeFattura, idSdi, pathFile, msgEsito)

			' riverifico l'avvenuta archiviazione in Businessfile
			If Not ocleBusf.FattElettrPassive_VerificaFatturaArchiviata(strDittaCorrente, nomeFattura, idSdi, bGiaArchiviata, idDocFisico, msgErrore) Then Return False
			' Chooses the log text: a success line with the archive record key when archived, a
			' fixed message when no outcome text came back, and otherwise the archive's own text.
			If bGiaArchiviata Then
				motivoErr = "La fattura risulta correttamente archiviata in BF con chiave record categoria: " & idDocFisico
			ElseIf msgEsito.Trim = "" Then
				motivoErr = "La fattura non è stata correttamente archiviata in BF per cause sconosciute"
			Else
				motivoErr = msgEsito
			End If

			' A failed log write fails the whole archiving step, even when the file was archived.
			If Not oCldFaep.ScriviLog(nomeFattura, idSdi, motivoErr, msgErrore) Then
				Return False
			End If

			' Se il documento non è stato archiviato segnalo l'eventuale errore e esco.
			If Not bGiaArchiviata Then
				If motivoErr.Trim = "" Then
					msgErrore = "Errore generico in archiviazione in BusinessFile"
				Else
					msgErrore = motivoErr
				End If
				Return False
			End If

			Return True

		Catch ex As Exception
			msgErrore = ex.ToString
		End Try
	End Function


	''' <summary>
	''' Extracts supplier and document data for one body. The supplier fields come from the shared
	''' header, and type, number, date, total and first linked invoice come from body posizione.
	''' Name, surname, business name, total and linked-invoice fields are reset first, so values
	''' from a previous body never leak through. An exception, such as a missing VAT block, puts its
	''' text in msgErrore and returns False.
	''' </summary>
	Public Overridable Function GetDatiFattura(
		objFattElettr As FattElettr_1_2.FatturaElettronicaType, posizione As Integer,
		ByRef codFiscale As String, ByRef partIva As String, ByRef ragSociale As String,
		ByRef nome As String, ByRef cognome As String, ByRef tipoDoc As FattElettr_1_2.TipoDocumentoType,
		ByRef numDoc As String, ByRef dataDoc As Date, ByRef numPar As String,
		ByRef dataPar As Date, ByRef totale As Decimal, ByRef versioneTracciato As String,
		ByRef msgErrore As String) As Boolean


		Dim itm3list As FattElettr_1_2.ItemsChoiceType3() = Nothing
		Dim importoTotale As Decimal = 0

		Try
			'inizializzazione parametri in uscita
			ragSociale = ""
			nome = ""
			cognome = ""
			totale = 0
			numPar = ""
			dataPar = New Date(1900, 1, 1)

			' Overwrites the caller's format string with the transmission format declared in the
			' file header.
			versioneTracciato = NTSCStr(objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione)

			'lettura del codice fiscale del cedente
			'obbligatorio come da specifiche tecniche SDI
			codFiscale = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale)

			'lettura della partita IVA del cedente
			'obbligatorio come da specifiche tecniche SDI
			partIva = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese) &
						NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice)

			'lettura di uno tra:
			'1. ragione sociale
			'o in alternativa
			'2. cognome e nome
			itm3list = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName
			' Walks the choice list of the supplier's personal data. Business name, first name and
			' surname are each taken from the item at the same index, and a later item of the same
			' kind overwrites an earlier one.
			For i3 As Integer = 0 To itm3list.Length - 1
				If itm3list(i3) = FattElettr_1_2.ItemsChoiceType3.Denominazione Then
					ragSociale = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i3))
				ElseIf itm3list(i3) = FattElettr_1_2.ItemsChoiceType3.Nome Then
					nome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i3))
				ElseIf itm3list(i3) = FattElettr_1_2.ItemsChoiceType3.Cognome Then
					cognome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i3))
				End If
			Next


			'lettura del tipo di documento
			'obbligatorio come da specifiche tecniche SDI
			tipoDoc = objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.TipoDocumento

			'lettura dell'ID del documento
			'obbligatorio come da specifiche tecniche SDI
			numDoc = NTSCStr(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.Numero)

			'lettura della data del documento
			'obbligatorio come da specifiche tecniche SDI
			dataDoc = NTSCDate(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.Data)

			'lettura dell'importo totale della fattura (se c'è)
			'da notare che se c'è l'importo totale è obbligatorio
			'se non c'è deve essere ricavato dalla somma degli importi delle linee
			For Each datiRiep As FattElettr_1_2.DatiRiepilogoType In objFattElettr.FatturaElettronicaBody(posizione).DatiBeniServizi.DatiRiepilogo
				' The computed total is the sum of taxable amount plus tax over every summary
				' line. For example, lines of 100 + 22 and 50 + 0 give 172. It is used only when
				' the document does not declare ImportoTotaleDocumento.
				importoTotale += datiRiep.ImponibileImporto + datiRiep.Imposta
			Next
			If objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified Then
				totale = NTSCDec(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento)
			Else
				totale = importoTotale
			End If


			' Only the first linked invoice is read. Its date is taken only when DataSpecified is
			' set, and otherwise stays at 1 Jan 1900.
			If Not objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiFattureCollegate Is Nothing Then
				' lettura del numero della fattura da cui è stata generata la fattura elettronica
				' il valore è obbligatorio nella specifica tecnica SDI (ID documento)
				numPar = NTSCStr(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiFattureCollegate(0).IdDocumento)


				' lettura della data della fattura da cui è stata generata la fattura elettronica
				If objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiFattureCollegate(0).DataSpecified Then
					dataPar = NTSCDate(objFattElettr.FatturaElettronicaBody(posizione).DatiGenerali.DatiFattureCollegate(0).Data)
				End If
			End If


			Return True

		Catch ex As Exception
			msgErrore = ex.ToString
		End Try

	End Function

	''' <summary>
	''' Maps electronic data onto accounting values: the supplier account from the VAT number or tax
	''' code, the document type letter, and numeric document and linked numbers. It returns False
	''' when a supplier lookup fails or an exception occurs.
	''' </summary>
	Public Overridable Function DeterminaDatiBusiness(partIva As String, codFiscale As String,
													  tipoDoc As FattElettr_1_2.TipoDocumentoType,
													  numDoc As String, numPar As String, ByRef contoBus As Integer,
													  ByRef tipoDocBus As String, ByRef numDocBus As Integer,
													  ByRef numParBus As Integer, ByRef strErrore As String) As Boolean


		Dim codFisc_Check As String = ""
		Dim strDenominaz As String = ""
		Dim intConverNumero As Integer = 0

		Try

			'----------------------------------------------------------------------------------------------------
			'ricavo codice conto bus corrispondente a codice fiscale o partita IVA
			'----------------------------------------------------------------------------------------------------
			'Se trovo il Fornitore Tento una registrazione automatica
			'----------------------------------------------------------------------------------------------------
			If Not partIva.Trim = "" Then
				' An "IT" prefix is stripped and the rest looked up as a VAT number. Any other
				' prefix sends the whole value to the tax-code lookup. For example,
				' "IT01234567890" searches VAT "01234567890", while "DE123456789" searches tax
				' code "DE123456789". A value shorter than two characters throws, and the function
				' returns False.
				If partIva.Substring(0, 2).ToUpper = "IT" Then

					codFisc_Check = partIva.Substring(2, partIva.Length - 2)

					If Not oCldFaep.GetFornitoreByPartitaIva(strDittaCorrente, codFisc_Check, codMastroFiltro, contoBus,
															 strDenominaz) Then
						Return False
					End If
				Else
					If Not oCldFaep.GetFornitoreByCodFiscale(strDittaCorrente, partIva, codMastroFiltro, contoBus,
															 strDenominaz) Then
						Return False
					End If
				End If
			End If

			' When the VAT lookup found no account, the supplier's tax code is tried as well.
			If contoBus = 0 And Not codFiscale.Trim = "" Then
				If Not oCldFaep.GetFornitoreByCodFiscale(strDittaCorrente, codFiscale, codMastroFiltro, contoBus,
														 strDenominaz) Then
					Return False
				End If
			End If

			'----------------------------------------------------------------------------------------------------
			'estraggo il tipo documento di businessFile corrispondente al tipo documento elettronico
			'----------------------------------------------------------------------------------------------------
			Select Case tipoDoc
				Case FattElettr_1_2.TipoDocumentoType.TD01
					tipoDocBus = "F"
				Case FattElettr_1_2.TipoDocumentoType.TD04
					tipoDocBus = "N"
				Case Else
					tipoDocBus = "F"
			End Select
			'----------------------------------------------------------------------------------------------------
			'ricavo numero documento BusinessFile corrispondente a numero documento elettronico
			'----------------------------------------------------------------------------------------------------
			If Not numDoc.Trim = "" Then
				' Only numbers of up to 9 characters are parsed, and any 9-digit value fits in
				' Int32. "123" gives 123, "FT/123" gives 0, and "1234567890" gives 0 without
				' parsing. A blank number leaves the ByRef value as the caller passed it.
				If numDoc.Trim.Length <= 9 Then
					If Int32.TryParse(numDoc, intConverNumero) Then
						numDocBus = intConverNumero
					Else
						numDocBus = 0
					End If
				Else
					numDocBus = 0
				End If
			End If

			'----------------------------------------------------------------------------------------------------
			'ricavo numero della fattura in forma alfanumerica
			'----------------------------------------------------------------------------------------------------
			If Not numPar.Trim = "" Then
				' Same rule for the linked invoice number, so "45" gives 45 and "A-45" gives 0.
				If numPar.Trim.Length <= 9 Then
					If Int32.TryParse(numPar, intConverNumero) Then
						numParBus = intConverNumero
					Else
						numParBus = 0
					End If
				Else
					numParBus = 0
				End If
			End If

			'----------------------------------------------------------------------------------------------------
			Return True


		Catch ex As Exception
			strErrore = ex.ToString
		End Try
	End Function


	''' <summary>
	''' Records every PEC notification and then every SDI notification through the data layer. A
	''' record that fails only adds a block to strWarning. The function returns True unless an
	''' exception occurs.
	''' </summary>
	Public Overridable Function TrattaNotificheSdiPec(notifichePec As List(Of ZalvoLia.DatiNotificaPec), notificheSdi As List(Of ZalvoLia.DatiNotificheSdi), ByRef strWarning As String, ByRef msgErrore As String) As Boolean
		Dim strErrore As String = ""

		Try
			strWarning = ""

			For Each notificaPec As ZalvoLia.DatiNotificaPec In notifichePec
				If Not oCldFaep.TrattaNotificaPassiva(ZalvoLia.GestorePEC.TipoNotifica.Pec, notificaPec, strErrore) Then
					strWarning = strWarning & vbCrLf & "-------------------------------------" &
							vbCrLf & "--> Errore in fase di scrittura notifica PEC" &
							" con oggetto: " & notificaPec.oggetto &
							" e id notifica: " & notificaPec.uniqueMessageId_EmailNotifica &
							vbCrLf & strErrore
				End If
			Next

			' tratto le notifiche SDI
			For Each notificaSdi In notificheSdi
				If Not oCldFaep.TrattaNotificaPassiva(ZalvoLia.GestorePEC.TipoNotifica.Sdi, notificaSdi, strErrore) Then
					strWarning = strWarning & vbCrLf & "-------------------------------------" &
								vbCrLf & "--> Errore in fase di scrittura notifica SDI" &
								" con nome file fattura: " & notificaSdi.nomeFileFattura &
								", message-id committente: " & notificaSdi.messageIdCommittente &
								" e id notifica: " & notificaSdi.uniqueMessageId_EmailNotifica &
								vbCrLf & strErrore
				End If
			Next

			Return True

		Catch ex As Exception
			msgErrore = ex.ToString
		End Try
	End Function

	''' <summary>
	''' Sends outcomes for the invoices the data layer lists as pending. For each one it resolves
	''' the invoice name (taken from the lotto header for batch members), mails the outcome, stores
	''' the generated XML under the invoice and marks it as sent. Per-invoice failures only add
	''' warnings. The function returns False only when the list cannot be read or an exception
	''' occurs.
	''' </summary>
	Public Overridable Function InviaNotificheEsito(ByRef strWarning As String, ByRef msgErrore As String) As Boolean
		Dim ds As DataTable = Nothing
		Dim pathXmlNotifica As String = ""
		Dim msgIdCommittente As String = ""
		Dim uniqueMessageIdPerPec As String = ""
		Dim notificaSdiNotScartate As String = ""
		Dim fileStreamXml As String = ""
		Dim nomeFileXmlOriginale As String = ""
		Dim nomeFattLotto As String = ""
		Dim ds_DatiLotto As DataTable = Nothing

		Try
			strWarning = ""

			If Not oCldFaep.GetFatturePerInviareEsito(ds, msgErrore) Then Return False

			For Each riga As DataRow In ds.Rows

				' posso, causa client mono-lotto avere n° lotti *NOMEFILE1, senza quindi avere solo l'id sdi * NOMEFILE2, 
				' quindi tengo l'id sdi come parametro di PK della tabella¬
				nomeFileXmlOriginale = IO.Path.GetFileName(NTSCStr(riga("NomeCompleto")))

				' A non-blank numFattLotto marks the invoice as a batch member, so its file name
				' comes from the lotto header, not from the row.
				If NTSCStr(riga("numFattLotto")).Trim <> "" Then

					' carico l'header dell'xmlrefrence per sapere il nome da attribuire al file XML della fattura elettronica
					If Not oCldFaep.GetDatiLotto(Nothing, NTSCStr(riga("idSdi")), ds_DatiLotto, notificaSdiNotScartate) Then
						strWarning = strWarning &
									vbCrLf & "-------------------------------------" &
									vbCrLf & "--> Nome fattura: " & NTSCStr(riga("nomeFattura")) & " - id SDI: " & NTSCStr(riga("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(riga("stato")) = "A", "Accettata", "Rifiutata")) &
									vbCrLf & notificaSdiNotScartate
						Continue For
					End If

					' estraggo il nome della fattura elettronica estratta dal lotto
					nomeFattLotto = NTSCStr(ds_DatiLotto.Rows(0)("lo_nome_fattura"))

				Else
					nomeFattLotto = NTSCStr(riga("nomeFattura"))
				End If


				' Stato "A" is sent as accepted. Any other value is sent as rejected, with the
				' row's motiviRifiuto.
				If Not InviaNotificaAttivaASdiTramitePec(nomeFattLotto, NTSCStr(riga("idSdi")), NTSCStr(riga("numFattLotto")), NTSCInt(riga("annoFattLotto")), NTSCInt(riga("posizFattLotto")), (NTSCStr(riga("stato")) = "A"), NTSCStr(riga("motiviRifiuto")), nomeFileXmlOriginale, pathXmlNotifica, msgIdCommittente, uniqueMessageIdPerPec, notificaSdiNotScartate) Then
					strWarning = strWarning &
								vbCrLf & "-------------------------------------" &
								vbCrLf & "--> Nome fattura: " & NTSCStr(riga("nomeFattura")) & " - id SDI: " & NTSCStr(riga("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(riga("stato")) = "A", "Accettata", "Rifiutata")) &
								vbCrLf & notificaSdiNotScartate
				Else
					' The generated notification is stored under the invoice only when its XML
					' file is still on disk. A failure to store it skips the marking step for this
					' invoice.
					If File.Exists(pathXmlNotifica) Then
						fileStreamXml = File.ReadAllText(pathXmlNotifica)

						' inserisco la notifica di sotto la fattura
						If Not oCldFaep.SalvaNotificaPassiva(Nothing, True, NTSCStr(riga("nomeFattura")), NTSCStr(riga("idSDi")), Date.Now, fileStreamXml, 0, "",
												   10, "", "", uniqueMessageIdPerPec, notificaSdiNotScartate) Then
							strWarning = strWarning &
										vbCrLf & "-------------------------------------" &
										vbCrLf & "--> Nome fattura: " & NTSCStr(riga("nomeFattura")) & " - id SDI: " & NTSCStr(riga("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(riga("stato")) = "A", "Accettata", "Rifiutata")) &
										vbCrLf & notificaSdiNotScartate
							Continue For
						End If
					End If


					' metto nella tabella del documento la notifica come inviata
					If Not oCldFaep.SettaNotificaFatturaPassivaInviata(NTSCStr(riga("nomeFattura")), NTSCStr(riga("idSdi")), msgIdCommittente, uniqueMessageIdPerPec, notificaSdiNotScartate) Then
						strWarning = strWarning &
										vbCrLf & "-------------------------------------" &
										vbCrLf & "--> Nome fattura: " & NTSCStr(riga("nomeFattura")) & " - id SDI: " & NTSCStr(riga("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(riga("stato")) = "A", "Accettata", "Rifiutata")) &
										vbCrLf & notificaSdiNotScartate
					Else
						' cancello il file temporaneo dell'XML che originato l'esito inviato allo SDI per la fattura in esame
						oCldFaep.CancellazioneFile(pathXmlNotifica)
					End If

				End If
			Next

			Return True

		Catch ex As Exception
			msgErrore = ex.ToString
		End Try
	End Function


	''' <summary>
	''' Accepts only codes present in dttStatiContabili, copying the state's registrable flag and
	''' colour into the row. An unknown code shows a message, restores the stored value through
	''' e.ProposedValue and resets the colour. When the table was never loaded, every code is
	''' accepted.
	''' </summary>
	Public Overridable Function BeforeColUpdate_ie_statocontabile(sender As Object, e As DataColumnChangeEventArgs) As Boolean
		Dim FlagRegPN As Boolean = False
		Dim drRowsFound As DataRow()


		Try

			' ----------------------------------------------------------------------
			' Inserire qui i controlli sulla gestione del BeforeColupdate
			' ----------------------------------------------------------------------

			If dttStatiContabili IsNot Nothing Then
				drRowsFound = dttStatiContabili.Select("cod=" & e.ProposedValue.ToString)
				For Each drRiga As DataRow In drRowsFound
					FlagRegPN = True

					e.Row("xx_registrabile") = drRiga("tb_FatturaRegistrabile")
					e.Row("xx_backcolor") = NTSCInt(drRiga("tb_backcolor"))

				Next

				If FlagRegPN = False Then
					ThrowRemoteEvent(New NTSEventArgs("", "Codice non trovato tra gli stati contabili"))
					e.ProposedValue = e.Row("ie_statocontabile")
					e.Row("xx_backcolor") = iBackcolor
					Return False
				End If
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function


	''' <summary>
	''' Accepts a supplier account only when it exists in ANAGRA, belongs to codMastroFiltro when
	''' that is set, and matches the invoice's VAT number or tax code. Each rejection shows a
	''' message and restores the stored account through e.ProposedValue.
	''' </summary>
	Public Overridable Function BeforeColUpdate_ie_contobus(sender As Object, e As DataColumnChangeEventArgs) As Boolean
		' variabili locali
		Dim errMsg As String = ""
		Dim dtEsito As New DataTable
		Dim an_pariva As String = ""
		Dim an_codfisc As String = ""
		Dim piva_coerente As Boolean = False

		Try

			' Controlo se esiste il codice contoBus
			' -------------------
			If Not oCldFaep.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "0", errMsg, dtEsito, "", "", "") Then
				ThrowRemoteEvent(New NTSEventArgs("", "Codice non trovato in anagrafica fornitori"))
				e.ProposedValue = e.Row("ie_contoBus")
				Return False
			End If


			' Controllo che conto sia compreso nel mastro fornitori impostato
			If codMastroFiltro <> 0 AndAlso codMastroFiltro <> NTSCInt(dtEsito.Rows(0).Item("an_codmast")) Then
				ThrowRemoteEvent(New NTSEventArgs("", "Il conto scelto non appartiene al mastro " & codMastroFiltro))
				e.ProposedValue = e.Row("ie_contoBus")
				Return False
			End If


			' Controllo che la partita iva o il codice fiscale del conto scelto sia coerente con quella della fattura elettronica
			' -------------------------------------------------------------------------------------------------------------------
			' Faccio questo controllo per il caso in cui l'utente cambi manualmente
			' il conto fornitore della fattura elettronica. In questo modo si tenta di avvisare
			' l'utente che sta scegliendo un fornitore non coerente.
			' -----------------------
			an_pariva = NTSCStr(e.Row("ie_piva"))
			' The invoice VAT loses a leading "IT" before comparison. For example, "IT01234567890"
			' is compared as "01234567890" with the account's an_pariva.
			an_codfisc = NTSCStr(e.Row("ie_codfisc"))
			If Not an_pariva.Trim = "" Then
				If an_pariva.Substring(0, 2).ToUpper = "IT" Then
					an_pariva = an_pariva.Substring(2, an_pariva.Length - 2)
				End If
			End If

			If Not an_pariva.Trim = "" And an_pariva = NTSCStr(dtEsito.Rows(0).Item("an_pariva")) Then
				piva_coerente = True
			End If


			' The invoice VAT is also accepted when it equals the account's tax code, and the
			' invoice tax code when it equals the account's tax code. Any one of the three matches
			' is enough.
			If (Not an_pariva.Trim = "" And an_pariva = NTSCStr(dtEsito.Rows(0).Item("an_codfis"))) Or (Not an_codfisc.Trim = "" And an_codfisc = NTSCStr(dtEsito.Rows(0).Item("an_codfis"))) Then
				piva_coerente = True
			End If


			If Not piva_coerente Then
				ThrowRemoteEvent(New NTSEventArgs("", "Il conto fornitore scelto (" & e.ProposedValue.ToString & ") non è coerente con la partita iva/codice fiscale della fattura elettronica"))
				e.ProposedValue = e.Row("ie_contoBus")
				Return False
			End If

			' Stores the text that ValCodiceDb returned in errMsg for the chosen account.
			e.Row("xx_contoBus") = errMsg
			' --------
			' fine BeforeColUpdate_ie_contobus
			' --------
			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' After the account changes, looks up the default model for the new account and the row's
	''' document type. When one exists it fills the model code, marks the model automatic ("S") and
	''' copies its automatic-registration flag. Otherwise all three are cleared. In ColumnChanged,
	''' e.ProposedValue holds the value just stored.
	''' </summary>
	Public Overridable Function AfterColUpdate_ie_contobus(sender As Object, e As DataColumnChangeEventArgs) As Boolean
		Dim idModelloCont As Integer = 0
		Dim defRegAuto As String = "N"


		Try

			' Controllo se esiste già un modello di default per il codice conto passato
			' ------------------------------------------------------------------------
			idModelloCont = oCldFaep.GetModelloDefault(strDittaCorrente, NTSCInt(e.ProposedValue), NTSCStr(e.Row("ie_tipodocbus")), defRegAuto)
			If Not idModelloCont = 0 Then
				e.Row("ie_codmodellocontabile") = idModelloCont
				e.Row("ie_modelloAutomatico") = "S"
				e.Row("xx_regauto") = defRegAuto
			Else
				e.Row("ie_codmodellocontabile") = 0
				e.Row("ie_modelloAutomatico") = "N"
				e.Row("xx_regauto") = "N"
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Function

	''' <summary>
	''' Recomputes the model after a document-type change, but only when a model is already set.
	''' With no supplier account, or no default model for the new type, the model is cleared. Rows
	''' with model 0 are left untouched.
	''' </summary>
	Public Overridable Function AfterColUpdate_ie_tipodocbus(sender As Object, e As DataColumnChangeEventArgs) As Boolean
		Dim idModelloCont As Integer = 0
		Dim defRegAuto As String = "N"

		Try

			If NTSCInt(e.Row("ie_codmodellocontabile")) <> 0 Then
				If NTSCInt(e.Row("ie_contobus")) <> 0 Then
					idModelloCont = oCldFaep.GetModelloDefault(strDittaCorrente, NTSCInt(e.Row("ie_contobus")), NTSCStr(e.Row("ie_tipodocbus")), defRegAuto)
				Else
					idModelloCont = 0
				End If

				If Not idModelloCont = 0 Then
					e.Row("ie_codmodellocontabile") = idModelloCont
					e.Row("ie_modelloAutomatico") = "S"
					e.Row("xx_regauto") = defRegAuto
				Else
					e.Row("ie_codmodellocontabile") = 0
					e.Row("ie_modelloAutomatico") = "N"
					e.Row("xx_regauto") = "N"
				End If
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Validates a model chosen by hand, but only on rows whose xx_registrata is "N". A positive
	''' code must appear among the supplier's models for the row's document type; it then fills
	''' description and flags, otherwise the stored value is restored. Zero or a negative code
	''' clears the model and its flags.
	''' </summary>
	Public Overridable Function BeforeColUpdate_ie_codmodellocontabile(sender As Object, e As DataColumnChangeEventArgs) As Boolean
		Dim dsModelli As DataSet
		Dim strErrore As String = ""

		Try


			'Tratto il modello contabile solo se non sono in modifica su una fattura già contabilizzata
			If NTSCStr(e.Row("xx_registrata")) = "N" Then

				' Se ha scelto almeno un modello contabile controllo che sia coerente
				' con il fornitore e con il tipo documento. In particolare verifica la validita'
				' dei modelli contabili in campo caricati dal DB e re-impostati in OldValue
				If NTSCInt(e.ProposedValue) > 0 Then
					' carico i modelli associati al fornitore
					If oCldFaep.GetModelliDati(strDittaCorrente, dsModelli, strErrore, NTSCInt(e.Row("ie_contobus")), NTSCStr(e.Row("ie_tipodocbus"))) Then
						' controllo se il modello scelto dall'utente è associato al fornitore
						If IsValidModel(dsModelli, NTSCInt(e.ProposedValue), NTSCInt(e.Row("ie_contobus")), NTSCStr(e.Row("ie_tipodocbus"))) Then
							' aggiorno la descrizione della causale
							Dim drModello As DataRow = dsModelli.Tables("MODFORN").Select("tb_codmodello=" & e.ProposedValue.ToString)(0)
							' The model was picked by hand, so ie_modelloautomatico becomes "N"
							' while regauto and description come from the chosen model row.
							e.Row("xx_regauto") = drModello.Item("tb_regauto")
							e.Row("xx_descmodcont") = drModello.Item("tb_descrmodello")
							e.Row("ie_modelloautomatico") = "N"
						Else
							' annullo la selezione dell'utente ripristinando il valore caricato originariamente dal DB
							e.ProposedValue = e.Row("ie_codmodellocontabile")
						End If
					End If
				Else
					' annullo la selezione dell'utente ripristinando il valore caricato originariamente dal DB
					e.ProposedValue = 0
					e.Row("xx_regauto") = "N"
					e.Row("ie_modelloautomatico") = "N"
					e.Row("xx_descmodcont") = ""
				End If
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Asks for confirmation before accepting ("A") or rejecting ("R") an invoice. Rejection is
	''' refused outright unless the company is flagged as public administration. A "NO" answer
	''' restores the stored state, and any other value passes unchecked.
	''' </summary>
	Public Overridable Function BeforeColUpdate_ie_stato(sender As Object, e As DataColumnChangeEventArgs) As Boolean
		Try
			Dim evento As NTSEventArgs = Nothing

			If e.ProposedValue.ToString.ToUpper = "A" Then
				evento = New NTSEventArgs("MSG_YESNO", "Confermi ACCETTAZIONE della fattura elettronica?")

				ThrowRemoteEvent(evento)
				If evento.RetValue = "NO" Then
					e.ProposedValue = e.Row("ie_stato")
					Return False
				End If

			ElseIf e.ProposedValue.ToString.ToUpper = "R" Then

				If Not bDittaCorrentePA Then
					e.ProposedValue = e.Row("ie_stato")
					ThrowRemoteEvent(New NTSEventArgs("", "Non è possibile impostare lo stato Rifiutato"))
					Return False
				End If

				evento = New NTSEventArgs("MSG_YESNO", "Confermi RIFIUTO della fattura elettronica?")

				ThrowRemoteEvent(evento)
				If evento.RetValue = "NO" Then
					e.ProposedValue = e.Row("ie_stato")
					Return False
				End If

			End If


			Return True
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Saves every added or modified grid row. Rows already linked in Business go through
	''' UpdateRigaRegistrata. The others are blocked when their state is final and was changed,
	''' validated when accepted, then written with UpdateRigaImport. Each row is accepted once
	''' saved, so a failure leaves earlier rows saved and the failing row pending.
	''' </summary>
	Public Overridable Function Save() As Boolean
		Dim strErrore As String = ""
		Dim bFatturaLegata As Boolean = False
		Dim bFatturaTotalmenteRegistrata As Boolean = False
		Dim strStato As String = ""
		Dim strStatoOriginale As String = ""

		Try

			' Select returns an array snapshot, so calling AcceptChanges on rows inside the loop
			' does not disturb the iteration.
			For Each dtRow As DataRow In Me.dsShared.Tables(NOME_TAB).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

				' 1.se la fattura è stata già accettata, e quindi registrata in prima nota verifico se è stata registrata o accettata
				'   indipendentemente dalla Gestione Provider
				If Not oCldFaep.IsFatturaLegataInBusiness(NTSCStr(dtRow("ie_nome_fattura")), NTSCStr(dtRow("ie_id_sdi")), bFatturaLegata) Then
					Return False
				End If

				If bFatturaLegata Then
					If Not oCldFaep.UpdateRigaRegistrata(dtRow) Then
						Return False
					End If
				Else
					' 2.individuato il documento non ancora legato verifichiamo se lo stato di un 
					'	documento sia stato o meno raggiunto definitivamente (sempre ignorando la verifica della Gestione Provider)
					strStato = NTSCStr(dtRow("ie_stato")).ToUpper
					If Not oCldFaep.IsStatoFatturaDefinitivo(strDittaCorrente, NTSCStr(dtRow("ie_nome_fattura")), NTSCStr(dtRow("ie_id_sdi")), bFatturaTotalmenteRegistrata, strStatoOriginale, strErrore) Then
						ThrowRemoteEvent(New NTSEventArgs("", strErrore))
						Return False
					End If

					' A final state cannot change. For example, an invoice stored as "A" and fully
					' registered cannot be switched to "R", and the message names the required
					' state "Accettata".
					If bFatturaTotalmenteRegistrata And strStato <> strStatoOriginale Then
						ThrowRemoteEvent(New NTSEventArgs("", "La fattura risulta avere lo stato non modificabile; tale stato deve essere: " & IIf(strStatoOriginale.ToUpper = "A", "Accettata", "Rifiutata").ToString))
						Return False
					End If

					' ------------------------------------------
					' Validazioni da eseguire SOLO se NON è contabilizzata
					' ------------------------------------------
					If strStato = "A" AndAlso Not ValidazioneRiga(dtRow, "accettare") Then Return False


					' ---------------------------
					' Salvataggio tabella di import
					' --------------------------

					If Not oCldFaep.UpdateRigaImport(dtRow) Then Return False
				End If

				dtRow.AcceptChanges()

			Next


			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Returns True after the delete. Any exception yields False. A missing file in an existing
	''' folder does not throw, so it also gives True.
	''' </summary>
	Public Overridable Function CancellaFile(pathFile As String) As Boolean
		Try
			File.Delete(pathFile)
			Return True
		Catch ex As Exception
		End Try
	End Function

	''' <summary>
	''' A causale fits a supplier document only when TABCAUC has it with tb_tipreg "A". An "F"
	''' invoice also needs tb_segnoiva "D", and an "N" credit note needs "A". Any other document
	''' type skips the sign check.
	''' </summary>
	Public Overridable Function IsCausaleContabCoerente(codCausaleContab As Integer, tipoDocFatt As String) As Boolean
		Dim dt As DataTable = New DataTable
		Dim strMsg As String = ""

		Try
			If Not oCldFaep.ValCodiceDb(codCausaleContab.ToString, strDittaCorrente, "TABCAUC", "0", strMsg, dt, "", "", "") Then Return False
			If dt Is Nothing OrElse dt.Rows.Count = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", "La causale " & codCausaleContab & " non è stata trovata nel sistema"))
				Return False
			End If

			If NTSCStr(dt.Rows(0)("tb_tipreg")).ToUpper <> "A" Then
				ThrowRemoteEvent(New NTSEventArgs("", "La causale " & codCausaleContab & " non è una causale per registrazioni iva passive"))
				Return False
			End If

			If tipoDocFatt.ToUpper = "F" And NTSCStr(dt.Rows(0)("tb_segnoiva")).ToUpper <> "D" Then
				ThrowRemoteEvent(New NTSEventArgs("", "La causale " & codCausaleContab & " non è una causale per registrazioni fatture passive"))
				Return False
			End If

			If tipoDocFatt.ToUpper = "N" And NTSCStr(dt.Rows(0)("tb_segnoiva")).ToUpper <> "A" Then
				ThrowRemoteEvent(New NTSEventArgs("", "La causale " & codCausaleContab & " non è una causale per registrazioni note di credito passive"))
				Return False
			End If

			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Only dates strictly after 1 Jan 1900 are valid, so the 1900-01-01 placeholder used for unset
	''' dates in this class is rejected.
	''' </summary>
	Public Overridable Function IsValidDataReg(pDataReg As Date) As Boolean
		Try
			Return DateTime.Compare(pDataReg, DateSerial(1900, 1, 1)) > 0
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' A row can be accepted only with a supplier account and a document type. The word passed in
	''' operazione is inserted into the message.
	''' </summary>
	Public Overridable Function ValidazioneRiga(drRiga As DataRow, operazione As String) As Boolean
		Try
			If NTSCInt(drRiga("ie_contoBus")) = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", "Per poter " & operazione & " questa fattura è necessario impostatare il conto fornitore Business"))
				Return False
			End If

			If NTSCStr(drRiga("ie_tipoDocBus")).Trim = "" Then
				ThrowRemoteEvent(New NTSEventArgs("", "Per poter " & operazione & " questa fattura è necessario impostatare il tipo documento Business"))
				Return False
			End If


			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function


	Public Overridable Function GetNotificheFattura(nomeFattura As String, idSdi As String, ByRef dtTable As DataTable) As Boolean
		Try

			Return oCldFaep.GetNotificheFattura(nomeFattura, idSdi, dtTable)

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	Public Overridable Function GetXmlNotifica(idNotifica As Integer, ByRef strXml As String) As Boolean
		Try

			Return oCldFaep.GetXmlNotifica(idNotifica, strXml)

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' On success the returned table is cached in dttStatiContabili, which
	''' BeforeColUpdate_ie_statocontabile then checks codes against.
	''' </summary>
	Public Overridable Function GetStatiContabiliDisponibili(ByRef dttAzioni As DataTable, ByRef strErrore As String) As Boolean
		Try
			Dim bCambiaAzione As Boolean = False


			If oCldFaep.GetStatiContabiliDisponibili(strDittaCorrente, oApp.User.Nome, bCambiaAzione, dttAzioni, strErrore) Then

				dttStatiContabili = dttAzioni

				Return True
			End If

			Return False

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function
#Region "gestione fatture elettroniche"


	''' <summary>
	''' Rereads all parameters, creates a timestamped work folder under AscDir with a Notifiche
	''' subfolder, and reads the certified mailbox into notifiche. The work folder path goes back to
	''' the caller, which deletes it. Any exception becomes an error message and the result is
	''' False.
	''' </summary>
	Public Overridable Function LetturaNotificheDaSdiTramitePec(daData As Date, aData As Date, ByRef cartellaLavoro As String, ByRef cartellaCopiaNotifiche As String, ByRef notifiche As ZalvoLia.DatiNotifiche, ByRef mailNonCorrettamenteTrattate As String, ByRef msgErrore As String) As Boolean
		Dim pathVisualizzazioneLavoro As String = ""
		Dim nomeCartellaLavoro As String = ""

		Try

			' ---------------------------------------------------------------------------------
			' fase di impostazione di tutti i parametri necessari alla gestione delle fatture elettroniche
			' ---------------------------------------------------------------------------------
			If Not LeggiParametri() Then Return False
			If Not LeggiParametriProvider() Then Return False

			' --------------------------------
			' costruzione nome cartella di lavoro
			' --------------------------------
			nomeCartellaLavoro = "FE_Passive_NotificheSdi_" & DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")
			' Nome cartella lavoro in cui salvo tutti i documenti in XML che estraggo da tutte le email
			cartellaLavoro = Path.Combine(oApp.AscDir, nomeCartellaLavoro)

			If Not Directory.Exists(cartellaLavoro) Then
				Directory.CreateDirectory(cartellaLavoro)
			End If

			' inserisco la parte di cartella per copiare tutti gli .xml e .eml fuori da HTML per i documenti di output
			pathVisualizzazioneLavoro = Path.Combine(cartellaLavoro, "Notifiche")
			If Not Directory.Exists(pathVisualizzazioneLavoro) Then
				Directory.CreateDirectory(pathVisualizzazioneLavoro)
			End If

			' ---------------------------------------------------------------------------------
			' fase di preparazione cartelle di lavoro e estrazione dei file eml in arrivo
			' ---------------------------------------------------------------------------------

			' istanzio la DLL per la lettura delle notifiche
			Dim LettoreMail = New ZalvoLia.GestorePEC()

			' posso passare quindi all'estrazione dei file XML
			LettoreMail.PathChilkatAssembly = ocleBusf.PathChilkatBF()

			' The upper bound passed to the reader is the day after aData. For example, a range of
			' 1 to 31 March is passed as 1 March to 1 April.
			If Not LettoreMail.LetturaNotifiche(False, imapAddress, imapPort, userPec, pwdPec, mailbox, daData, aData.AddDays(1), "", nomeXmlCert, indirizzoSdi, cartellaLavoro, pathVisualizzazioneLavoro, codDest, strPreavvisoNonConsegna, bDittaCorrentePA, notifiche, mailNonCorrettamenteTrattate, msgErrore) Then Return False


			Return True
		Catch ex As Exception
			msgErrore = "Errore in fase di lettura notifiche SDI tramite PEC" & vbCrLf & "Dettaglio errore:" & vbCrLf & ex.ToString
		End Try
	End Function

	''' <summary>
	''' Builds and mails one outcome notification for an invoice. It reloads parameters, reserves
	''' the next progressive number, generates the XML in AscDir and sends it by SMTP to the SDI
	''' address. The XML path and both message ids go back ByRef. On an exception the generated file
	''' is deleted.
	''' </summary>
	Public Overridable Function InviaNotificaAttivaASdiTramitePec(nomeFattura As String, idSdi As String, numFatt_perLotto As String, annoFatt_perLotto As Integer, posizFatt_perLotto As Integer, bAccettata As Boolean, motiviRifiuto As String, nomeFatturaCompleto As String, ByRef pathXmlNotifica As String, ByRef msgIdCommittente As String, ByRef uniqueMessageIdPerPec As String, ByRef msgErrore As String) As Boolean
		Dim libreriaEsitoFEPass As ZalvoLia.GestorePEC = Nothing
		Dim messaggioDaInviare As String = ""
		Dim oggettoDaInviare As String = ""
		Dim tipoEsito As ZalvoLia.GestorePEC.TipoEsitoFatturaPassiva
		Dim nomeFileNotifica As String = ""
		Dim progressivoNotifica As String = ""
		Dim bFatturaInLotto As Boolean = False

		Try

			' istanzio la gestione del componente delle notifiche
			libreriaEsitoFEPass = New ZalvoLia.GestorePEC
			libreriaEsitoFEPass.PathChilkatAssembly = ocleBusf.PathChilkatBF()

			' A non-blank batch number makes the notification refer to one position inside a
			' lotto.
			bFatturaInLotto = numFatt_perLotto.Trim <> ""

			If Not LeggiParametri() Then Return False
			If Not LeggiParametriProvider() Then Return False

			oggettoDaInviare = "Notifica di esito cessionario/committente " & idSdi
			messaggioDaInviare = "La fattura " & IO.Path.GetFileName(nomeFatturaCompleto) & " con identificativo " & idSdi & " si ritiene " & NTSCStr(IIf(bAccettata, "accettata", "rifiutata")) & ". In allegato la notifica di esito cessionario/committente"



			' -----------------
			' settaggi di input per generare l'xml
			' -----------------
			If bAccettata Then
				tipoEsito = ZalvoLia.GestorePEC.TipoEsitoFatturaPassiva.ACCETTATA
			Else
				tipoEsito = ZalvoLia.GestorePEC.TipoEsitoFatturaPassiva.RIFIUTATA
			End If


			' gestione del progressivo notifica
			' -----------------
			If Not TrovaNumeratoreNotificaFattPass(nomeFattura, idSdi, progressivoNotifica, msgErrore) Then
				Return False
			End If


			' File name of the notification. For example, invoice "IT01_AB12" with progressive
			' "001" gives "IT01_AB12_EC_001.xml".
			nomeFileNotifica = nomeFattura & "_EC_" & progressivoNotifica & ".xml"

			' -----------------
			' preparo la notifica xml per lo sdi
			' -----------------
			If Not libreriaEsitoFEPass.GeneraEsitoFatturaPassiva(idSdi, bFatturaInLotto, numFatt_perLotto, NTSCStr(annoFatt_perLotto), NTSCStr(posizFatt_perLotto), tipoEsito, motiviRifiuto, nomeFileNotifica, oApp.AscDir, pathXmlNotifica, msgIdCommittente, msgErrore) Then
				Return False
			End If


			If Not libreriaEsitoFEPass.InvioASdi(pathXmlNotifica, indirizzoSdi, userPec, pwdPec, smtpPort, smtpAddress, indirizzoPec, oggettoDaInviare, messaggioDaInviare, maxDimInBytes, smtpProtocol, uniqueMessageIdPerPec, msgErrore) Then
				Return False
			End If

			Return True
		Catch ex As Exception
			msgErrore = "Errore in fase di invio notifica attiva a SDI tramite PEC" & vbCrLf & "Dettaglio errore:" & vbCrLf & ex.ToString

			' cancello il file temporaneo della notifica
			Try
				File.Delete(pathXmlNotifica)
			Catch errDelete As System.Exception

			End Try

		End Try
	End Function

	''' <summary>
	''' Works out the next progressive number for an invoice's outcome notifications. A blank stored
	''' value starts at "001" and flags a first use; otherwise the companion entity derives the next
	''' value from the old one. The result is stored before it is returned, so a later failed send
	''' still uses up the number.
	''' </summary>
	Public Overridable Function TrovaNumeratoreNotificaFattPass(nomeFattura As String, idSdi As String, ByRef numeratoreNotifica As String, ByRef msgErrore As String) As Boolean
		Dim priimaVoltaClienteUsaFattPass As Boolean = False
		Dim vecchioNumeratore As String = ""
		Try

			' estraggo il vecchio numeratore
			If Not oCldFaep.LeggiNumeratoreNotificaFattPass(nomeFattura, idSdi, vecchioNumeratore, msgErrore) Then
				Return False
			End If

			If vecchioNumeratore.Trim = "" Then
				priimaVoltaClienteUsaFattPass = True
				numeratoreNotifica = "001"
			Else
				' ora chiamo la funzione di BusinessFile per ottenere il successivo numeratore efficace
				If Not ocleBusf.GetProgressivoFatturaElettronica(vecchioNumeratore, numeratoreNotifica, msgErrore) Then
					Return False
				End If
			End If

			If Not oCldFaep.ScriviNumeratoreNotificaFattPass(nomeFattura, idSdi, priimaVoltaClienteUsaFattPass, numeratoreNotifica, msgErrore) Then
				Return False
			End If

			Return True
		Catch ex As Exception
			msgErrore = ex.ToString
		End Try
	End Function


	''' <summary>
	''' Reads the shared flag of CLEHHBUSF. Any exception goes to GestErr and the function returns
	''' False.
	''' </summary>
	Public Overridable Function IsSbc() As Boolean
		Try
			Return CLEHHBUSF.IsSBC
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

#End Region

#Region "gestione DocEasy"

	' ---------------------------------------------------------------------------- 
	' SEZIONE DI GESTIONE DOC EASY
	' ---------------------------------------------------------------------------- 
	Public Overridable Function EsecuzioneDocEasy(bBatch As Boolean, bImportaFatturePassive As Boolean, bLeggiNotifiche As Boolean,
												   bInvioNotificheEsito As Boolean, ByRef strWarning As String, ByRef strMsgErrore As String) As Boolean


		' Fase 2 - LETTURA FATTURE DA DOC EASY
		' Fase 3 - IMPORT FATTURE
		' Fase 4 - INVIO NOTIFICHE ESITO PER FATTURE ACCETTATE\RIFIUTATE

		' ----------------------------------------------------------------------
		' Variabili selettive del risultato dell'elaborazione delle fatture
		' strWarning -> In questa variabile verrà inserito il dettaglio del processo delle fatture
		' strMsgErrore -> In questa variabile verrà inserito uno sbuffo dell'errore generico NON GESTITO
		Dim pathCartellaDaImportare As String = ""
		' The provider cycle runs these steps in order: company VAT check, parameters, login,
		' client switch, listing, optional filter, download, import, and finally outcomes.
		' strImportoTotale is reused as the error buffer of every step; a step fails when it
		' returns False or leaves text there, and the run stops with a titled message.
		Dim pathCopiaFilesNotifiche As String = ""
		Dim fatturePassive As List(Of DocumentoPassivoApiModel) = Nothing
		Dim bOk As Boolean = False
		Dim authorizationToken As String = ""
		Dim strErroriFiltro As String = ""
		Dim strImportoTotale As String = ""
		Dim strElencoFatture As String = ""
		Dim nIDDocEasy As Integer = 0
		Dim nNumDocGiaImportati As Integer = 0
		Dim strImportResume As String = ""
		Dim nNumDocImportati As Integer = 0
		Dim nNumDocImportatiConErrore As Integer = 0

		Try

			strMsgErrore = ""
			bInElaborazione = True

			' -------------------------------------------------------------------------------------
			' STEP 1 LOGIN APIDOC EASY
			' -------------------------------------------------------------------------------------
			strImportoTotale = ""
			' The provider route needs the VAT number itself, not just a tax code, because it goes
			' into the client-switch URL.
			bOk = CheckPartitaIvaCodiceFiscale(True, strImportoTotale)
			If Not bOk Or Not strImportoTotale.Trim = "" Then
				strMsgErrore = "Errore su Check Partita Iva Ditta Business [" & strDittaCorrente & "] : " & vbCrLf & vbCrLf & strImportoTotale
				Return False
			End If

			strImportoTotale = ""
			bOk = LeggiParametriDocEasy(strImportoTotale)
			If Not bOk Or Not strImportoTotale.Trim = "" Then
				strMsgErrore = "Errore su Lettura parametri DocEasy : " & vbCrLf & strImportoTotale
				Return False
			End If

			' Login happens only when some phase is enabled. The token is then passed to every
			' later API call.
			If bImportaFatturePassive Or bInvioNotificheEsito Or bLeggiNotifiche Then
				strImportoTotale = ""
				bOk = LoginApiDocEasy(authorizationToken, strImportoTotale)
				If Not bOk Or Not strImportoTotale.Trim = "" Then
					strMsgErrore = "Errore su Login DocEasy : " & vbCrLf & strImportoTotale
					Return False
				End If
			End If

			' -------------------------------------------------------------------------------------
			' -------------------------------------------------------------------------------------
			If bImportaFatturePassive Then
				' -------------------------------------------------------------------------------------
				' STEP 2 CAMBIO CLIENTE DI DOC EASY CON LA PARTITA IVA DELLA DITTA BUSINESS FILE
				'        LETTURA ELENCO DEI DOCUMENTI PASSIVI DA IMPORTARE
				' -------------------------------------------------------------------------------------

				strImportoTotale = ""
				bOk = CambioClienteDocEasy(authorizationToken, strImportoTotale)
				If Not bOk Or Not strImportoTotale.Trim = "" Then
					strMsgErrore = "Errore su Accesso ditta DocEasy : " & vbCrLf & strImportoTotale
					Return False
				End If

				' Leggo l'elenco delle fatture da importare
				strImportoTotale = ""
				' STANDARD starts from the next provider id the data layer returns for "DOC".
				' START_ID starts from intAcqStartID. Both request the list endpoint, and the
				' starting id is noted in strWarning.
				Select Case strImportType
					Case ImportType.STANDARD
						strElencoFatture = MetodoDocEasy.ELENCO
						oCldFaep.LeggiNuovoIdDocProvider(strDittaCorrente, FornitoreServizio.DOCEASY, nIDDocEasy)
						strWarning &= vbCrLf & "Importazione da ID : " & nIDDocEasy.ToString
					Case ImportType.START_ID
						strElencoFatture = MetodoDocEasy.ELENCO
						nIDDocEasy = intAcqStartID
						strWarning &= vbCrLf & "Recupero da ID : " & nIDDocEasy.ToString

				End Select


				bOk = LeggiElencoFatturePassiveDocEasy(authorizationToken, fatturePassive, strElencoFatture, nIDDocEasy, strImportoTotale)
				If Not bOk Or Not strImportoTotale.Trim = "" Then
					strMsgErrore = "Errore su Recupero elenco fatture da DocEasy : " & vbCrLf & strImportoTotale
					Return False
				End If

				' An empty or missing list skips the download and import steps and reports a total
				' of zero.
				If Not fatturePassive Is Nothing AndAlso fatturePassive.Count > 0 Then

					' Filtro delle fatture con IDDocEasy e true su tabella importati [hhntsp_fepassive]
					If strImportType = ImportType.START_ID Or strImportType = ImportType.SINGOLO_ID Then

						strImportoTotale = ""
						' Drops documents already loaded or without a file name. The number
						' removed and their details go to strWarning even when the filter itself
						' reports errors.
						bOk = FiltraFattureGiaImportateDocEasy(fatturePassive, nNumDocGiaImportati, strImportoTotale, strErroriFiltro)
						If Not strImportoTotale.Trim = "" Or nNumDocGiaImportati > 0 Then
							strWarning &= vbCrLf & "==================================" & vbCrLf & "IDENTIFICATI " & nNumDocGiaImportati & " DOCUMENTI GIA' IMPORTATI O CON ERRRORI : " & vbCrLf & strImportoTotale
						End If
						If Not bOk Then
							strMsgErrore = strErroriFiltro
							Return False
						End If
					End If

					strImportoTotale = ""
					' Downloads every listed document into a new work folder, whose path is
					' returned in pathCartellaDaImportare so Finally can delete it.
					bOk = LeggiFatturePassiveDocEasy(authorizationToken, pathCartellaDaImportare, pathCopiaFilesNotifiche, fatturePassive, strImportoTotale)
					If Not bOk Or Not strImportoTotale.Trim = "" Then
						strMsgErrore = "Errore su trasferimento Fatture da DocEasy a cartella di appoggio del Pc : " & vbCrLf & strImportoTotale
						Return False
					End If
					strWarning &= vbCrLf & "==================================" & vbCrLf & "N° DOCUMENTI DA IMPORTARE : " & fatturePassive.Count.ToString & vbCrLf

					strImportoTotale = ""
					' Imports the downloaded files. The rejected and imported sections are added
					' to strWarning before the result is checked, so they appear even when the
					' import ends with False.
					bOk = ImportaFatturePassiveDocEasy(bBatch, fatturePassive, nNumDocImportati, strImportResume, nNumDocImportatiConErrore, strImportoTotale, strMsgErrore)
					If Not strImportoTotale.Trim = "" Then
						strWarning &= vbCrLf & "==================================" & vbCrLf & "DOCUMENTI SCARTATI:" & vbCrLf & strImportoTotale & vbCrLf & "-------------------------------------------------------------------------------------------" & vbCrLf & "N° TOTALE DOCUMENTI SCARTATI:" & nNumDocImportatiConErrore.ToString & vbCrLf & vbCrLf & "-------------------------------------------------------------------------------------------"
					End If
					If Not strImportResume.Trim = "" Then
						strWarning &= vbCrLf & "==================================" & vbCrLf & "DOCUMENTI CORRETTAMENTE IMPORTATI:" & vbCrLf & strImportResume & vbCrLf & "-------------------------------------------------------------------------------------------" & vbCrLf & "N° TOTALE DOCUMENTI IMPORTATI:" & nNumDocImportati.ToString & vbCrLf & "-------------------------------------------------------------------------------------------"

					End If

					If Not bOk Then Return False
				Else
					strWarning &= vbCrLf & "==================================" & vbCrLf & "N° TOTALE DOCUMENTI IMPORTATI:" & nNumDocImportati.ToString & vbCrLf & "=================================="

				End If

			End If

			' As on the mailbox route, only a company flagged as public administration sends
			' outcomes.
			If Not bDittaCorrentePA Then bInvioNotificheEsito = False

			If bInvioNotificheEsito Then
				' -------------------------------------------------------------------------------------
				' STEP 4 LETTURA ELENCO DEI DOCUMENTI RIFIUTATI E INVIO AD DOC EASY
				' -------------------------------------------------------------------------------------
				bOk = InviaNotificheEsitoDocEasy(authorizationToken, strImportoTotale, strMsgErrore)
				If Not strImportoTotale.Trim = "" Then
					strWarning &= vbCrLf & vbCrLf & "===========================" & vbCrLf & "DOC EASY INVIO NOTIFICHE ESITO COMMITTENTE CON WARNING: " & vbCrLf & strImportoTotale
				End If
				If Not bOk Then Return False
			End If

			Return True
		Catch ex As Exception
			strMsgErrore = ex.ToString
		Finally
			bInElaborazione = False

			' pulizia file temporanei dalla cartella WORK
			Try
				' Removes the download folder and its contents. When no download happened the path
				' is "", and the exception is swallowed.
				Directory.Delete(pathCartellaDaImportare, True)
			Catch errDelete As Exception
			End Try
		End Try
	End Function

	''' <summary>
	''' Imports the downloaded provider documents. Each one gets a fresh SDI-style id from the data
	''' layer, its file name is restored, duplicates are skipped, and the rest is parsed, checked
	''' against the company and passed to AnalizzaFatture with provider code "DOC", with rollback on
	''' failure. intNumFattScartate counts rejects. intNumFattImportate is set in Finally, so it is
	''' correct even after an exception.
	''' </summary>
	Public Overridable Function ImportaFatturePassiveDocEasy(bBatch As Boolean, fatturePassive As List(Of DocumentoPassivoApiModel),
													ByRef intNumFattImportate As Integer, ByRef strMsgFattImportate As String, ByRef intNumFattScartate As Integer, ByRef strWarning As String, ByRef msgErrore As String) As Boolean

		Dim nomeProceduraChiamante As String = "DOC"
		Dim strErrore As String = ""
		Dim strIntestazioneErrore As String = ""

		Dim pFileByte As Byte() = Nothing
		Dim pXmlStream As Byte() = Nothing
		Dim objFattura As Object = Nothing
		Dim objFattElettrSDI12 As FattElettr_1_2.FatturaElettronicaType = Nothing
		Dim bStreamXmlLoad As Boolean = False
		Dim nomeDocProvider As String = ""
		Dim idSDI_provider As String = ""
		Dim i As Integer = 1
		Dim bLotto As Boolean = False
		Dim ifile As Integer = 0
		Dim versione As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.Sdi12
		Dim estensione As String = ""
		Dim nomeProvider As String = ""

		Try

			strWarning = ""
			intNumFattScartate = 0
			strMsgFattImportate = ""
			intNumFattImportate = 0
			l_idDatiGenerali = New List(Of Integer)

			If Not CheckPartitaIvaCodiceFiscale(False, msgErrore) Then Return False

			For Each notificaFattura In fatturePassive

				' The counter i advances only after a successful import, so the progress label
				' shows successes so far plus one.
				ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", "Importazione in corso : " & i.ToString & " di " & fatturePassive.Count.ToString))

				strIntestazioneErrore = "--------------------------------------------------------------------------------" & vbCrLf
				strIntestazioneErrore &= "Documento [" & notificaFattura.NomeFile & "]" & vbCrLf & " - IdDocEasy [" & notificaFattura.ID.ToString & "] " & vbCrLf

				strErrore = ""

				bLotto = False
				ifile = 0

				nomeDocProvider = notificaFattura.NomeFile
				objFattura = Nothing

				' A new id is taken for every document, including ones skipped later.
				oCldFaep.LeggiNuovoIdSdi(strDittaCorrente, idSDI_provider)
				Dim notId As String = Nothing


				' Removes the numeric download prefix and renames the file in place. For example,
				' "0000003_IT01_AB12.xml.p7m" becomes "IT01_AB12.xml.p7m". Either step failing
				' counts as a reject.
				If UnmaskedNomeFile(notificaFattura.PathFile, notId, strErrore) Then
					If RinominaFile(notificaFattura.PathFile, notId, strErrore) Then
						notificaFattura.PathFile = IO.Path.Combine(IO.Path.GetDirectoryName(notificaFattura.PathFile), notId)

					Else
						' Logghiamo il file errato e lo saltiamo
						strWarning &= vbCrLf & strIntestazioneErrore & strErrore
						intNumFattScartate += 1
						Continue For

					End If
				Else
					' Logghiamo il file errato e lo saltiamo
					strWarning &= vbCrLf & strIntestazioneErrore & strErrore
					intNumFattScartate += 1
					Continue For

				End If

				If nomeDocProvider Is Nothing OrElse Not File.Exists(notificaFattura.PathFile) Then
					strWarning &= vbCrLf & strIntestazioneErrore & "ERROR : Formato file non valido o non raggiungibile : "
					If Not notificaFattura.Numero Is Nothing Then
						strWarning &= "Numero=" & notificaFattura.Numero & ", "
						strWarning &= "Data=" & notificaFattura.Data.ToString & ", "
					End If
					strWarning &= "Importo=" & notificaFattura.Importo.ToString
					intNumFattScartate += 1
					Continue For
				End If


				' estraggo l'eventuale nome del lotto da DocEasy
				Dim IndexOfXml As Integer = -1

				' Cuts the document name at ".xml". Download already removed the last extension,
				' so "IT01_AB12.xml.p7m" reaches here as "IT01_AB12.xml" and becomes "IT01_AB12".
				IndexOfXml = nomeDocProvider.ToLower.IndexOf(".xml")
				If IndexOfXml >= 0 Then nomeDocProvider = nomeDocProvider.Substring(0, IndexOfXml)

				If Not oCldFaep.VerificaGiaImportataProvider(strDittaCorrente, nomeDocProvider, bStreamXmlLoad, nomeProvider, strErrore) Then
					strWarning &= vbCrLf & strIntestazioneErrore & strErrore
					intNumFattScartate += 1
					Continue For
				End If

				' A document is skipped when its XML is already loaded or when the check returns a
				' provider name. That returned text becomes the warning.
				If bStreamXmlLoad OrElse Not nomeProvider.Trim = "" Then
					strWarning &= vbCrLf & strIntestazioneErrore & nomeProvider
					intNumFattScartate += 1
					Continue For
				End If


				If bStreamXmlLoad AndAlso notificaFattura.IsInLotto Then
					Dim nLoop As Integer = notificaFattura.Posizione + 1
					Dim bDocInLottoPresente As Boolean = False

					nomeDocProvider = nomeDocProvider & "_" & nLoop.ToString

					' se il documento è un "LOTTO" e abbiamo la posizione del Lotto, allora non ci posizioniamo sul Primo Documento,
					' ma saltiamo direttamente sul documento interessato del lotto
					If Not oCldFaep.VerificaGiaImportataDocNelLottoProvider(strDittaCorrente, nomeDocProvider, notificaFattura.ID.ToString, bDocInLottoPresente, strErrore) Then
						strWarning &= vbCrLf & strIntestazioneErrore & strErrore
						Continue For
					End If

					If Not bDocInLottoPresente Then
						If Not oCldFaep.AggiornaRigaLottoFatturaElettrImportataProvider(strDittaCorrente, nomeDocProvider, nomeProceduraChiamante, notificaFattura.ID.ToString, nLoop, strErrore) Then
							strWarning &= vbCrLf & strIntestazioneErrore & strErrore
							Continue For
						End If
					End If
				End If


				If Not System.IO.File.Exists(notificaFattura.PathFile) Then
					strWarning &= vbCrLf & strIntestazioneErrore & "File non trovato/raggiungibile"
					intNumFattScartate += 1
					Continue For
				End If

				' Same reading rules as the mailbox route: a signed file keeps its raw bytes, and
				' plain XML is re-encoded as UTF-8 and parsed as version 1.2.
				estensione = IO.Path.GetExtension(notificaFattura.PathFile)
				If estensione.ToLower = ".p7m" Then
					pXmlStream = System.IO.File.ReadAllBytes(notificaFattura.PathFile)

					If Not ocleBusf.FattElettr_GetFattElettrFromP7m(notificaFattura.PathFile, objFattura, pFileByte, versione, strErrore) Then
						strWarning &= vbCrLf & strIntestazioneErrore & strErrore
						intNumFattScartate += 1
						Continue For
					End If
				ElseIf estensione.ToLower = ".xml" Then
					pXmlStream = ocleBusf.GetUTF8ByteArray(IO.File.ReadAllText(notificaFattura.PathFile))

					If Not ocleBusf.FattElettr_GetObjFattElettrStreamXml(Utility.ClsVersione.VersioneFatturaElettronica.Sdi12, pXmlStream, objFattura, strErrore) Then
						strWarning &= vbCrLf & strIntestazioneErrore & strErrore
						intNumFattScartate += 1
						Continue For
					End If
				Else
					strWarning &= vbCrLf & strIntestazioneErrore & "Estensione " & estensione & " non valida"
					intNumFattScartate += 1
					Continue For
				End If

				objFattElettrSDI12 = CType(objFattura, FattElettr_1_2.FatturaElettronicaType)
				objFattura = Nothing


				' la fattura é in lotto?
				bLotto = (objFattElettrSDI12.FatturaElettronicaBody.Length > 1)

				Dim parIva As String = ""
				Dim codiceFiscale As String = ""
				Dim bEstrazioneOk As Boolean = False

				' Same recipient match as the mailbox route: VAT code without its country prefix
				' first, then the tax code.
				If Not bEstrazioneOk And Not strCessionarioCommittentePIVA Is Nothing Then
					If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA Is Nothing Then
						If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice Is Nothing Then
							parIva = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim

							If strCessionarioCommittentePIVA = parIva Then
								bEstrazioneOk = True
							End If
						End If
					End If
				End If


				If Not bEstrazioneOk And Not strCessionarioCommittenteCF Is Nothing Then
					If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale Is Nothing Then
						codiceFiscale = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale.Trim

						If strCessionarioCommittenteCF = codiceFiscale Then
							bEstrazioneOk = True
						End If
					End If
				End If

				' From here on the log header describes the invoice itself, replacing the header
				' built from the file name.
				strIntestazioneErrore = CreateIntestazioneLog(notificaFattura.NomeFile, objFattElettrSDI12)

				If Not bEstrazioneOk Then
					strWarning &= vbCrLf & strIntestazioneErrore & "IdDocEasy [" & notificaFattura.ID.ToString & "] - La partita iva e\o il codice fiscale del destinatario " &
								 "(PIva: " & parIva & " - C.F.: " & codiceFiscale & ") è diversa " &
								 "quella della ditta corrente " &
								 "(PIva:" & strCessionarioCommittentePIVA & " - C.F.: " & strCessionarioCommittenteCF & ")."
					intNumFattScartate += 1
					Continue For
				End If

				Dim numDocProviderBusiness As Integer = 0


				' provo ad analizzare tutto il documento per verificare se è importabile
				Dim bEsitoImportFatt As Boolean = AnalizzaFatture(objFattElettrSDI12, nomeDocProvider, bLotto, pXmlStream,
													notificaFattura.PathFile, Nothing, serieDocDefault, ifile, strErrore, idSDI_provider,
													"", notificaFattura.DataRicezione, "", nomeProceduraChiamante, notificaFattura.ID.ToString, numDocProviderBusiness)

				If Not bEsitoImportFatt Then

					strWarning &= vbCrLf & strIntestazioneErrore & strErrore

					' se ha dato errore, vuol dire che ha già importato lo stato o il lotto, o la singola fattura, allora lo deve annullare:
					If bLotto Then
						' A failed batch is undone through the provider-specific methods, by the
						' id assigned above. A single document is undone by name. Business data is
						' removed by the DatiGenerali id that AnalizzaFatture returned.
						If Not oCldFaep.AnnullaImportLottoProvider(strDittaCorrente, idSDI_provider, strErrore) Then
							strWarning &= vbCrLf & "Problemi in annullamento lotto:" & vbCrLf & strErrore
						End If
					Else
						If Not oCldFaep.CancellazioneFatturaProvider(nomeDocProvider, strErrore) Then
							strWarning &= vbCrLf & "Problemi in cancellazione fattura:" & vbCrLf & strErrore
						End If
					End If
					If Not oCldFaep.CancellazioneFatturaInBusiness(numDocProviderBusiness, strErrore) Then
						strWarning &= vbCrLf & "Problemi in cancellazione dati FE in Business:" & vbCrLf & strErrore
					End If
					intNumFattScartate += 1
					Continue For
				Else
					' The success line includes the DatiGenerali id of the last body stored.
					strMsgFattImportate &= vbCrLf & strIntestazioneErrore & "Fattura [" & nomeDocProvider & "] - IdDocEasy [" & notificaFattura.ID.ToString & "] " & "correttamente importata con IdDatiGenerali=" & numDocProviderBusiness.ToString

				End If


				' Only successful documents reach this line, so after the loop i - 1 equals the
				' number imported. For example, with 5 documents and 2 rejected, i ends at 4 and
				' the count is 3.
				i += 1

				' cancello la fattura dalla cartella di appoggio
				oCldFaep.CancellazioneFile(notificaFattura.PathFile)

			Next

			Return True

		Catch ex As Exception
			msgErrore = ex.ToString
		Finally
			' Runs on success and on exception alike, so the caller always gets the number
			' imported so far.
			intNumFattImportate = i - 1

		End Try

	End Function

	''' <summary>
	''' Renames within the same folder. An existing target is deleted first, because File.Move does
	''' not overwrite. Any failure returns False with the exception text.
	''' </summary>
	Public Overridable Function RinominaFile(filePathName As String, newFileName As String, ByRef strMsgErrore As String) As Boolean
		Dim strNewMaskedFile As String = Nothing
		Try

			strNewMaskedFile = IO.Path.Combine(IO.Path.GetDirectoryName(filePathName), newFileName)

			If System.IO.File.Exists(strNewMaskedFile) Then
				System.IO.File.Delete(strNewMaskedFile)
			End If

			System.IO.File.Move(filePathName, strNewMaskedFile)
			Return True

		Catch ex As Exception
			strMsgErrore = ex.ToString
		End Try

		Return False

	End Function

	''' <summary>
	''' Returns the file name after its first underscore. For example, "0000003_IT01_AB12.xml" gives
	''' "IT01_AB12.xml". With no underscore, IndexOf returns -1, so the whole name comes back.
	''' </summary>
	Public Overridable Function UnmaskedNomeFile(maskedFileName As String, ByRef unmaskedFileName As String, ByRef strMsgErrore As String) As Boolean
		unmaskedFileName = Nothing
		Try
			unmaskedFileName = System.IO.Path.GetFileName(maskedFileName).Substring(System.IO.Path.GetFileName(maskedFileName).IndexOf("_") + 1)

			Return True

		Catch ex As Exception
			strMsgErrore = ex.ToString
		End Try

		Return False

	End Function


	''' <summary>
	''' Builds a one-line log header from the first body's number and date, then the recipient's and
	''' the sender's names, each with VAT code or, failing that, tax code. The line is wrapped in
	''' CRLF. Any exception returns "".
	''' </summary>
	Public Overridable Function CreateIntestazioneLog(nomeFile As String, objFattElettrSDI12 As FattElettr_1_2.FatturaElettronicaType) As String
		Dim strIntestazioneLog As String = ""
		Try

			' Only the first body is described, even for a batch.
			If objFattElettrSDI12.FatturaElettronicaBody.Length >= 1 Then
				Dim strNumFatt As String = NTSCStr(objFattElettrSDI12.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Numero)
				Dim dataFatt As Date = NTSCDate(objFattElettrSDI12.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Data)
				strIntestazioneLog = "Fattura N.: " & strNumFatt & " - Data: " & dataFatt
			End If


			Dim itm3list As FattElettr_1_2.ItemsChoiceType3() = Nothing
			Dim strDenominazioneMitt As String = ""
			Dim strDenominazioneDest As String = ""
			Dim strPIvaDestinatario As String = ""
			Dim strCFDestinatario As String = ""
			Dim strPIvaMittente As String = ""
			Dim strCFMittente As String = ""


			' lettura dati mittente
			itm3list = objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName
			strDenominazioneMitt = ""
			For i3 As Integer = 0 To itm3list.Length - 1
				If itm3list(i3) = FattElettr_1_2.ItemsChoiceType3.Denominazione Then
					' A business name replaces whatever was collected before it. First name and
					' surname are appended in the order they appear, joined by one space.
					strDenominazioneMitt = NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i3))
				ElseIf itm3list(i3) = FattElettr_1_2.ItemsChoiceType3.Nome Then
					If strDenominazioneMitt <> "" Then
						strDenominazioneMitt &= " "
					End If
					strDenominazioneMitt &= NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i3))
				ElseIf itm3list(i3) = FattElettr_1_2.ItemsChoiceType3.Cognome Then
					If strDenominazioneMitt <> "" Then
						strDenominazioneMitt &= " "
					End If
					strDenominazioneMitt &= NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i3))
				End If
			Next

			' lettura dati destinatario
			itm3list = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName
			strDenominazioneDest = ""
			For i3 As Integer = 0 To itm3list.Length - 1
				If itm3list(i3) = FattElettr_1_2.ItemsChoiceType3.Denominazione Then
					strDenominazioneDest = NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(i3))
				ElseIf itm3list(i3) = FattElettr_1_2.ItemsChoiceType3.Nome Then
					If strDenominazioneDest <> "" Then
						strDenominazioneDest &= " "
					End If
					strDenominazioneDest &= NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(i3))
				ElseIf itm3list(i3) = FattElettr_1_2.ItemsChoiceType3.Cognome Then
					If strDenominazioneDest <> "" Then
						strDenominazioneDest &= " "
					End If
					strDenominazioneDest &= NTSCStr(objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(i3))
				End If
			Next


			strPIvaDestinatario = ""
			strCFDestinatario = ""

			If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA Is Nothing Then
				If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice Is Nothing Then
					strPIvaDestinatario = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice
				End If
			End If

			If Not objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale Is Nothing Then
				strCFDestinatario = objFattElettrSDI12.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale
			End If

			strPIvaMittente = ""
			strCFMittente = ""

			If Not objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA Is Nothing Then
				If Not objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice Is Nothing Then
					strPIvaMittente = objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice
				End If
			End If

			If Not objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale Is Nothing Then
				strCFMittente = objFattElettrSDI12.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale
			End If


			strIntestazioneLog &= " - Destinatario:" & strDenominazioneDest

			' The VAT code is shown in preference to the tax code, and without its country prefix.
			If Not strPIvaDestinatario = "" Then
				strIntestazioneLog &= " - PIva destinatario: " & strPIvaDestinatario
			ElseIf Not strCFDestinatario = "" Then
				strIntestazioneLog &= " - Codice fiscale destinatario: " & strCFDestinatario
			End If

			strIntestazioneLog &= " - Mittente:" & strDenominazioneMitt
			If Not strPIvaMittente = "" Then
				strIntestazioneLog &= " - PIva mittente: " & strPIvaMittente
			ElseIf Not strCFMittente = "" Then
				strIntestazioneLog &= " - Codice fiscale mittente: " & strCFMittente
			End If

			strIntestazioneLog = vbCrLf & strIntestazioneLog & vbCrLf

			Return strIntestazioneLog
		Catch ex As Exception
			Return ""
		End Try
	End Function

	''' <summary>
	''' Sends outcomes for provider documents that the data layer lists as pending for "DOC". For
	''' each one it resolves the lotto name when needed, posts the outcome by provider document id,
	''' and marks the invoice as sent. Per-document failures only add warnings, while an exception
	''' returns False.
	''' </summary>
	Public Overridable Function InviaNotificheEsitoDocEasy(authorizationToken As String, ByRef strWarning As String, ByRef msgErrore As String) As Boolean
		Dim ds As DataTable = Nothing
		Dim notificaSdiNotScartate As String = ""
		Dim nomeFileXmlOriginale As String = ""
		Dim nomeFattLotto As String = ""
		Dim ds_DatiLotto As DataTable = Nothing
		Dim i As Integer = 1

		Try
			strWarning = ""

			' Lettura da consolle Doc Easy [HHNTSPJ_FEPassive] dei documenti rifiutati
			If Not oCldFaep.GetFatturePerInviareEsitoProvider(strDittaCorrente, FornitoreServizio.DOCEASY, ds, msgErrore) Then Return False

			For Each riga As DataRow In ds.Rows

				ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", "Invio notifiche in corso : " & i.ToString & " di " & ds.Rows.Count.ToString))
				i += 1

				' posso, causa client mono-lotto avere n° lotti *NOMEFILE1, senza quindi avere solo l'id sdi * NOMEFILE2, 
				' quindi tengo l'id sdi come parametro di PK della tabella¬
				nomeFileXmlOriginale = IO.Path.GetFileName(NTSCStr(riga("NomeCompleto")))
				' Cuts the file name at its last underscore to get the lotto reference. For
				' example, "LOTTO9_2.xml" gives "LOTTO9". A name with no underscore throws here,
				' which ends the whole loop through the Catch.
				nomeFileXmlOriginale = nomeFileXmlOriginale.Substring(0, nomeFileXmlOriginale.LastIndexOf("_"))

				If NTSCStr(riga("numFattLotto")).Trim <> "" Then

					' carico l'header dell'xmlrefrence per sapere il nome da attribuire al file XML della fattura elettronica
					If Not oCldFaep.GetDatiLottoProvider(Nothing, nomeFileXmlOriginale, ds_DatiLotto, notificaSdiNotScartate) Then
						strWarning &= vbCrLf & "-------------------------------------" &
						vbCrLf & "--> Nome fattura: " & NTSCStr(riga("nomeFattura")) & " - id SDI: " & NTSCStr(riga("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(riga("stato")) = "A", "Accettata", "Rifiutata")) &
						vbCrLf & notificaSdiNotScartate
						Continue For
					End If
					' estraggo il nome della fattura elettronica estratta dal lotto
					nomeFattLotto = NTSCStr(ds_DatiLotto.Rows(0)("lo_nome_fattura"))

				Else
					nomeFattLotto = NTSCStr(riga("nomeFattura"))

				End If

				' Stato "A" is posted as accepted. Anything else is posted as rejected, with
				' motiviRifiuto as the description.
				If Not InviaNotificaDocumentoPassivoDocEasy(authorizationToken, NTSCStr(riga("idDocProvider")), (NTSCStr(riga("stato")) = "A"), NTSCStr(riga("motiviRifiuto")), notificaSdiNotScartate) Then
					strWarning &= vbCrLf & "-------------------------------------" &
					vbCrLf & "--> Nome fattura: " & NTSCStr(riga("nomeFattura")) & " - id SDI: " & NTSCStr(riga("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(riga("stato")) = "A", "Accettata", "Rifiutata")) &
					vbCrLf & notificaSdiNotScartate
				Else ' Devo settare [HHNTSPJ_FEPassive].mf_ann_invio_esito = True
					If Not oCldFaep.SettaNotificaFatturaPassivaInviataProvider(NTSCStr(riga("nomeFattura")), notificaSdiNotScartate) Then
						strWarning &= vbCrLf & "-------------------------------------" &
								vbCrLf & "--> Nome fattura: " & NTSCStr(riga("nomeFattura")) & " - id SDI: " & NTSCStr(riga("idSdi")) & " - stato: " & NTSCStr(IIf(NTSCStr(riga("stato")) = "A", "Accettata", "Rifiutata")) &
								vbCrLf & notificaSdiNotScartate
					End If

				End If

			Next

			Return True

		Catch ex As Exception
			msgErrore = ex.ToString
		End Try
	End Function

	''' <summary>
	''' Reads the same provider parameters as LeggiParametriProvider, plus the API URL and
	''' credentials. Any of those three left blank fails with a message pointing at the settings. An
	''' exception goes to GestErr and the function returns False.
	''' </summary>
	Public Overridable Function LeggiParametriDocEasy(ByRef msgErrore As String) As Boolean

		Dim sSeiTCP As Integer = 0
		Try

			' GESTIONE FATTURE ELETTRONICHE
			If Not ocleBusf.FattElettrPassive_GetParametri(strDittaCorrente,
														codDest, nomeXmlCert, imapAddress, imapPort, userPec, pwdPec, mailbox, indirizzoPec, indirizzoSdi,
														strPreavvisoNonConsegna, maxDimInBytes, smtpAddress, smtpPort, sSeiTCP,
														userApiDocEasy, pwdApiDocEasy, urlApiDocEasy) Then Return False

			If urlApiDocEasy = "" Or userApiDocEasy = "" Or pwdApiDocEasy = "" Then
				msgErrore = "Controllare UrlApi e/o Utente e Password nei Parametri Generali e nella Ditta Impronta Informatica di Business File"
				Return False
			End If

			If sSeiTCP = 0 Then
				smtpProtocol = ZalvoLia.GestorePEC.enumProtServerSmtp.smtpNoSecure
			Else
				smtpProtocol = ZalvoLia.GestorePEC.enumProtServerSmtp.SSL
			End If
			Return True

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Function

	''' <summary>
	''' Logs in to the provider API by POSTing the JSON-serialized credentials to
	''' /api/Identita/login. It reads the JSON reply and returns its AuthenticationToken in
	''' authCode. Errors are reported through msgErrore and the function returns False.
	''' </summary>
	Public Overridable Function LoginApiDocEasy(ByRef authCode As String, ByRef msgErrore As String) As Boolean
		Dim baseAddress As New Uri("http://testapi.dominio.it")
		Dim oLoginRequestApiModel As New LoginRequestApiModel
		Dim responseString As String = ""


		' Procedura che serve a chiamare lo metodo POST /api/identita/login del servizio di DocEasy
		Try

			' -------------------------------------------------------------------------------------
			' STEP 1 LOGIN CON ID
			' -------------------------------------------------------------------------------------

			Dim uriLogin As New Uri(urlApiDocEasy & "/api/Identita/login")

			oLoginRequestApiModel.Username = userApiDocEasy
			oLoginRequestApiModel.Password = pwdApiDocEasy
			Dim strPostData As String = JsonConvert.SerializeObject(oLoginRequestApiModel)
			Dim oSessionApiModel As New SessionApiModel

			Dim postArray = Encoding.UTF8.GetBytes(strPostData)
			Dim post As WebRequest = WebRequest.Create(uriLogin)
			post.ContentType = "application/json"
			post.Method = "POST"
			' ContentLength must be the byte count of the UTF-8 body, not the string length,
			' because accented characters take two bytes each.
			post.ContentLength = postArray.Length


			' giro la richesta...
			Dim streamPost As Stream = post.GetRequestStream()
			streamPost.Write(postArray, 0, postArray.Length)
			streamPost.Close()

			' prendo la risposta...
			Dim dataStream As Stream = post.GetResponse().GetResponseStream()

			' apro lo stream e ne tiro fuori il token :-)
			Dim reader As New StreamReader(dataStream)
			Dim strRisposta As String = reader.ReadToEnd()
			reader.Close()
			dataStream.Close()
			oSessionApiModel = JsonConvert.DeserializeObject(Of SessionApiModel)(strRisposta)


			authCode = oSessionApiModel.AuthenticationToken

			Return True
		Catch webEx As WebException
			' A timeout gets its own message. Other transport failures report the WebException
			' status name.
			If webEx.Status = WebExceptionStatus.Timeout Then
				msgErrore &= vbCrLf & "Errore di Timeout in fase di login DocEasy"
			ElseIf webEx.Status.ToString <> "" Then
				msgErrore &= vbCrLf & "Errore in fase di login DocEasy : " & webEx.Status.ToString
			Else
				If webEx.Response Is Nothing Then
					msgErrore &= vbCrLf & "Errore generico in fase di login DocEasy"
				Else
					Using reader = New StreamReader(webEx.Response.GetResponseStream)
						Dim status = TryCast(webEx.Response, HttpWebResponse)?.StatusCode
						If status.HasValue Then
							Select Case Convert.ToInt32(status.Value)

								Case 401
									msgErrore = "Login errato o in caso di mancanza di uno dei dati (username e/o password)."
								Case Else
									msgErrore = String.Format("Errore generico Code ({0}) in /api/identita/login", Convert.ToInt32(status.Value))
							End Select
						End If

						Dim oApiErroreRisposta As ApiErroreRisposta = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(reader.ReadToEnd)
						msgErrore &= vbCrLf & "Messaggio originale: " & oApiErroreRisposta.Messaggio
					End Using
				End If
			End If
		Catch ex As Exception
			msgErrore = ex.ToString
			msgErrore &= vbCrLf & "Response: " & responseString
		End Try


	End Function


	''' <summary>
	''' With soloPI the company must have a VAT number. Otherwise a VAT number or a tax code is
	''' enough. For example, a company with only a tax code passes the general check but fails the
	''' VAT-only check.
	''' </summary>
	Public Overridable Function CheckPartitaIvaCodiceFiscale(soloPI As Boolean, ByRef strMsg As String) As Boolean
		strMsg = ""
		Try
			If soloPI Then
				If Not String.IsNullOrEmpty(strCessionarioCommittentePIVA) AndAlso Not strCessionarioCommittentePIVA.Trim = "" Then
					Return True
				End If
				strMsg = "Non è possibile procedere senza impostare la partita iva nell'anagrafica della ditta corrente!"
				Return False
			Else
				If (String.IsNullOrEmpty(strCessionarioCommittentePIVA) OrElse strCessionarioCommittentePIVA.Trim = "") And
				   (String.IsNullOrEmpty(strCessionarioCommittenteCF) OrElse strCessionarioCommittenteCF.Trim = "") Then
					strMsg = "Non è possibile procedere senza impostare la partita iva o il codice fiscale nell'anagrafica della ditta corrente!"
					Return False
				End If
			End If
			Return True
		Catch ex As Exception
			strMsg = ex.Message
			Return False
		End Try
	End Function

	''' <summary>
	''' Switches the API session to the company whose VAT number is in the URL, sending the token in
	''' the "Authentication" header. A reply carrying a non-empty Messaggio counts as failure. HTTP
	''' errors are turned into messages, and every error path returns False.
	''' </summary>
	Public Overridable Function CambioClienteDocEasy(authorizationToken As String, ByRef msgErrore As String) As Boolean

		' Procedura che serve a chiamare lo metodo GET /api/Identita/cambiocliente/(partitaiva) del servizio di DocEasy
		Try

			' -------------------------------------------------------------------------------------
			' STEP 1 CAMBIO CLIENTE
			' -------------------------------------------------------------------------------------

			Dim uriLogin As New Uri(urlApiDocEasy & "/api/Identita/cambiocliente/" & strCessionarioCommittentePIVA)

			Dim oApiErroreRisposta As New ApiErroreRisposta

			Using client As New WebClient()
				client.Headers(HttpRequestHeader.ContentType) = "application/json"
				client.Headers("Authentication") = authorizationToken
				Dim result As Byte() = client.DownloadData(uriLogin)
				Dim responseString As String = Encoding.UTF8.GetString(result)
				oApiErroreRisposta = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(responseString)

				If Not oApiErroreRisposta Is Nothing AndAlso Not String.IsNullOrEmpty(oApiErroreRisposta.Messaggio) Then
					msgErrore = oApiErroreRisposta.Messaggio
					Return False
				End If

			End Using


			Return True

		Catch ex As WebException

			Using reader = New StreamReader(ex.Response.GetResponseStream)

				Dim status = TryCast(ex.Response, HttpWebResponse)?.StatusCode
				If status.HasValue Then
					Select Case Convert.ToInt32(status.Value)

						' Status 422 gets a specific message. Any other status reports its numeric
						' code. The API's own Messaggio is appended in both cases.
						Case 422
							msgErrore = "Si sono verificati degli errori durante la fase di cambio cliente."
						Case Else
							msgErrore = String.Format("Errore generico Code ({0}) in /api/Identita/cambiocliente/(partitaiva)", Convert.ToInt32(status.Value))
					End Select
				End If

				Dim oApiErroreRisposta As ApiErroreRisposta = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(reader.ReadToEnd)
				msgErrore &= vbCrLf & "Messaggio originale: " & oApiErroreRisposta.Messaggio

			End Using

		Catch ex As Exception
			msgErrore = ex.ToString
		End Try
		Return False

	End Function


	''' <summary>
	''' Removes, in place, documents that are already loaded and documents without a file name,
	''' counting both kinds in intNumFatGiaImportate. Lookup errors are collected in strErrore. The
	''' function returns True in every case, so callers must inspect the counters and texts.
	''' </summary>
	Public Overridable Function FiltraFattureGiaImportateDocEasy(ByRef fatturePassive As List(Of DocumentoPassivoApiModel), ByRef intNumFatGiaImportate As Integer, ByRef strWarning As String, ByRef strErrore As String) As Boolean
		Dim strIntestazioneErrore As String = ""
		Dim nomeProvider As String = ""


		strWarning = ""
		intNumFatGiaImportate = 0

		Try
			Dim strErrTemp As String = ""
			Dim nomeDocProvider As String = ""
			Dim bStreamXmlLoad As Boolean = False

			' Walking backwards means RemoveAt never shifts an item that has not been visited yet.
			For nLoop As Integer = fatturePassive.Count - 1 To 0 Step -1
				Dim notificaFattura As DocumentoPassivoApiModel = fatturePassive(nLoop)

				If notificaFattura.NomeFile IsNot Nothing AndAlso notificaFattura.NomeFile.Length > 0 Then
					Dim IndexOfP7m As Integer = -1

					nomeDocProvider = notificaFattura.NomeFile
					' Strips ".p7m" and then ".xml" from the name. For example,
					' "IT01_AB12.xml.p7m" becomes "IT01_AB12.xml" and then "IT01_AB12", the form
					' stored at import.
					IndexOfP7m = nomeDocProvider.ToLower.IndexOf(".p7m")
					If IndexOfP7m >= 0 Then nomeDocProvider = nomeDocProvider.Substring(0, IndexOfP7m)
					IndexOfP7m = nomeDocProvider.ToLower.IndexOf(".xml")
					If IndexOfP7m >= 0 Then nomeDocProvider = nomeDocProvider.Substring(0, IndexOfP7m)

					strErrTemp = ""
					bStreamXmlLoad = False
					nomeProvider = ""
					strErrTemp = ""

					If Not oCldFaep.VerificaGiaImportataProvider(strDittaCorrente, nomeDocProvider, bStreamXmlLoad, nomeProvider, strErrTemp) Then
						strErrore &= strIntestazioneErrore & strErrTemp & vbCrLf
					Else
						If bStreamXmlLoad Then
							fatturePassive.RemoveAt(nLoop)
							intNumFatGiaImportate += 1
							If Not nomeProvider = "" Then
								strWarning &= nomeProvider
							End If
						End If
					End If
				Else
					strWarning &= vbCrLf & "ERROR : Formato file non valido o non raggiungibile : "
					strWarning &= "IdDocEasy=" & notificaFattura.ID & ", "
					If Not notificaFattura.Numero Is Nothing Then
						strWarning &= "Numero=" & notificaFattura.Numero & ", "
						strWarning &= "Data=" & notificaFattura.Data.ToString & ", "
					End If
					strWarning &= "Importo=" & notificaFattura.Importo.ToString
					fatturePassive.RemoveAt(nLoop)
					intNumFatGiaImportate += 1
				End If
			Next

		Catch ex As Exception
			strErrore &= strIntestazioneErrore & ex.ToString & vbCrLf
		End Try
		Return True

	End Function

	''' <summary>
	''' Requests the document list (ELENCO) or a single document (SINGOLO_ID) from the API. A single
	''' document is appended to the list, creating it when needed. Errors inside the request only
	''' set msgErrore while the function still returns True, so the caller treats non-blank
	''' msgErrore as failure.
	''' </summary>
	Public Overridable Function LeggiElencoFatturePassiveDocEasy(authorizationToken As String, ByRef fatture As List(Of DocumentoPassivoApiModel), strImportMethod As String, intImportId As Integer, ByRef msgErrore As String) As Boolean
		Dim oDocumentoPassivoApiModel As DocumentoPassivoApiModel
		Dim uriLogin As Uri = Nothing

		Try

			' -------------------------------------------------------------------------------------
			' STEP 2 ELENCO FATTURE PASSIVE DA IMPOSTARE
			' -------------------------------------------------------------------------------------

			If strImportMethod = MetodoDocEasy.ELENCO Then
				uriLogin = New Uri(urlApiDocEasy & "/api/DocumentoPassivo/elenco/" & intImportId)
			End If
			If strImportMethod = MetodoDocEasy.SINGOLO_ID Then
				uriLogin = New Uri(urlApiDocEasy & "/api/DocumentoPassivo/" & intImportId)
			End If

			If Not uriLogin Is Nothing Then
				Try
					Using client As New WebClient()
						client.Headers(HttpRequestHeader.ContentType) = "application/json"
						client.Headers("Authentication") = authorizationToken
						Dim result As Byte() = client.DownloadData(uriLogin)
						Dim responseString As String = Encoding.UTF8.GetString(result)
						If strImportMethod = MetodoDocEasy.ELENCO Then
							fatture = JsonConvert.DeserializeObject(Of List(Of DocumentoPassivoApiModel))(responseString)
						End If
						If strImportMethod = MetodoDocEasy.SINGOLO_ID Then
							oDocumentoPassivoApiModel = New DocumentoPassivoApiModel
							If fatture Is Nothing Then
								fatture = New List(Of DocumentoPassivoApiModel)
							End If

							oDocumentoPassivoApiModel = JsonConvert.DeserializeObject(Of DocumentoPassivoApiModel)(responseString)

							fatture.Add(oDocumentoPassivoApiModel)
						End If

					End Using
				Catch ex As Exception
					msgErrore = ex.ToString
				End Try
			End If

			Return True

		Catch ex As WebException

			Using reader = New StreamReader(ex.Response.GetResponseStream)

				Dim status = TryCast(ex.Response, HttpWebResponse)?.StatusCode
				If status.HasValue Then
					Select Case Convert.ToInt32(status.Value)

						Case 401
							msgErrore = "Richiesta non autorizzata."

						Case 422
							msgErrore = "Client Error."

						Case Else
							msgErrore = String.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/elenco/(id)", Convert.ToInt32(status.Value))
					End Select
				End If
				Dim oApiErroreRisposta As ApiErroreRisposta = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(reader.ReadToEnd)
				msgErrore &= vbCrLf & "Messaggio originale: " & oApiErroreRisposta.Messaggio

			End Using

		End Try


	End Function

	''' <summary>
	''' Creates a timestamped work folder with a DocumentiRicevuti subfolder and downloads each
	''' document's file there. Each document's PathFile and NomeFile are updated for the import
	''' step. A document whose download throws is skipped silently and keeps no PathFile, so the
	''' import later rejects it. Both folder paths go back ByRef for cleanup.
	''' </summary>
	Public Overridable Function LeggiFatturePassiveDocEasy(authorizationToken As String, ByRef cartellaLavoro As String, ByRef cartellaCopiaFileNotifiche As String, ByRef fatturePassive As List(Of DocumentoPassivoApiModel), ByRef msgErrore As String) As Boolean
		Dim nomeCartellaLavoro As String = ""
		Dim strMsg As String = ""
		Dim strCancFileEml As String = ""

		Try

			' ---------------------------------------------------------------------------------
			' fase di preparazione cartelle di lavoro 
			' ---------------------------------------------------------------------------------
			' Nome cartella di appoggio in locale per salvare su WorkXXXXXXXXXXXX, di appoggio, le fatture passive lette da DocEasy
			nomeCartellaLavoro = "FE_Passive_DocEasy_" & DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")
			cartellaLavoro = Path.Combine(oApp.AscDir, nomeCartellaLavoro)

			If Not Directory.Exists(cartellaLavoro) Then
				Directory.CreateDirectory(cartellaLavoro)
			End If

			' Sottocartella in cui saranno copiate le fatture elettroniche passive arrivate
			cartellaCopiaFileNotifiche = Path.Combine(cartellaLavoro, "DocumentiRicevuti")
			If Not Directory.Exists(cartellaCopiaFileNotifiche) Then
				Directory.CreateDirectory(cartellaCopiaFileNotifiche)
			End If

			' ---------------------------------------------------------------------------------
			' fase di estrazione delle fatture elettroniche in arrivo in cartella locale
			' ---------------------------------------------------------------------------------

			For nLoop As Integer = 0 To fatturePassive.Count - 1

				Dim notificaFattura As DocumentoPassivoApiModel = fatturePassive(nLoop)

				Dim uriLogin As New Uri(urlApiDocEasy & "/api/DocumentoPassivo/" & notificaFattura.ID & "/file")
				Dim dResult As Byte() = Nothing

				Using client As New WebClient()
					client.Headers(HttpRequestHeader.ContentType) = "application/json"
					client.Headers("Authentication") = authorizationToken
					Try
						dResult = client.DownloadData(uriLogin)
					Catch exFic As Exception
						Continue For
					End Try
				End Using


				If Not notificaFattura.NomeFile Is Nothing AndAlso notificaFattura.NomeFile.Length > 0 AndAlso Not dResult Is Nothing AndAlso dResult.Length > 0 Then
					' The list index is padded to 7 digits in front of the original name. For
					' example, index 3 and "IT01_AB12.xml.p7m" give "0000003_IT01_AB12.xml.p7m".
					' This prefix keeps same-named files apart and is the part UnmaskedNomeFile
					' strips later.
					strCancFileEml = String.Format("{0:0000000}_{1}", nLoop, Path.GetFileName(notificaFattura.NomeFile))
					File.WriteAllBytes(cartellaCopiaFileNotifiche & "\" & strCancFileEml, dResult)

					notificaFattura.PathFile = cartellaCopiaFileNotifiche & "\" & strCancFileEml
					' Only the last extension is removed, so "IT01_AB12.xml.p7m" becomes
					' "IT01_AB12.xml".
					notificaFattura.NomeFile = IO.Path.GetFileNameWithoutExtension(notificaFattura.NomeFile)

					strMsg = "Lettura fatture in corso : " & (nLoop + 1).ToString & " di " & fatturePassive.Count.ToString
					strMsg &= " - Nome file: " & notificaFattura.NomeFile
					strMsg &= " - IdDocEasy: " & notificaFattura.ID.ToString

					ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", strMsg))

				Else
					strMsg = "Lettura fatture in corso : " & (nLoop + 1).ToString & " di " & fatturePassive.Count.ToString
					strMsg &= " - Nome file: NON IDENTIFICATO"
					strMsg &= " - IdDocEasy: " & notificaFattura.ID.ToString

					ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", strMsg))
				End If
				' Aggiorno la coppia file-Attachment in lista
				fatturePassive(nLoop) = notificaFattura

			Next


		Catch webEx As System.Net.WebException
			If webEx.Response Is Nothing Then
				msgErrore = vbCrLf & "Errore generico in fase di lettura documenti DocEasy"
			Else
				Using reader = New StreamReader(webEx.Response.GetResponseStream)

					Dim status = TryCast(webEx.Response, HttpWebResponse)?.StatusCode
					If status.HasValue Then
						Select Case Convert.ToInt32(status.Value)

							Case 401
								msgErrore = "Richiesta non autorizzata."

							Case 404
								msgErrore = "Il documento da notificare non è stato trovato."

							Case 422
								msgErrore = "La notifica passata non è valida."


							Case Else
								msgErrore = String.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/(id)/file", Convert.ToInt32(status.Value))
						End Select
					End If

					Dim oApiErroreRisposta As ApiErroreRisposta = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(reader.ReadToEnd)
					msgErrore &= vbCrLf & "Messaggio originale: " & oApiErroreRisposta.Messaggio

				End Using
			End If

		Catch ex As Exception
			msgErrore = ex.ToString
		End Try

		' Risulta SEMPRE VERO nel caso di [fatturePassive]=NULL
		Return True

	End Function

	''' <summary>
	''' POSTs the outcome as JSON with Esito (True when accepted) and Descrizione (the rejection
	''' reasons) to /api/DocumentoPassivo/{id}/esito. The reply body is read and discarded. True
	''' means the request completed without an exception.
	''' </summary>
	Public Overridable Function InviaNotificaDocumentoPassivoDocEasy(authorizationToken As String, idDocProvider As String, bAccettata As Boolean, motiviRifiuto As String, ByRef msgErrore As String) As Boolean

		Dim uriMetodo As New Uri(urlApiDocEasy & "/api/DocumentoPassivo/" & NTSCInt(idDocProvider) & "/esito")

		Try
			Dim strPostData As String = ""
			Dim oSdINotificaEsitoCommittenteApiModel As New SdINotificaEsitoCommittenteApiModel

			oSdINotificaEsitoCommittenteApiModel.Esito = bAccettata
			oSdINotificaEsitoCommittenteApiModel.Descrizione = motiviRifiuto
			strPostData = JsonConvert.SerializeObject(oSdINotificaEsitoCommittenteApiModel)
			Dim post As WebRequest = WebRequest.Create(uriMetodo)
			post.Headers.Add("Authentication", authorizationToken)
			post.ContentType = "application/json"
			post.Method = "POST"

			Using sw As New StreamWriter(post.GetRequestStream())
				sw.Write(strPostData)
				sw.Flush()
				sw.Close()
			End Using

			Dim hWResponse As HttpWebResponse = CType(post.GetResponse(), HttpWebResponse)
			Using sr As New StreamReader(hWResponse.GetResponseStream())
				Dim responseText As String = sr.ReadToEnd()

				' currently nothing...
			End Using

			Return True
		Catch webEx As WebException
			Using reader = New StreamReader(webEx.Response.GetResponseStream)

				Dim status = TryCast(webEx.Response, HttpWebResponse)?.StatusCode
				If status.HasValue Then
					Select Case Convert.ToInt32(status.Value)

						Case 401
							msgErrore = "Richiesta non autorizzata."

						Case 404
							msgErrore = "Il documento da notificare non è stato trovato."

						Case 422
							msgErrore = "La notifica passata non è valida."


						Case Else
							msgErrore = String.Format("Errore generico Code ({0}) in /api/DocumentoPassivo/(id)/esito", Convert.ToInt32(status.Value))
					End Select
				End If
				Dim oApiErroreRisposta As ApiErroreRisposta = JsonConvert.DeserializeObject(Of ApiErroreRisposta)(reader.ReadToEnd)
				msgErrore &= vbCrLf & "Messaggio originale: " & oApiErroreRisposta.Messaggio

			End Using

		Catch ex As Exception
			msgErrore = ex.ToString
		End Try

	End Function

#End Region



	''' <summary>
	''' Scheduled entry point. It reads the import folder from settings, collects its .xml files and
	''' then its .p7m files, and runs EsecuzioneManuale in bulk, scheduled mode. Configuration
	''' problems and errors from the run are written to the import log under one shared timestamp.
	''' </summary>
	Public Overridable Function EsecuzioneSchedulata() As Boolean
		Dim files As String()
		Dim pathCartellaDaImportare As String = ""
		Dim filesList As List(Of String)
		Dim registroDate As String = ""
		Dim strMsgErrore As String = ""
		Dim errMsg As String = ""

		Try

			registroDate = DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")
			' leggo se per caso l'utente ha già scelto in precedenza la cartella di input
			pathCartellaDaImportare = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "HHNTSPJ_FE_PASS_CartellaDaImportare", " ", " ", " "))

			' The setting's default is a single space, so an unset key trims to "" and is logged
			' as missing.
			If pathCartellaDaImportare.Trim = "" Then
				oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", registroDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "ERRORE SCHEDULAZIONE", "Chiave registro HHNTSPJ_FE_PASS_CartellaDaImportare non impostata.", errMsg)
				Return False
			End If

			If Not Directory.Exists(pathCartellaDaImportare) Then
				oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", registroDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "ERRORE SCHEDULAZIONE", "Cartella import impostata in: HHNTSPJ_FE_PASS_CartellaDaImportare non esistente o non raggiungibile.", errMsg)
				Return False
			End If

			' concateno i due array di file
			filesList = Directory.GetFiles(pathCartellaDaImportare, "*.xml").ToList

			' Signed files are appended after all plain XML files, so plain files are imported
			' first.
			For Each pathFile In Directory.GetFiles(pathCartellaDaImportare, "*.p7m")
				filesList.Add(pathFile)
			Next

			files = filesList.ToArray
			If files.Length = 0 Then
				oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", registroDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "ERRORE SCHEDULAZIONE", "Nessun file da importare.", errMsg)
				Return False
			End If

			' The timestamp is passed on so every log line of this run is grouped under it.
			EsecuzioneManuale(files, strMsgErrore, True, True, registroDate, errMsg)
			If Not errMsg.Trim = "" Then
				oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", registroDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "ERRORE SCHEDULAZIONE", errMsg, errMsg)
			End If
		Catch
		End Try
	End Function

	Public Overridable Function EsecuzioneManuale(files As String(), ByRef strWarning As String, ByRef msgErrore As String) As Boolean
		Return EsecuzioneManuale(files, strWarning, False, False, "", msgErrore)
	End Function

	''' <summary>
	''' Imports a list of files one at a time. Each file is copied into a work folder, given a new
	''' SDI-style id, wrapped as a notification and sent through ImportaFatturePassive with provider
	''' "MAN". In bulk mode each source file is then moved to the processed or rejected folder, or
	''' deleted, according to settings. The first file that fails validation or import ends the run
	''' with False.
	''' </summary>
	Public Overridable Function EsecuzioneManuale(files As String(), ByRef strWarning As String, bMassiva As Boolean, bShedulata As Boolean, sDate As String, ByRef msgErrore As String) As Boolean
		Dim pathCartellaLavoro As String = ""
		Dim nomeCartellaLavoro As String = ""
		Dim nomeCartellaImportManual As String = ""
		Dim pathFileImporManual As String = ""
		Dim notificaSdiNotScartate As String = ""

		Dim notificheSdiNonScartate As New List(Of ZalvoLia.DatiNotificheSdi)
		Dim importFromManual As Boolean = False
		Dim nomeFileImportManual As String = ""
		Dim nCount As Integer = 0
		Dim pathFile As String = ""

		Dim nomeFiledDaImportare As String = ""
		Dim strCartellaElaboratiOk As String = ""
		Dim strCartellaElaboratiNotOk As String = ""
		Dim strCancellaElaborati As String = ""
		Dim numFattImportate As Integer = 0

		Try
			bInElaborazione = True
			l_idDatiGenerali = New List(Of Integer)

			' An empty sDate gets the current timestamp, so log entries of one run share one key.
			If sDate = "" Then
				sDate = DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")
			End If

			nomeCartellaLavoro = "FE_Passive_Manuale_" & sDate
			pathCartellaLavoro = Path.Combine(oApp.AscDir, nomeCartellaLavoro)

			strCartellaElaboratiOk = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "HHNTSPJ_FE_PASS_CartellaElaborati", " ", " ", " "))
			strCartellaElaboratiNotOk = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "HHNTSPJ_FE_PASS_CartellaScartati", " ", " ", " "))
			' The processed and rejected folders are created up front when configured, so the
			' moves later in the loop have a target.
			If Not strCartellaElaboratiOk.Trim = "" AndAlso Not Directory.Exists(strCartellaElaboratiOk) Then
				Directory.CreateDirectory(strCartellaElaboratiOk)
			End If

			If Not strCartellaElaboratiNotOk.Trim = "" AndAlso Not Directory.Exists(strCartellaElaboratiNotOk) Then
				Directory.CreateDirectory(strCartellaElaboratiNotOk)
			End If

			strCancellaElaborati = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "HHNTSPJ_FE_PASS_CancellaElaborati", " ", " ", " "))


			' Nome cartella lavoro
			nomeCartellaLavoro = "FE_Passive_Manuale_" & DateTime.Now.ToString("dd_MM_yy_HH_mm_ss")
			' Nome cartella lavoro in cui salvo tutti i documenti in XML che estraggo da tutte le email
			pathCartellaLavoro = Path.Combine(oApp.AscDir, nomeCartellaLavoro)

			If Not Directory.Exists(pathCartellaLavoro) Then
				Directory.CreateDirectory(pathCartellaLavoro)
			End If

			' inserisco la parte di cartella per copiare tutti gli .xml e .eml fuori da HTML per i documenti di output
			nomeCartellaImportManual = Path.Combine(pathCartellaLavoro, "DocumentiImportati")
			If Not Directory.Exists(nomeCartellaImportManual) Then
				Directory.CreateDirectory(nomeCartellaImportManual)
			End If


			' Appends a header to whatever warning text the caller already passed in, separated by
			' a blank line.
			If Not String.IsNullOrEmpty(strWarning) Then
				strWarning &= vbCrLf & vbCrLf
			End If
			strWarning &= "=================================" & vbCrLf &
						" IMPORT MANUALE FATTURE PASSIVE: " & vbCrLf &
						"================================="

			For Each nomeFileDaImport As String In files
				If Not File.Exists(nomeFileDaImport) Then
					Continue For
				End If
				nCount += 1
				ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", "Importazione in corso : " & nCount.ToString & " di " & files.Length.ToString))

				pathFileImporManual = nomeCartellaImportManual & "\" & Path.GetFileName(nomeFileDaImport)
				' File.Copy does not overwrite. Two inputs with the same file name in one run
				' therefore collide here, and the exception ends the run through the Catch.
				File.Copy(nomeFileDaImport, pathFileImporManual)
				oCldFaep.LeggiNuovoIdSdi(strDittaCorrente, nomeFileImportManual)
				nomeFiledDaImportare = Path.GetFileName(pathFileImporManual)
				Dim index = nomeFiledDaImportare.ToLower.LastIndexOf(".xml")
				' The file name must contain ".xml". LastIndexOf accepts "abc.xml.p7m" with base
				' name "abc", while "abc.p7m" stops the whole run.
				If index = -1 Then
					msgErrore = "Il file selezionato deve essere una Fattura Elettronica Passiva valida. Verificare estesione del file"
					Return False
				End If

				' Inizializzazione del file management e dell'inizializzazione delle classi di appoggio per la lettura del documento su [hhntsp_fepassive]
				Dim NotificaFattura As New ZalvoLia.FatturePassive With {.pathFile = pathFileImporManual, .nomeFileNoExt = nomeFiledDaImportare.Substring(0, index), .formato = ""}
				Dim notificaSdi As New ZalvoLia.DatiNotificheSdi With {.idSdi = nomeFileImportManual, .fatturaPassiva = NotificaFattura}


				notificheSdiNonScartate.Clear()
				notificheSdiNonScartate.Add(notificaSdi)

				Dim numFattTemp As Integer = 0

				Dim bOk As Boolean = ImportaFatturePassive(importFromManual, notificheSdiNonScartate, "MAN", notificaSdiNotScartate, numFattTemp, msgErrore)
				numFattImportate = numFattImportate + numFattTemp
				If bMassiva Then

					' A file counts as processed when at least one invoice body was stored from
					' it. That decides which folder it moves to and which log status it gets.
					If numFattTemp > 0 Then
						'Scrive sul file log i file importati
						oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "FILE ARCHIVIATO CORRETTAMENTE", "FILE:" & nomeFileDaImport, msgErrore)
						If Not strCartellaElaboratiOk.Trim = "" Then

							If Not Directory.Exists(strCartellaElaboratiOk) Then
								Directory.CreateDirectory(strCartellaElaboratiOk)
							End If
							pathFileImporManual = strCartellaElaboratiOk & "\" & Path.GetFileName(nomeFileDaImport)
							If File.Exists(pathFileImporManual) Then
								File.Delete(pathFileImporManual)
							End If
							File.Move(nomeFileDaImport, pathFileImporManual)
						ElseIf strCancellaElaborati.Trim.ToLower = "S".ToLower Then
							File.Delete(nomeFileDaImport)
						End If
					Else
						'Scrive sul file log i file non importati

						oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "FILE NON ARCHIVIATO", "FILE:" & nomeFileDaImport, msgErrore)
						If Not strCartellaElaboratiNotOk.Trim = "" Then
							If Not Directory.Exists(strCartellaElaboratiNotOk) Then
								Directory.CreateDirectory(strCartellaElaboratiNotOk)
							End If
							pathFileImporManual = strCartellaElaboratiNotOk & "\" & Path.GetFileName(nomeFileDaImport)

							If File.Exists(pathFileImporManual) Then
								File.Delete(pathFileImporManual)
							End If
							File.Move(nomeFileDaImport, pathFileImporManual)
						End If
					End If

				End If

				' Any per-file warning text is both logged under the run's timestamp and appended
				' to strWarning.
				If Not notificaSdiNotScartate.Trim = "" Then
					oCldFaep.ScriviLogFEImportMassivo("", "Esecuzione Batch", sDate, oApp.User.Nome, strDittaCorrente, CType(oApp.Db, CLA__DBAS).Nome, "", "WARNING", "FILE:" & nomeFileDaImport & " " & notificaSdiNotScartate, msgErrore)

					strWarning = strWarning & vbCrLf & notificaSdiNotScartate
				End If

				' The loop stops at the first file whose import returns False, leaving later files
				' untouched.
				If Not bOk Then Return False

			Next

			strWarning = strWarning & vbCrLf & vbCrLf & "IMPORTATI " & numFattImportate & " DOCUMENTI"

			If importFromManual Then

				If Not strWarning.Trim = "" Then

					If Not strCartellaElaboratiNotOk.Trim = "" Then

						pathFile = Path.Combine(pathFile, sDate & "ImportFattElettrManuale.txt")
					ElseIf Not strCartellaElaboratiOk.Trim = "" Then

						pathFile = Path.Combine(pathFile, sDate & "ImportFattElettrManuale.txt")
					Else
						pathFile = Path.Combine(oApp.AscDir, sDate & "ImportFattElettrManuale.txt")

					End If
					File.WriteAllText(pathFile, strWarning)
				End If
			End If

			Return True

		Catch ex As Exception
			msgErrore = "Errore in fase di lettura notifiche tramite importazione manuale" & vbCrLf & "Dettaglio errore:" & vbCrLf & ex.ToString
		Finally
			bInElaborazione = False

			' pulizia file temporanei dalla cartella WORK
			Try
				' Removes the work folder with all copied files, also after an error.
				Directory.Delete(pathCartellaLavoro, True)
			Catch errDelete As Exception
			End Try

		End Try
	End Function

	''' <summary>
	''' Adds the batch suffix to a file path. For a signed file the suffix goes in front of every
	''' "." of the name without its last extension, so "C:\in\IT01_AB12.xml.p7m" with "_2" gives
	''' "C:\in\IT01_AB12_2.xml.p7m". Otherwise it goes before the extension, so
	''' "C:\in\IT01_AB12.xml" gives "C:\in\IT01_AB12_2.xml". An exception returns "".
	''' </summary>
	Public Overridable Function GeneraNomeFileAllegatoLotto(strPathNomeFile As String, strProgrNomeFileLotto As String) As String
		Dim strNomeFileDefinitivo As String = ""
		Try
			If System.IO.Path.GetExtension(NTSCStr(strPathNomeFile)).ToLower() = ".p7m" Then
				strNomeFileDefinitivo = System.IO.Path.GetDirectoryName(NTSCStr(strPathNomeFile)) & "\" & System.IO.Path.GetFileNameWithoutExtension(NTSCStr(strPathNomeFile)).Replace(".", strProgrNomeFileLotto & ".") & System.IO.Path.GetExtension(NTSCStr(strPathNomeFile))
			Else
				strNomeFileDefinitivo = System.IO.Path.GetDirectoryName(NTSCStr(strPathNomeFile)) & "\" & (System.IO.Path.GetFileNameWithoutExtension(NTSCStr(strPathNomeFile)) & strProgrNomeFileLotto) & System.IO.Path.GetExtension(NTSCStr(strPathNomeFile))
			End If

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
		Return strNomeFileDefinitivo
	End Function

	''' <summary>
	''' Deletes a console invoice, or its whole batch, that is not linked to a Business
	''' registration. Every invoice involved must be neither linked nor manually linked, and the
	''' user must confirm. Cancelling sets bDelFattAborted and returns True. Blocking conditions
	''' return False with strMsg. Deletion errors are collected in strErrorOnDelete while the
	''' function still returns True.
	''' </summary>
	Public Overridable Function CancellazioneFatturaManualeNonCollegata(drDatiFatt As DataRow, ByRef bDelFattAborted As Boolean, ByRef strObjDeleted As String, ByRef strErrorOnDelete As String, ByRef strMsg As String) As Boolean


		Dim bFatturaCollegataABusiness As Boolean = False
		Dim dt_DatifattureLotto As DataTable = Nothing
		Dim dt_FattureInLotto As DataTable = Nothing
		Dim nFattureLottoCollegate As Integer = 0
		Dim nFattureLottoCollegateManualmente As Integer = 0
		Dim strMsg1 As String = ""
		Dim nTotFattrueLotto As Integer = 0
		Dim idDatiGenerali As Integer = 0
		Dim strNomeFattElettronica As String = ""
		Dim strNomeLottoRif As String = ""
		Dim strIdSdi As String = ""
		Dim strLegataManualmente As String = ""
		Dim nConferma As NTSEventArgs = Nothing

		Try

			strNomeFattElettronica = NTSCStr(drDatiFatt.Item("ie_nome_fattura"))
			strNomeLottoRif = NTSCStr(drDatiFatt.Item("ie_nome_lotto_rif"))
			strIdSdi = NTSCStr(drDatiFatt.Item("ie_id_sdi"))
			strLegataManualmente = NTSCStr(drDatiFatt.Item("ie_legataMano"))
			idDatiGenerali = NTSCInt(drDatiFatt.Item("ie_Id_DatiGenerali"))
			strMsg = ""

			' ----------------
			' Lettura dei dati
			' ------------------
			If strNomeLottoRif.Trim <> "" Then
				' A batch member's name minus its last "_N" must equal the stored lotto reference,
				' compared case-insensitively. For example, "LOTTO9_3" must belong to "LOTTO9".
				Dim strNomeLottoRif_noNumero As String = strNomeFattElettronica.Substring(0, strNomeFattElettronica.LastIndexOf("_"))

				If strNomeLottoRif.Trim.ToUpper <> strNomeLottoRif_noNumero.Trim.ToUpper Then
					strMsg = "Riscontrata incongruenza tra il nome Documento ed il nome lotto associato (" & strNomeLottoRif & ")"
					Return False
				End If

				' lettura dati vari
				If Not oCldFaep.GetDatiLottoByNomeFatt(Nothing, strNomeLottoRif, dt_DatifattureLotto, strMsg) Then
					strMsg = "Controllo su appartenenza fattura a Lotto non riuscito" & vbCrLf & strMsg
					Return False
				End If
				' Exactly one lotto header must exist. Zero or several stop the deletion.
				If dt_DatifattureLotto.Rows.Count > 1 Then
					strMsg = "Riscontrata incongruenza tra Documento e numero lotti associati"
					Return False
				End If

				If dt_DatifattureLotto.Rows.Count = 0 Then
					strMsg = "Riscontrata incongruenza tra Documento e lotto associato"
					Return False

				End If

				' Cerco quanti documenti ha il lotto
				nFattureLottoCollegate = 0
				nFattureLottoCollegateManualmente = 0
				If Not oCldFaep.GetFattureLotto(Nothing, strDittaCorrente, strNomeLottoRif, dt_FattureInLotto, strMsg) Then
					strMsg = "Estrazione documenti appartenenti al lotto: [" & strNomeLottoRif & "] non riuscito" & vbCrLf & strMsg
					Return False
				End If
				nTotFattrueLotto = dt_FattureInLotto.Rows.Count

				' controlli su lotti 
				If dt_FattureInLotto.Rows.Count > 0 Then
					' Counts linked and manually linked invoices across the whole batch. A single
					' one of either kind blocks deletion of all of them.
					For Each dr_FatturaLotto As DataRow In dt_FattureInLotto.Rows
						If Not oCldFaep.IsFatturaLegataInBusiness(NTSCStr(dr_FatturaLotto.Item("ie_nome_fattura")), NTSCStr(dr_FatturaLotto.Item("ie_id_sdi")), bFatturaCollegataABusiness) Then
							strMsg = "Controllo su esistenza legame Documento lotto :[" & NTSCStr(dr_FatturaLotto.Item("ie_nome_fattura")) & "] con registrazione Business non riuscito"
							Return False
						Else
							If bFatturaCollegataABusiness Then
								nFattureLottoCollegate += 1
							End If
						End If
						If NTSCStr(dr_FatturaLotto.Item("ie_legataMano")) = "S" Then nFattureLottoCollegateManualmente += 1
					Next
				End If

				If nFattureLottoCollegate > 0 Then
					strMsg = "Il lotto del documento che si vuole eliminare "
					If nFattureLottoCollegate = 1 Then
						strMsg &= "contiene un documento associato ad una registrazione di Business"
					Else
						strMsg &= "contiene " & nFattureLottoCollegate.ToString & " documenti associati a registrazioni di Business"
					End If
					strMsg &= ",pertanto non è eliminabile"
					Return False
				End If

				If nFattureLottoCollegateManualmente > 0 Then
					strMsg = "Il lotto del documento che si vuole eliminare "
					If nFattureLottoCollegateManualmente = 1 Then
						strMsg &= "contiene un documento collegato manualmente ad una registrazione di Business"
					Else
						strMsg &= "contiene " & nFattureLottoCollegateManualmente.ToString & " documenti collegati manualmente a registrazioni di Business"
					End If
					strMsg &= ",pertanto non è eliminabile"
					Return False
				End If


				' richiesta di conferma
				strObjDeleted = "dei " & dt_FattureInLotto.Rows.Count.ToString & " documenti del Lotto " & strNomeLottoRif
				strMsg1 = "L'eliminazione del documento [" & strNomeFattElettronica & "] comporterà l'eliminazione dei " & dt_FattureInLotto.Rows.Count.ToString & " documenti del Lotto associato" & vbCrLf & "Confermi l'eliminazione ? "
				nConferma = New NTSEventArgs("MSG_YESNO", strMsg1)
				ThrowRemoteEvent(nConferma)
				If nConferma.RetValue = "NO" Then
					bDelFattAborted = True
					Return True
				End If

			Else
				If Not oCldFaep.IsFatturaLegataInBusiness(strNomeFattElettronica, strIdSdi, bFatturaCollegataABusiness) Then
					strMsg = "Controllo su esistenza legame con registrazione Business non riuscito"
					Return False
				End If
				If bFatturaCollegataABusiness Then
					strMsg = "Il documento è associato ad una registrazione di Business, pertanto non è eliminabile"
					Return False
				End If

				If strLegataManualmente = "S" Then
					strMsg = "Il documento è collegato manualmente ad una registrazione di Business, pertanto non è eliminabile"
					Return False
				End If

				' richiesta di conferma
				strObjDeleted = "Documento " & strNomeFattElettronica
				strMsg1 = "Confermi l'eliminazione del documento [" & strNomeFattElettronica & "] ?"
				nConferma = New NTSEventArgs("MSG_YESNO", strMsg1)
				ThrowRemoteEvent(nConferma)
				If nConferma.RetValue = "NO" Then
					bDelFattAborted = True
					Return True
				End If
			End If


			' Archive entries and DatiGenerali data are removed only when both the archiving and
			' the integration modules are enabled. The console rows below are removed in every
			' case.
			If ocleBusf.IsModuloArchiviazioneAbilitato AndAlso ocleBusf.IsModuloIntegrazioneAbilitato Then
				If strNomeLottoRif.Trim <> "" Then 'se è un documento LOTTO cancello tutti i documenti appartenenti al lotto
					If dt_FattureInLotto.Rows.Count > 0 Then
						For Each dr_FatturaLotto As DataRow In dt_FattureInLotto.Rows
							If Not ocleBusf.FattElettrPassive_Cancella(strDittaCorrente, NTSCStr(dr_FatturaLotto.Item("ie_nome_fattura")), NTSCStr(dr_FatturaLotto.Item("ie_id_sdi")), strMsg) Then
								strErrorOnDelete &= "Errore su eliminazione indicizzazione Businessfile Documento : " & NTSCStr(dr_FatturaLotto.Item("ie_nome_fattura")) & vbCrLf
							End If
							If Not oCldFaep.CancellazioneFatturaInBusiness(NTSCInt(dr_FatturaLotto.Item("ie_Id_DatiGenerali")), strMsg) Then
								strErrorOnDelete &= "Errore su eliminazione da Dati Generali : " & strNomeFattElettronica & vbCrLf
							End If
						Next
					End If
					strMsg = ""
				Else
					' Documento indipendente (non in lotto)
					If Not ocleBusf.FattElettrPassive_Cancella(strDittaCorrente, strNomeFattElettronica, strIdSdi, strMsg) Then
						strErrorOnDelete &= "Errore su eliminazione indicizzazione Businessfile Documento : " & strNomeFattElettronica & vbCrLf
						strMsg = ""
					End If
					If Not oCldFaep.CancellazioneFatturaInBusiness(idDatiGenerali, strMsg) Then
						strErrorOnDelete &= "Errore su eliminazione da Dati Generali : " & strNomeFattElettronica & vbCrLf
					End If
				End If
			End If

			If strNomeLottoRif.Trim <> "" Then 'Documento LOTTO
				' The whole batch is removed from the console by the selected row's SDI id. A
				' single invoice is removed by its name.
				If Not oCldFaep.AnnullaImportLottoProvider(strDittaCorrente, strIdSdi, strMsg) Then
					strErrorOnDelete &= "Errore su eliminazione da consolle Lotto : " & strNomeLottoRif & vbCrLf
					strMsg = ""
				End If
			Else
				If Not oCldFaep.CancellazioneFatturaProvider(strNomeFattElettronica, strMsg) Then
					strErrorOnDelete &= "Errore su eliminazione da consolle Documento : " & strNomeFattElettronica & vbCrLf
					strMsg = ""

				End If
			End If

			Return True

		Catch ex As Exception
			strMsg = ex.Message.ToString
			Return False
		Finally
			dt_DatifattureLotto = Nothing
			dt_FattureInLotto = Nothing
			nConferma = Nothing
		End Try


	End Function



#Region "integrazione con businessfile"
	''' <summary>
	''' Reads the source and backup folder settings and hands the whole provider run to the
	''' companion entity, which fills the list of folders it created.
	''' </summary>
	Public Overridable Function EsecuzioneProvider(bBatch As Boolean, sDateRaggruppamento As String, ByRef ElencoCartelleCreate As List(Of String), ByRef strWarning As String, ByRef msgErrore As String) As Boolean
		Dim strCartellaSorgente As String = ""
		Dim strCartellaBackUp As String = ""

		strCartellaSorgente = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "HHNTSPJ_FE_PASS_CartellaDaImportare", "", "", ""))
		strCartellaBackUp = NTSCStr(oCldFaep.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "HHNTSPJ_FE_PASS_CartellaBackUp", "", "", ""))

		Return ocleBusf.EsecuzioneProvider(bBatch, strWarning, strCartellaSorgente, strCartellaBackUp, sDateRaggruppamento, ElencoCartelleCreate, msgErrore)
	End Function
#End Region

End Class
