' Posts selected incoming electronic invoices as general-ledger registrations, one registration
' per selected document row. Init picks the BDQQREMF data layer, and InitExt then creates the
' prima-nota posting entity (oClePrin), the log handler and the e-invoice business entity
' (oCleBusf), in that order. Elabora hands the rows to CreaRegContab. For each document,
' CreaRegContab has oCleBusf build a registration model and checks for an existing posting. It
' then calls BE_PreparaAmbiente, BE_NuovaRegistrazione, BE_AggiungiRigaIva, BE_AggiungiRigaControp
' and BE_SalvaRegistrazione, which all edit the shared dataset dsSharedPrin that oClePrin.Apri
' works on. Every outcome becomes a row in oLog, tagged with the document currently in progress
' (_currentDoc).
Imports SytaVan.CLE__STD
Imports SytaVan.CLN__STD
Imports BNCGPRIN
Imports BNHHBUSF
Imports siprin = BNCGPRIN
Imports System.Data.Common

''' <summary>
''' Classe logica per la gestione Registrazione Efatturazione Monofirma
''' </summary>
''' <remarks></remarks>
Public Class CLEQQREMF
    Inherits CLE__BASE

    ''' <summary>
    ''' Set in Init from ocldBase, so it is the base data layer seen as CLDQQREMF. Used for the
    ''' duplicate-posting check and for the business user list.
    ''' </summary>
    Public oCldRemf As CLDQQREMF
    ''' <summary>
    ''' Loaded by name in InitExt. Its RemoteEvent messages are not shown to the user;
    ''' GestisciEventiEntityPrin turns them into log rows.
    ''' </summary>
    Public oClePrin As CLECGPRIN 'ref. project BE__BASE  --> contiene la compila che utilizziamo per inserire la registrazione in contabilità
    Public oCleBusf As CLEHHBUSF ' ref. project BE__BASE <-- contiene le funzioni di business per la gestione dell eFattura
    ''' <summary>
    ''' Created in InitExt only after oClePrin has been loaded and initialised, so it is still
    ''' Nothing if that step fails; this is why several methods test it before use.
    ''' </summary>
    Public oLog As LogHandler

    ''' <summary>
    ''' Read from the BNQQREMF settings in LeggiRegistro, changed by AbilitaDebug/DisabilitaDebug
    ''' and exposed read-only through Debug.
    ''' </summary>
    Private bDebug As Boolean
    Private nTipoOperazioneAlert As Integer
    Private nEventoAlert As Integer
    Private nCodiceAlert As Integer
    Private strTipoMsgAlert As String
    Private bUsaTransazioni As Boolean
    Private bSuspendColUpdate_Forza As Boolean ' Flag introdotta per impedire query non corrette a database
    Private bInPreviewElabora As Boolean
    ''' <summary>
    ''' Holds ie_numDoc of the row being posted. It is set at the start of each loop pass in
    ''' CreaRegContab, so log rows raised indirectly by the posting entity's events carry the right
    ''' document. It is Nothing until the first document is reached.
    ''' </summary>
    Private _currentDoc As String

    ''' <summary>
    ''' BE_PreparaAmbiente replaces it with an empty DataSet for every document, and oClePrin.Apri
    ''' receives it. After that, the code here expects tables PRINOT, MOVIVA, PRIANA, SCADEN,
    ''' CAUCSET and PNNOTE to be present in it.
    ''' </summary>
    Public dsSharedPrin As DataSet = Nothing ' PROVVISORIO - Prendo shared solo per verificare la modifica alla compilazione delle note alla registrazione in BN

    ''' <summary>
    ''' Reset to 0 at each BE_NuovaRegistrazione and passed with the supplier/customer account to
    ''' edConto_Validated.
    ''' </summary>
    Public nCodPagaFrom As Integer = 0 ' usato per compilazione come nella compila prin nta2prin
    Public nCodBancFrom As Integer = 0 ' usato per compilazione come nella compila prin nta2prin

    ''' <summary>
    ''' Both flags are reset to False at the start of each BE_NuovaRegistrazione.
    ''' </summary>
    Public bRegistrazioneCollegataAPagcomp As Boolean = False
    Public bRegistrazioneCollegataAPrincpag As Boolean = False

    ''' <summary>
    ''' The only member; its ToString, "REGISTRAZIONE", is the operation tag on log rows and the
    ''' procedure key in UnlockProcedure.
    ''' </summary>
    Public Enum TipoOperazioneEnum
        REGISTRAZIONE
    End Enum

    Public ReadOnly Property Debug() As Boolean
        Get
            Return bDebug
        End Get
    End Property

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, strTabella As String, bFiller1 As Boolean, strFiller1 As String, strFiller2 As String) As Boolean
        ' Swapping the default data-layer name before MyBase.Init makes the base create the
        ' BDQQREMF data layer, which the next line then treats as CLDQQREMF.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQREMF"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
        oCldRemf = ocldBase
        oCldRemf.Init(oApp)
        ' InitExt's result is not tested, so Init returns True in every path that does not throw.
        InitExt(oCleLbmenu, False, "", "")
        ' Must come after InitExt because it writes oLog.LogTableName, and oLog is created there.
        LeggiRegistro()
        Return True
    End Function

    Public Overridable Function InitExt(ByRef oCleLbmenu As Object, bFiller1 As Boolean, strFiller1 As String, strFiller2 As String) As Boolean
        Dim errore As String
        Dim oEntity As Object
        Try
            errore = ""
            oEntity = Nothing
            ' Loads the prima-nota entity by name from the server/net folders; on failure the
            ' loader's text is shown between pipe signs and no further entity is created.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQREMF", "BECGPRIN", oEntity, errore, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128490899411166000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & errore & "|"))
                Return False
            End If
            oClePrin = oEntity
            ' The handler is attached before oClePrin.Init, so events raised during that Init also
            ' reach GestisciEventiEntityPrin.
            AddHandler CType(oClePrin, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntityPrin

            'Istanziamo il livello di business prima nota
            If Not oClePrin.Init(oApp, oScript, oCleLbmenu, "TABPAGA", False, "", "") Then
                Return False
            End If

            ' 22/12/2021: il tracciamento delle piva non ammesse deve arrivare al LogHandler
            '--------------------------------------------------------------------------------------------------------------
            oLog = New LogHandler
            ' The log handler is initialised with the same table name and menu object as oClePrin.
            If Not oLog.Init(oApp, oScript, oCleLbmenu, "TABPAGA", False, "", "") Then
                Return False
            End If

            ' Hands the log handler this class's data layer.
            oLog.InitExt(oCldRemf)

            'Istanziamo il livello di business eFattura
            If Not IstanziaEntityBusf(oCleBusf) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            ' oLog is tested because the exception may come from a step before the log handler
            ' existed.
            If oLog IsNot Nothing Then
                oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_WAR, ex.Message, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
            End If
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Istanzia entity busines eFattura
    ''' </summary>
    ''' <param name="oCleBusf"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function IstanziaEntityBusf(ByRef oCleBusf As CLEHHBUSF) As Boolean
        Dim errore As String = ""
        Dim oEntity As Object = Nothing
        Try
            ' Removing before adding keeps the assembly-resolve handler registered at most once,
            ' however often this method runs; RemoveHandler on a handler that is not registered
            ' does nothing.
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
            ' Loads the business entity by name; failure is reported as a remote event rather than
            ' a message box, unlike InitExt.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQFAEP", "BEHHBUSF", oEntity, errore, False, "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", "ERRORE in fase di creazione Entity busf:" & vbCrLf & "|" & errore & "|"))
                Return False
            End If
            oCleBusf = CType(oEntity, CLEHHBUSF)
            ' Same remove-then-add pattern, so repeated calls do not route each event to
            ' GestioneEccezioniBF more than once.
            RemoveHandler CType(oCleBusf, CLE__BASN).RemoteEvent, AddressOf GestioneEccezioniBF
            AddHandler CType(oCleBusf, CLE__BASN).RemoteEvent, AddressOf GestioneEccezioniBF

            ' Unlike oClePrin, this entity is initialised with the base's oCleComm and
            ' strNomeTabella.
            If Not oCleBusf.Init(oApp, oScript, oCleComm, strNomeTabella, False, "", "") Then

                Return False
            End If
            ' Gives the business entity a back-reference to this object.
            oCleBusf.Entity = Me
            Return True
        Catch ex As Exception
            ' After an exception the function falls through and returns False.
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Routes events from the e-invoice entity: yes/no questions are answered by the user, one
    ''' event type is consumed here, and everything else is passed on through this object's
    ''' RemoteEvent.
    ''' </summary>
    Public Overridable Sub GestioneEccezioniBF(sender As Object, ByRef e As NTSEventArgs)
        Select Case e.TipoEvento
            Case "MSG_NOYES", "MSG_YESNO"
                ' The dialog defaults to Yes; any answer other than Yes is returned as "NO".
                If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = Windows.Forms.DialogResult.Yes Then
                    e.RetValue = "YES"
                Else
                    e.RetValue = "NO"
                End If
            Case "IstanziaIntegrBF|"
                'gestione proveniente da Bank Activity Automation definita in modo specifico dal cliente 
                Exit Sub
            Case Else
                ThrowRemoteEvent(e)
        End Select
    End Sub

    Public Overridable Sub LeggiRegistro()
        Try
            ' The default is "0", which VB converts to False; any other numeric text, such as "1",
            ' gives True.
            bDebug = ocldBase.GetSettingBus("BNQQREMF", "Opzioni", ".", "Debug", "0", " ", "0")
            ' Both fallbacks give the same table name when the setting is missing.
            oLog.LogTableName = ocldBase.GetSettingBus("BNQQREMF", "Opzioni", ".", "LogTableName", "HHNTSPJ_FEPA_RegLog", " ", "HHNTSPJ_FEPA_RegLog")
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub ScriviRegistro()

    End Sub

    ''' <summary>
    ''' Converts posting-entity messages into log rows for the current document. An empty event type
    ''' gives an error row, while "MSG_INFO" and any other type give a warning. CRLF pairs are
    ''' removed, so "A" &amp; vbCrLf &amp; "B" is logged as "AB".
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityPrin(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                Case ""
                    If Not e.Message = "" Then
                        oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, e.Message.Replace(vbCrLf, ""), TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    End If
                Case "MSG_INFO"
                    If Not e.Message = "" Then
                        oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_WAR, e.Message.Replace(vbCrLf, ""), TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    End If
                Case Else
                    ' An empty message is dropped, except for "CALC_SCAD:", which is logged as a
                    ' fixed error saying the due dates must be recalculated.
                    If Not e.Message = "" Then
                        oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_WAR, e.Message.Replace(vbCrLf, ""), TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    Else
                        Select Case e.TipoEvento
                            Case "CALC_SCAD:"
                                oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, String.Format("Nessuna scadenza impostata, necessario ricalcolo scadenze - Tipo evento: {0}.", e.TipoEvento), TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                        End Select
                    End If
            End Select
        Catch ex As Exception
            ' Errors inside the handler are logged, not rethrown, so the posting entity's call
            ' continues.
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, GestError(ex, Me, "", oApp.InfoError), TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
        End Try
    End Sub

    ''' <summary>
    ''' Restituisce il valore di blocco cliente
    ''' </summary>
    ''' <param name="nConto"></param>
    ''' <param name="dbConn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetBloccoCliente(nConto As Integer, Optional dbConn As DbConnection = Nothing) As String
        ' "N" is the result when the account has no ANAGRA row or the lookup throws.
        GetBloccoCliente = "N"
        Dim _dttClifor As New DataTable
        Try
            ' Uses oApp.Ditta as the company and loads the account's ANAGRA row into _dttClifor;
            ' only an_blocco of the first row is read.
            ocldBase.ValCodiceDb(nConto.ToString, oApp.Ditta, "ANAGRA", "N", "", _dttClifor, "", "", "", dbConn)
            If _dttClifor.Rows.Count > 0 Then
                GetBloccoCliente = _dttClifor.Rows(0)("an_blocco").ToString
            End If
        Catch ex As Exception
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, GestError(ex, Me, "", oApp.InfoError), TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
        End Try
    End Function

    ''' <summary>
    ''' Torna la descrizione del codice passato in input alla tabella passata in input
    ''' </summary>
    ''' <param name="Codice">codice input da utilizzare come filtro in tabella</param>
    ''' <param name="TipoCod"></param>
    ''' <param name="NomeTab"></param>
    ''' <param name="Filter1"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ValCodiceDB(Codice As String, TipoCod As String, NomeTab As String, Optional Filter1 As String = "") As String
        ' The result starts empty and is passed as the description output of the data-layer
        ' lookup, which here uses strDittaCorrente as the company.
        ValCodiceDB = String.Empty

        Try

            If Not ocldBase.ValCodiceDb(Codice, strDittaCorrente, NomeTab, TipoCod, ValCodiceDB, Nothing, Filter1, "", "") Then
                ' A missing code is reported as a remote event; the function still returns
                ' normally.
                ThrowRemoteEvent(New NTSEventArgs("", "Codice inesistente!"))
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Sub AbilitaDebug()
        Try
            ' Changes only the in-memory flag; nothing is written to the settings.
            bDebug = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub DisabilitaDebug()
        Try
            bDebug = False
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Sblocca lo stato Busy della procedura in tabella HHNTSPJ_JOBS
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UnlockProcedure(TipoProcedura As TipoOperazioneEnum)
        Try
            ' Clears the busy state under the procedure's enum name; without a log handler nothing
            ' happens.
            If oLog IsNot Nothing Then
                oLog.UnlockExec(Nothing, TipoProcedura.ToString, True)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub GetBusinessUsers(ByRef dttUsers As DataTable)
        Try
            ' Fills the caller's table through the data layer.
            oCldRemf.GetBusinessUsers(dttUsers)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub PutLog(strTipo As String, strMessaggio As String)
        Try
            ' Messages are discarded silently when there is no log handler.
            If oLog Is Nothing Then Exit Sub
            Dim nTipo As LogHandler.LogTypeEnum
            ' Only "INF", "ERR" and "WAR" are mapped; any other code leaves nTipo at the enum's
            ' zero value.
            Select Case strTipo
                Case "INF" : nTipo = LogHandler.LogTypeEnum.LOGMSG_INF
                Case "ERR" : nTipo = LogHandler.LogTypeEnum.LOGMSG_ERR
                Case "WAR" : nTipo = LogHandler.LogTypeEnum.LOGMSG_WAR
            End Select
            ' Unlike the internal log calls, the operation tag here is empty.
            oLog.PutLog(nTipo, strMessaggio, "", _currentDoc)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub GetLogTable(ByRef dttLogTable As DataTable)
        Try
            If oLog Is Nothing Then Exit Sub
            ' Returns whatever table the log handler holds at this moment.
            dttLogTable = oLog.LogTable
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub ResetLogTable(ByRef dttLogTable As DataTable)
        Try
            If oLog Is Nothing Then Exit Sub
            ' The reset runs first, so the caller receives the table as it is after the reset.
            oLog.ResetLogTable()
            dttLogTable = oLog.LogTable
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Richiede il caricamento storico log
    ''' </summary>
    ''' <param name="dtDaData"></param>
    ''' <param name="strDaOra"></param>
    ''' <param name="dtAData"></param>
    ''' <param name="strAOra"></param>
    ''' <param name="strUtente"></param>
    ''' <param name="strRiferimenti"></param>
    ''' <param name="bOptimisticSearch"></param>
    ''' <remarks></remarks>
    Public Overridable Sub CaricaStoricoLog(dtDaData As Date, strDaOra As String, dtAData As Date, strAOra As String, Optional strUtente As String = "", Optional strRiferimenti As String = "", Optional bOptimisticSearch As Boolean = False)
        Try
            ' Passes the date/time range and filters to the log handler unchanged.
            oLog.CaricaStoricoLog(dtDaData, strDaOra, dtAData, strAOra, strUtente, strRiferimenti, bOptimisticSearch)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Elabora la registrazione in contabilità per Fatture Monofirma
    ''' </summary>
    ''' <param name="dttDocs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function Elabora(dttDocs As DataTable) As Boolean
        ' Per-document failures are logged inside CreaRegContab and do not make this False. False
        ' comes back only when CreaRegContab stops the run or hits an exception.
        Dim blnReturn As Boolean = True
        Try
            ' Posts into the company currently selected on the base class.
            blnReturn = CreaRegContab(Me.strDittaCorrente, dttDocs)
        Catch ex As Exception
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, GestError(ex, Me, "", oApp.InfoError), TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
        End Try
        Return blnReturn
    End Function

    ''' <summary>
    ''' Crea la registrazione in contabilità per i documenti selezionati
    ''' </summary>
    ''' <param name="strDitta"></param>
    ''' <param name="dttDocs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CreaRegContab(strDitta As String, dttDocs As DataTable) As Boolean
        '_______________________________Dichiarazioni_________________________________________________________________________
        Dim bRet As Boolean
        ' For each row with xx_sel = 'S', it checks the row, builds the model, checks for
        ' duplicates and then fills and saves a new registration. A problem in one document logs
        ' an error and moves on to the next document. A failure in environment setup, the company
        ' read or opening the registration returns False at once and leaves later rows
        ' unprocessed.
        Dim dsRet As New DataSet

        ' Overwritten for each document with the registration date as dd/MM/yyyy text; that text
        ' opens the registration and is parsed back into sc_datreg.
        Dim dataFattura As String = "01/01/1900"
        Dim dtDataRegistrazione As Date
        Dim strMsgErrore As String = ""
        Dim progrPartita As Integer = 0
        Dim conto As Integer = 0
        Dim annoPartita As Integer = 0
        Dim serieDocumento As String = ""
        Dim numeroDocBus As Integer = 0
        Dim dttServizi As New DataTable
        Dim oGroupByNotaAgg As New CLEGROUPBY
        Dim dsDocs As New DataSet
        Dim numreg As Integer = 0
        Dim prot As Integer = 0

        '______________________________________________________________________________________

        Dim _dataReg As Date

        Try
            'NOTE : strDitta = ditta.	dttDocs : DataTable contenente i dati del record selezionato per la generazione.    

            For Each drRigaDettaglio As DataRow In dttDocs.Select("xx_sel = 'S'")
                ' Set first, so every log row for this pass, including ones from posting-entity
                ' events, names this document.
                _currentDoc = drRigaDettaglio("ie_numDoc").ToString
                ' Rows already posted, or with no automatic model, are logged as errors and
                ' skipped.
                If drRigaDettaglio("xx_registrata").ToString = "S" Then
                    oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, "Documento non registrabile in quanto già registrato in contabilità.", TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    Continue For
                End If
                If drRigaDettaglio("xx_regauto").ToString = "N" Then
                    oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, "Documento non registrabile in quanto non associato ad un modello di registrazione automatica.", TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    Continue For
                End If

                Dim dTotImponib As Decimal = 0
                Dim dTotIVA As Decimal = 0
                Dim modelloPrimaNota As FAEP_ModelloRegistrazionePrimaNota = Nothing
                Dim strCompatibilitaDataReg As String = String.Empty

                ' An empty ie_datreg, or a year of 0 or 1900, counts as no date. In that case
                ' oCleBusf derives the date from the accounting model code and may return a
                ' message instead. For example, "01/01/1900" has year 1900, so the date is
                ' derived.
                If String.IsNullOrEmpty(drRigaDettaglio("ie_datreg").ToString) OrElse NTSCDate(drRigaDettaglio("ie_datreg")).Year = 0 OrElse NTSCDate(drRigaDettaglio("ie_datreg")).Year = 1900 Then
                    dtDataRegistrazione = oCleBusf.PrimaNota_GetDataReg(drRigaDettaglio("ie_datreg").ToString, NTSCInt(drRigaDettaglio("ie_codModelloContabile")), strCompatibilitaDataReg)
                Else
                    dtDataRegistrazione = NTSCDate(drRigaDettaglio("ie_datreg"))
                End If
                ' The message can only be set on the derived-date path; when it is set, this
                ' document is skipped.
                If Not String.IsNullOrEmpty(strCompatibilitaDataReg) Then
                    oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strCompatibilitaDataReg, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    Continue For
                End If

                ' Read from the row only for the duplicate check and its message; it is replaced
                ' by the new registration's number once the registration is open.
                numreg = NTSCInt(drRigaDettaglio("ie_numreg"))

                dataFattura = dtDataRegistrazione.ToString("dd/MM/yyyy")

                ' The setting is read for each document; any non-zero value sets the flag passed
                ' to the model builder.
                Dim bLoadPrincFromPagc As Boolean = NTSCInt(ocldBase.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "PartitaFattureDaDatdoc", "0", " ", "0")) <> 0

                ' A failed build returns its text through strCompatibilitaDataReg. A model with
                ' warnings is skipped just like one with errors, and both texts are logged
                ' together.
                If Not oCleBusf.PrimaNota_CompilaModelloRegistrazione(NTSCInt(drRigaDettaglio("ie_codModelloContabile")), dtDataRegistrazione, bLoadPrincFromPagc, drRigaDettaglio, modelloPrimaNota, strCompatibilitaDataReg) Then
                    oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strCompatibilitaDataReg, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    Continue For
                ElseIf modelloPrimaNota.HasErrors Or modelloPrimaNota.HasWarnings Then
                    oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, modelloPrimaNota.ErrorString & modelloPrimaNota.WarningString, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    Continue For
                End If

                conto = modelloPrimaNota.Conto
                serieDocumento = modelloPrimaNota.SerieDocumento
                numeroDocBus = modelloPrimaNota.NumeroDocBus
                _dataReg = modelloPrimaNota.DataDocumento

                ' The partita year for the duplicate check comes from the document date; the
                ' PRINOT and SCADEN rows below use DataPartita.Year.
                annoPartita = _dataReg.Year

                ' The model's causale goes to BE_NuovaRegistrazione and to the duplicate check.
                Dim intProt As Integer = modelloPrimaNota.Causale

                'Controlli per verificare che non ci siano registrazioni in PRINOT già presenti su BUSINESS
                If Not oCldRemf.ControllaPartitaInBusiness(strDittaCorrente, conto, annoPartita, serieDocumento, numeroDocBus, intProt, numreg, dtDataRegistrazione) Then
                    strMsgErrore = "ERRORE!Registrazione: n° " & numreg & " del " & dtDataRegistrazione.ToString("dd/MM/yyyy") & " già inserita. Conto: " & conto & " - Partita Serie: '" & serieDocumento & "' - Partita numero: " & numeroDocBus
                    oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strMsgErrore, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    Continue For
                End If

                'Abbiamo tutto ciò che serve per fare la registrazione...iniziamo: preparazione ambiente
                If Not BE_PreparaAmbiente() Then
                    Return False
                End If

                'Lettura tabanaz per datretr
                Dim dttTabAnaz As New DataTable
                ' TABANAZ is read again for every document. On failure the run stops, and the
                ' posting entity is kept for later calls.
                If Not ocldBase.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttTabAnaz, "", "", "") Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128244110439910996, "ERRORE in fase di lettura ditta:" & vbCrLf & "|" & strDitta)))
                    Return False
                End If

                ' True when the registration year is before the company's current fiscal year; for
                ' example, tb_escomp N with a registration in year N-1 selects the previous-year
                ' window.
                Dim bEsCompPrec As Boolean = dtDataRegistrazione.Year < NTSCInt(dttTabAnaz.Rows(0)("tb_escomp"))


                'Inizializza una nuova registrazione
                If Not BE_NuovaRegistrazione(bEsCompPrec, dataFattura, False, intProt, _dataReg.ToString, serieDocumento, numeroDocBus, modelloPrimaNota.DescrizioneAggiuntivaReg, conto, modelloPrimaNota.TotaleDocumento, modelloPrimaNota.DataPartita) Then
                    Return False
                End If

                ' Once the registration is open, oClePrin supplies the real registration and
                ' protocol numbers used in messages, PRIANA rows and SCADEN rows.
                numreg = oClePrin.lNumeroReg
                prot = oClePrin.NUMPRO1_DOCUMENTO

                'Iva
                '_______________________
                For Each riga As FAEP_ModelloIva In modelloPrimaNota.CodiciIva.Values
                    Dim codIva As String = ""
                    Dim aggRigaIva As Boolean = False

                    If riga.Aliquota <> 0 And riga.Importo <> 0 Then
                        codIva = riga.Codice.ToString
                        dTotImponib = riga.Imponibile
                        dTotIVA = riga.Importo
                        aggRigaIva = True

                    ElseIf riga.Aliquota = 0 And riga.Imponibile <> 0 Then
                        codIva = riga.Codice.ToString
                        dTotImponib = riga.Imponibile
                        dTotIVA = 0
                        aggRigaIva = True

                    End If

                    If aggRigaIva AndAlso Not BE_AggiungiRigaIva(NTSCInt(codIva), dTotImponib, dTotIVA, riga.FlCee) Then
                        strMsgErrore = "ERRORE:BE_AggiungiRigaiva: n° " & numreg & " - Conto: " & conto & " - Partita Serie: '" & serieDocumento & "' - Partita numero: " & numeroDocBus
                        oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strMsgErrore, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                        ' Continue For here moves on to the next VAT row; the registration is
                        ' still completed and saved.
                        Continue For
                    End If

                Next

                'Contropartite
                '_______________________
                For Each riga As FAEP_ModelloContropartita In modelloPrimaNota.CodiciControp

                    Dim importoControp As Decimal
                    If modelloPrimaNota.TipoDocBus = "N" Then
                        importoControp = -riga.Importo
                    Else
                        importoControp = riga.Importo
                    End If

                    Dim _strDareAvere As String
                    ' Analytic rows take the side opposite the supplier/customer account sign: "A"
                    ' gives "D", and anything else gives "A".
                    If oClePrin.strSegnoContoCf = "A" Then
                        _strDareAvere = "D"
                    Else
                        _strDareAvere = "A"
                    End If


                    ' The model's counterpart code becomes the line account and the
                    ' supplier/customer account becomes its counterpart. The line amount is
                    ' riga.Importo, and the description is left empty.
                    If Not BE_AggiungiRigaControp(riga.Codice, conto, importoControp, riga.Importo, riga.InizioPeriodo, riga.FinePeriodo, modelloPrimaNota.DataPartita.Year, modelloPrimaNota.SeriePartita, modelloPrimaNota.NumeroPartita, modelloPrimaNota.DataDocumento, modelloPrimaNota.SerieDocumento, modelloPrimaNota.NumeroDocBus.ToString, "") Then
                        strMsgErrore = "ERRORE:BE_AggiungiRigacontrop: n° " & numreg & " - Conto: " & conto & " - Partita Serie: '" & serieDocumento & "' - Partita numero: " & numeroDocBus
                        oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strMsgErrore, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                        ' Continue For skips only this counterpart line; the document is still
                        ' saved.
                        Continue For
                    Else

                        ' Both columns are added together the first time, which relies on neither
                        ' being present yet. Their values always go to PRINOT row 0, not to the
                        ' line just added.
                        If Not dsSharedPrin.Tables("PRINOT").Columns.Contains("xx_nomeFattElettrPass") Then
                            dsSharedPrin.Tables("PRINOT").Columns.Add("xx_nomeFattElettrPass", GetType(String))
                            dsSharedPrin.Tables("PRINOT").Columns.Add("xx_idSdiFattElettrPass", GetType(String))
                        End If
                        dsSharedPrin.Tables("PRINOT").Rows(0)("xx_nomeFattElettrPass") = modelloPrimaNota.NomeFattura
                        dsSharedPrin.Tables("PRINOT").Rows(0)("xx_idSdiFattElettrPass") = modelloPrimaNota.IDSdI

                        ' Accepting keeps the edited rows in the Unchanged state.
                        dsSharedPrin.Tables("PRINOT").AcceptChanges()

                        ' inizio carimento dei dati nella prinana mancanti per contosap

                        If riga.FlagCA Then
                            ' Reset to -1 for each counterpart; oCleBusf.PrimaNota_NuovoProgCA
                            ' receives it for every analytic row and returns the value stored in
                            ' pa_progr.
                            Dim progrAnalitica As Integer = -1
                            Dim iRigaPrinana As Integer = NTSCInt(dsSharedPrin.Tables("PRINOT").Rows(dsSharedPrin.Tables("PRINOT").Rows.Count - 1)("pn_riga"))
                            For Each rigaCA As FAEP_RigaCA In riga.RigheCA

                                dsSharedPrin.Tables("PRIANA").Rows.Add(dsSharedPrin.Tables("PRIANA").NewRow)
                                With dsSharedPrin.Tables("PRIANA").Rows(dsSharedPrin.Tables("PRIANA").Rows.Count - 1)
                                    .Item("pa_progr") = oCleBusf.PrimaNota_NuovoProgCA(progrAnalitica)
                                    .Item("pa_escomp") = dtDataRegistrazione.Year
                                    .Item("pa_conto") = rigaCA.ContoCA
                                    .Item("pa_codcena") = rigaCA.CodCena
                                    .Item("pa_commeca") = rigaCA.Commessa
                                    .Item("pa_subcommeca") = " "
                                    .Item("pa_codcfam") = rigaCA.CodFamiglia
                                    .Item("pa_darave") = _strDareAvere
                                    .Item("pa_importo") = rigaCA.Importo
                                    .Item("pa_importoda") = rigaCA.Importo
                                    .Item("pa_origine") = "C"
                                    .Item("pa_datreg") = dtDataRegistrazione
                                    .Item("pa_numreg") = numreg
                                    .Item("pa_riga") = iRigaPrinana
                                    ' The first four characters of the analytic account; for
                                    ' example, 12345678 gives "1234". An account shorter than four
                                    ' characters makes Substring throw, which ends the run through
                                    ' the outer Catch.
                                    .Item("pa_mastro") = rigaCA.ContoCA.ToString.Substring(0, 4)
                                    .Item("pa_datini") = rigaCA.DataInizioPeriodo
                                    .Item("pa_datfin") = rigaCA.DataFinePeriodo
                                    .Item("pa_contocg") = riga.Codice
                                    .Item("pa_controp") = modelloPrimaNota.Conto
                                End With
                            Next

                            dsSharedPrin.Tables("PRIANA").AcceptChanges()
                        End If

                    End If
                Next
                'Scadenze

                Dim numRata As Integer = 1
                Dim rowScad As DataRow
                Dim dtbScaden As DataTable = dsSharedPrin.Tables("SCADEN")
                ' One SCADEN row per due date in the model. For TipoDocBus "N" the row is "D" with
                ' a positive amount; otherwise it is "A" with the amount negated. For example, a
                ' 500 instalment on an ordinary document gives "A" and -500, while sc_importoda
                ' always keeps 500.
                For Each riga As FAEP_Scadenza In modelloPrimaNota.Scadenze

                    rowScad = dtbScaden.NewRow

                    Dim DARAVE As String
                    Dim IMPORTO As Decimal
                    If modelloPrimaNota.TipoDocBus = "N" Then
                        DARAVE = "D"
                        IMPORTO = riga.Importo
                    Else
                        DARAVE = "A"
                        IMPORTO = -riga.Importo
                    End If

                    rowScad("codditt") = strDittaCorrente
                    rowScad("sc_conto") = modelloPrimaNota.Conto
                    rowScad("sc_datdoc") = modelloPrimaNota.DataDocumento
                    rowScad("sc_alfdoc") = modelloPrimaNota.SerieDocumento
                    rowScad("sc_numdoc") = modelloPrimaNota.NumeroDocBus
                    rowScad("sc_annpar") = modelloPrimaNota.DataPartita.Year
                    rowScad("sc_alfpar") = modelloPrimaNota.SeriePartita
                    rowScad("sc_numpar") = modelloPrimaNota.NumeroPartita
                    ' Protocol number taken from the registration just opened, not from the model.
                    rowScad("sc_numprot") = prot
                    rowScad("sc_datsca") = riga.Data
                    rowScad("sc_numRata") = numRata
                    rowScad("sc_causale") = modelloPrimaNota.Causale
                    rowScad("sc_darave") = DARAVE
                    rowScad("sc_importo") = IMPORTO
                    rowScad("sc_importoda") = riga.Importo
                    rowScad("sc_impfat") = modelloPrimaNota.TotaleDocumento
                    ' Parses back the dd/MM/yyyy text built from the registration date.
                    rowScad("sc_datreg") = NTSCDate(dataFattura)
                    rowScad("sc_numreg") = numreg
                    rowScad("sc_ultagg") = DateTime.Now
                    rowScad("sc_datscadorig") = riga.Data
                    rowScad("sc_dtprevip") = riga.Data
                    rowScad("sc_codpaga") = riga.CodicePagamento
                    rowScad("sc_tippaga") = riga.TipoPagamento
                    rowScad("sc_codstpg") = riga.SottotipoPagamento
                    rowScad("sc_salcon") = " "
                    rowScad("sc_prefiban") = riga.Iban_Pref
                    rowScad("sc_cin") = riga.Iban_Cin
                    rowScad("sc_abi") = NTSCInt(riga.Iban_Abi)
                    rowScad("sc_cab") = NTSCInt(riga.Iban_Cab)
                    rowScad("sc_numcc") = riga.Iban_Conto
                    rowScad("sc_banc1") = riga.BancaDescr1
                    rowScad("sc_banc2") = riga.BancaDescr2
                    rowScad("sc_insolu") = "N"
                    rowScad("sc_flsta") = "N"
                    rowScad("sc_fldis") = "N"
                    rowScad("sc_flsaldato") = "N"
                    rowScad("sc_integr") = "N"
                    If dtbScaden.Columns.Contains("py_contoest") Then 'Lo mando sempre a zero visto che il conto estero è presente solo sui doc di vendita
                        rowScad("py_contoest") = 0
                    End If

                    dtbScaden.Rows.Add(rowScad)

                    ' The whole dataset is accepted after each instalment row, keeping every table
                    ' Unchanged.
                    dsSharedPrin.AcceptChanges()

                    numRata += 1
                Next

                'Salva registrazione
                If Not BE_SalvaRegistrazione() Then
                    strMsgErrore = "ERRORE:BE_SalvaRegistrazione: n° " & numreg & " - Conto: " & conto & " - Partita Serie: '" & serieDocumento & "' - Partita numero: " & numeroDocBus
                    oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, strMsgErrore, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                    Continue For
                Else
                    strMsgErrore = "Registrazione effettuata: n° " & numreg & " del " & dataFattura & " - Conto: " & conto & " - Partita Serie: '" & serieDocumento & "' - Partita numero: " & numeroDocBus
                    oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_INF, strMsgErrore, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
                End If


            Next

            ' True even when every selected row was skipped or failed to save; the log is where
            ' those outcomes are recorded.
            bRet = True
        Catch ex As Exception
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, GestError(ex, Me, "", oApp.InfoError), TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
            bRet = False
        End Try

        Return bRet

    End Function

    Public Overridable Function BE_PreparaAmbiente() As Boolean
        Dim dttDitta As New DataTable

        Try
            ' A new dataset for each document, so no rows from the previous registration remain;
            ' Apri fills it later.
            dsSharedPrin = New DataSet()


            'Carichiamo i settaggi modulari e la dttDitta di default
            If Not oClePrin.LeggiDatiDitta(strDittaCorrente, dttDitta) Then
                Return False
            End If

            ' Tests bit 128 of the company module mask; for example, 130 And 128 = 128 gives True,
            ' while 127 gives False.
            oClePrin.bModCI = (ModuliDittaDitt(strDittaCorrente) And 128) <> 0

            Return True
        Catch ex As Exception
            ' The exception is logged and the function returns False.
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
        End Try
    End Function


    Public Overridable Function BE_NuovaRegistrazione(bEscompPrec As Boolean, strDatregNew As String, bIntegrativa As Boolean, nCausaleNew As Integer, strDatdocNew As String, strAlfodcNew As String, lNumdocNew As Integer, strDescrSTD As String, lIVAContoCF As Integer, dIVATotdoc As Decimal, dtDataPartita As DateTime) As Boolean
        ' Opens a new registration in oClePrin and sets its header through the entity's validated
        ' setters in a fixed order: causale, VAT registers and protocols, numbering, series and
        ' number, document date, account and total. Any refusal returns False; an exception is
        ' logged and also returns False. The variable window is reused as the fiscal year, then as
        ' a loop index, then as a document number.
        Dim window As Integer = 0
        Dim bError As Boolean = False
        Dim strErr As String = ""
        Dim nProtocollo1 As Integer = 0, nProtocollo2 As Integer = 0
        Dim lProg As Integer = 0
        Dim bLoadPrincFromPagc As Boolean = False

        Try

            ' No date or no positive causale gives False without a log row.
            If strDatregNew = "" Or nCausaleNew <= 0 Then
                Return False
            End If

            With oClePrin
                .strPnint = "N" 'Pulizia forzata
                If bIntegrativa Then .strPnint = "S"

                ' The fiscal-year window is the current year (tb_escomp), or the previous one
                ' (tb_escompp) when bEscompPrec is True; it is passed to Apri.
                window = NTSCInt(.dttDitta.Rows(0).Item("tb_escomp"))
                If bEscompPrec Then window = NTSCInt(.dttDitta.Rows(0).Item("tb_escompp"))
                nCodPagaFrom = 0
                nCodBancFrom = 0

                ' ResetVar runs first, and the header fields are then cleared explicitly; series
                ' fields use a blank rather than an empty string.
                .ResetVar()
                .SERIE_DOCUMENTO = " " 'maxlength 4
                .NUMERO_DOCUMENTO = 0
                .DATA_DOCUMENTO = ""
                .DESCRIZIONE_DOCUMENTO = ""
                .VALUTA_DOCUMENTO = 0
                .CAMBIO_DOCUMENTO = 0
                .ANNO_PARTITA_DOCUMENTO = 0
                .CODCCOS_DOCUMENTO = 0
                .SERIE_PARTITA_DOCUMENTO = " " 'maxlength 4
                .NUMERO_PARTITA_DOCUMENTO = 0
                .CONTOCF_DOCUMENTO = 0
                .TOTALE_DOCUMENTO = 0
                .TOTALE_DOCUMENTO_VAL = 0

                .nMaxRiga = 0

                'Carica il default della data di competenza ed iva in base a parametrizzazione BSCGPRIN
                If ocldBase.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "DataPlafondProposta", "D", " ", "D") = "D" Then
                    If strDatdocNew <> "" Then
                        .strDtcomplaf = strDatdocNew
                    Else
                        .strDtcomplaf = strDatregNew
                    End If
                Else
                    .strDtcomplaf = strDatregNew
                End If
                .strDtcomiva = strDatregNew
                '2) carico numero registrazione e lo metto nella riga 0
                .lNumeroReg = 0

                'Verificare la correttezza delle funzioni utilizzate per le registrazioni collegate a PAGC
                bRegistrazioneCollegataAPagcomp = False
                bRegistrazioneCollegataAPrincpag = False

                ' Opens the registration into dsSharedPrin with number 0 and "P" or "C" for the
                ' previous or current year. The local bLoadPrincFromPagc is always False here.
                ' After this call CreaRegContab reads lNumeroReg.
                If Not oClePrin.Apri(strDatregNew, .lNumeroReg, True, ModuliDittaDitt(Me.strDittaCorrente), ModuliExtDittaDitt(Me.strDittaCorrente), IIf(bEscompPrec, "P", "C").ToString, dsSharedPrin, bLoadPrincFromPagc, window, ModuliSupDittaDitt(strDittaCorrente)) Then
                    Return False
                End If

                dsSharedPrin.AcceptChanges()

                'Compilazione iva e documento
                .DESCRIZIONE_DOCUMENTO = strDescrSTD
                ' The partita year is validated before the causale, and a refused causale stops
                ' here.
                .edAnnpar_Validated(dtDataPartita.Year)
                If Not .edCausale_Validated(nCausaleNew, strErr) Then
                    Return False
                End If

                ' A VAT causale needs a supplier/customer account.
                If .bRegistrazIva AndAlso lIVAContoCF = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131352560716356524, "Con questa funzione, se si imposta una causale IVA è obbligatorio indicare il cliente/fornitore intestatario del documento")))
                    Return False
                End If
                ' bError from the register check decides whether protocol 1 is computed; protocol
                ' 2 is computed only when a second register is set.
                If Not .edRegiva1_Validated(.REGIVA1_DOCUMENTO, NTSCDate(strDatregNew).Year, "", bError, False) Then
                    Return False
                End If

                .edAlfpro1_Validated(.strSerieProt1)
                If Not bError Then
                    nProtocollo1 = .RitornaNumPro(.strTregiva1, .strSerieProt1, .REGIVA1_DOCUMENTO, 1)
                    .edNumpro1_Validated(nProtocollo1, 0)
                    .bForzaProt1 = False
                End If

                If Not .edRegiva2_Validated(.REGIVA2_DOCUMENTO, NTSCDate(strDatregNew).Year, "", bError, False) Then
                    Return False
                End If

                .edAlfpro2_Validated(.strSerieProt2)
                If Not bError And .REGIVA2_DOCUMENTO <> 0 Then
                    nProtocollo2 = .RitornaNumPro(.strTregiva2, .strSerieProt2, .REGIVA2_DOCUMENTO, 2)
                    .edNumpro2_Validated(nProtocollo2, 0)
                    .bForzaProt2 = False
                End If

                'Valida causale contabile
                If NTSCStr(.dttTabcauc.Rows(0).Item("tb_seqobb")) = "S" Then
                    'Le causali non devono essere a sequenza obbligata
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131352560716356523, "Con questa funzione è possibile utilizzare solo causali senza spunta su 'Sequenza obbligata'")))
                    Return False
                End If

                'Valida causale contabile
                lProg = 0
                If .bRegistrazIva Then lProg = 1

                For window = lProg To 199
                    dsSharedPrin.Tables("CAUCSET").Rows(window).Item("cs_riga") = 0
                Next
                dsSharedPrin.Tables("CAUCSET").AcceptChanges()

                ' The loop has already zeroed row 1, so the test turns on row 0: a VAT causale
                ' must keep a preset there.
                If .bRegistrazIva AndAlso (NTSCInt(dsSharedPrin.Tables("CAUCSET").Rows(0).Item("cs_riga")) = 0 Or NTSCInt(dsSharedPrin.Tables("CAUCSET").Rows(1).Item("cs_riga")) <> 0) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131352560716356522, "Con questa funzione è possibile utilizzare solo causali senza preimpostazioni contropartite, oppure con una sola preimpostazione per i documenti IVA")))
                    Return False
                End If

                'Compilazione numeratore
                If ((.strTregiva1 = "V" Or .strTregiva1 = "C") And .strTregiva2 = " ") Or (.strTregiva1 = "A" And (.strTregiva2 = "V" Or .strTregiva2 = "C")) Then
                    ' An ArgumentException, such as from a missing tb_seriedocem column, is
                    ' absorbed and leaves the blank series; any other error is rethrown.
                    Try
                        .SERIE_DOCUMENTO = NTSCStr(.dttTabcauc.Rows(0).Item("tb_seriedocem")).ToUpper
                    Catch exArg As ArgumentException
                    Catch exGen As Exception
                        Throw
                    End Try

                    .edAlfdoc_Validated(.SERIE_DOCUMENTO, True, .NUMPRO1_DOCUMENTO)

                    ' -1 means no number was read. When numbering is mandatory (strObbndoc "S")
                    ' and no document number is set yet, LegNuma supplies the next number for the
                    ' series and registration year.
                    window = -1
                    If .strObbndoc = "S" Then
                        If (.strTregiva1 = "S" Or .strTregiva1 = "V") And .NUMERO_DOCUMENTO = 0 Then _
                        window = NTSCInt(ocldBase.LegNuma(strDittaCorrente, "A", .SERIE_DOCUMENTO, NTSCDate(.strDatreg).Year, True))

                        If (.strTregiva2 = "S" Or .strTregiva2 = "V") And .NUMERO_DOCUMENTO = 0 Then
                            If .dTiporelProtNum2 = 1 Then _
                            window = NTSCInt(ocldBase.LegNuma(strDittaCorrente, "A", .SERIE_DOCUMENTO, NTSCDate(.strDatreg).Year, True))
                        End If
                    End If

                    ' A number that was read becomes both the document number and the partita
                    ' number.
                    If window > -1 Then
                        .edNumdoc_Validated(window, True)
                        .NUMERO_PARTITA_DOCUMENTO = window
                    End If
                    ' When a protocol is tied to the document number (relation type 1), that
                    ' protocol is moved to the document series and recalculated.
                    If .bRegistrazIva Then
                        If .dTiporelProtNum = 1 Then
                            .strSerieProt1 = .SERIE_DOCUMENTO
                            .edAlfpro1_Validated(.strSerieProt1)
                            .NUMPRO1_DOCUMENTO = .RitornaNumPro(.strTregiva1, .strSerieProt1, .REGIVA1_DOCUMENTO, 1)
                        End If
                        If .dTiporelProtNum2 = 1 Then
                            .strSerieProt2 = .SERIE_DOCUMENTO
                            .edAlfpro2_Validated(.strSerieProt2)
                            .NUMPRO2_DOCUMENTO = .RitornaNumPro(.strTregiva2, .strSerieProt2, .REGIVA2_DOCUMENTO, 2)
                        End If
                    End If
                    .SERIE_PARTITA_DOCUMENTO = .SERIE_DOCUMENTO
                    .edAlfapar_Validated(.SERIE_PARTITA_DOCUMENTO)

                    ' VAT postings get their competence date recalculated and are refused when a
                    ' VAT settlement already exists after the registration date. For example, a
                    ' registration dated on or before tb_dtulliq is refused.
                    If .bRegistrazIva Then
                        .strDtcomiva = .CalcolaDtcomiva()

                        If NTSCDate(.strDtLiquidef) > NTSCDate(strDatregNew) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128267313723292001, "Esiste una liquidazione IVA successiva passata su F24")))
                            Return False
                        End If
                        If NTSCDate(strDatregNew) <= NTSCDate(.dttDitta.Rows(0).Item("tb_dtulliq")) Or NTSCDate(strDatregNew) <= NTSCDate(.dttDitta.Rows(0).Item("tb_dtulliqtri")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128267313723292002, "Esiste una liquidazione IVA successiva stampata in definitivo")))
                            Return False
                        End If
                    Else
                        'se registrazione non IVA allora va fatto solo su protocollo 1
                        'e quindi rischiare di forzarlo su protocollo 2 solo se esiste una rfaccertazione iva
                        .strTregiva1 = " "
                        .REGIVA1_DOCUMENTO = 0
                        .NUMPRO1_DOCUMENTO = 0
                        .strSerieProt1 = " "

                        .strTregiva2 = " "
                        .REGIVA2_DOCUMENTO = 0
                        .NUMPRO2_DOCUMENTO = 0
                        .strSerieProt2 = " "

                    End If

                    ' Causali with tb_tipmov "E" never use automatic double VAT; others take the
                    ' entity's standard setting.
                    If .dttTabcauc.Rows(0).Item("tb_tipmov").ToString = "E" Then
                        .bAutoDoubleIva = False
                    Else
                        .bAutoDoubleIva = .bAutoDoubleIvaSTD
                    End If

                    .SERIE_PARTITA_DOCUMENTO = .SERIE_DOCUMENTO

                    ' The caller's number replaces any number read from the numbering above.
                    .NUMERO_DOCUMENTO = lNumdocNew

                End If

                ' A series from the caller overrides the one from the causale for both the
                ' document and the partita.
                If strAlfodcNew <> "" Then
                    .edAlfdoc_Validated(strAlfodcNew.ToUpper, True, .NUMPRO1_DOCUMENTO)
                    .edAlfapar_Validated(strAlfodcNew.ToUpper)
                End If
                ' With 0, the number set above (read or left at 0) stays as it is.
                If lNumdocNew = 0 Then
                    'Lascio bCompAutomatica com'era
                Else
                    ' Turns off bConfnumdoc when the caller's number differs from a number already
                    ' present.
                    If .NUMERO_DOCUMENTO <> 0 And .NUMERO_DOCUMENTO <> lNumdocNew Then
                        .bConfnumdoc = False
                    End If

                    .edNumdoc_Validated(lNumdocNew, True)
                    If .NUMERO_DOCUMENTO <> 0 Then
                        .edNumpar_Validated(lNumdocNew)
                    End If

                    ' Protocols tied to the document number follow the number just set.
                    If .dTiporelProtNum = 1 Then
                        .edNumpro1_Validated(.NUMERO_DOCUMENTO, .NUMPRO1_DOCUMENTO)
                    End If
                    If .dTiporelProtNum2 = 1 Then
                        .edNumpro2_Validated(.NUMERO_DOCUMENTO, .NUMPRO2_DOCUMENTO)
                    End If
                End If

                'Compilazione valuta e data
                If strDatdocNew <> "" Then
                    .edDatdoc_Validated(strDatdocNew, True)
                End If

                'Compilazione del CF
                If lIVAContoCF <> 0 Then
                    If Not .edConto_Validated(lIVAContoCF.ToString, "", "", nCodPagaFrom, nCodBancFrom) Then
                        Return False
                    End If
                End If

                'Compilazione importo totale fattura/doc
                If dIVATotdoc <> 0 Then
                    If Not .edTotdoc_Validated(dIVATotdoc) Then
                        Return False
                    End If
                End If

            End With

            Return True

        Catch ex As Exception
            ' The exception is logged for the current document and the function returns False.
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
        End Try

    End Function

    ''' <summary>
    ''' Aggiunge una riga IVA alla registrazione corrente
    ''' </summary>
    ''' <param name="nCodiva"></param>
    ''' <param name="dImponib"></param>
    ''' <param name="dImposta"></param>
    ''' <param name="strFlCee"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function BE_AggiungiRigaIva(nCodiva As Integer, dImponib As Decimal, dImposta As Decimal, strFlCee As String) As Boolean
        ' Appends one MOVIVA row setting only code, taxable amount, tax and the CEE flag;
        ' AcceptChanges leaves it Unchanged. An exception gives False.
        Try
            dsSharedPrin.Tables("MOVIVA").Rows.Add(dsSharedPrin.Tables("MOVIVA").NewRow)
            With dsSharedPrin.Tables("MOVIVA").Rows(dsSharedPrin.Tables("MOVIVA").Rows.Count - 1)
                .Item("mi_codiva") = nCodiva
                .Item("mi_imponib") = dImponib
                .Item("mi_importo") = dImposta
                .Item("mi_flcee") = strFlCee
            End With
            dsSharedPrin.Tables("MOVIVA").AcceptChanges()
            Return True
        Catch ex As Exception
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
        End Try
    End Function

    Public Overridable Function BE_AggiungiRigaControp(lConto As Integer, lControp As Integer, dImporto As Decimal, dImportoDA As Decimal, dtInizioPeriodo As Date, dtFinePeriodo As Date, nAnnpar As Integer, strAlfpar As String, strNumpar As String, dtDatdoc As Date, strAlfdoc As String, strNumdoc As String, strDescr As String) As Boolean
        Try
            ' Appends a PRINOT line on the side opposite the supplier/customer account sign, with
            ' the amount from dImportoDA. For example, sign "A" and amount 100 give "D", dare 100
            ' and avere 0. pn_descr is written only when a description is given.
            dsSharedPrin.Tables("PRINOT").Rows.Add(dsSharedPrin.Tables("PRINOT").NewRow)
            With dsSharedPrin.Tables("PRINOT").Rows(dsSharedPrin.Tables("PRINOT").Rows.Count - 1)
                .Item("pn_conto") = lConto
                .Item("pn_controp") = lControp
                .Item("pn_annpar") = nAnnpar
                .Item("pn_alfpar") = strAlfpar
                .Item("pn_numpar") = strNumpar
                .Item("pn_datdoc") = dtDatdoc
                .Item("pn_alfdoc") = strAlfdoc
                .Item("pn_numdoc") = strNumdoc

                If oClePrin.strSegnoContoCf = "A" Then
                    .Item("pn_darave") = "D"
                    .Item("pn_dare") = dImportoDA
                    .Item("pn_avere") = 0
                Else
                    .Item("pn_darave") = "A"
                    .Item("pn_dare") = 0
                    .Item("pn_avere") = dImportoDA
                End If

                If strDescr <> "" Then
                    .Item("pn_descr") = strDescr
                End If

                .Item("pn_datini") = dtInizioPeriodo
                .Item("pn_datfin") = dtFinePeriodo

            End With

            ' Accepting keeps the new line Unchanged.
            dsSharedPrin.Tables("PRINOT").AcceptChanges()
            Return True
        Catch ex As Exception
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
        End Try
    End Function

    Public Overridable Function BE_AggiungiRigaNote(dtDatReg As Date, lNumReg As Integer, strNumDocExt As String) As Boolean
        Try

            ' Only acts when PNNOTE has py_numdocex; otherwise it returns True without changes.
            If dsSharedPrin.Tables("PNNOTE").Columns.Contains("py_numdocex") Then              ' controllo sulla colonna py_numdocex
                ' Creates the single notes row only when the table is empty, with blank notes and
                ' no external number.
                If dsSharedPrin.Tables("PNNOTE").Rows.Count = 0 Then
                    dsSharedPrin.Tables("PNNOTE").Rows.Add(dsSharedPrin.Tables("PNNOTE").NewRow)
                    With dsSharedPrin.Tables("PNNOTE").Rows(dsSharedPrin.Tables("PNNOTE").Rows.Count - 1)
                        .Item("codditt") = strDittaCorrente
                        .Item("py_datreg") = dtDatReg
                        .Item("py_numreg") = lNumReg
                        .Item("py_note_1") = ""
                        .Item("py_note_2") = ""
                        .Item("py_note_3") = ""
                        .Item("py_note_4") = ""
                        .Item("py_note_5") = ""
                        .Item("py_note_6") = ""
                        .Item("py_note_7") = ""
                        .Item("py_note_8") = ""
                        .Item("py_numdocex") = ""
                        If oClePrin.dsShared.Tables("PNNOTE").Columns.Contains("py_contoest") Then 'Lo mando sempre a zero visto che il conto estero è presente solo sui doc di vendita
                            dsSharedPrin.Tables("PNNOTE").Rows(0)("py_contoest") = 0
                        End If
                    End With
                    dsSharedPrin.Tables("PNNOTE").AcceptChanges()
                End If

                ' Writes the external number through oClePrin.dsShared, so that set's PNNOTE must
                ' already have a row 0.
                oClePrin.dsShared.Tables("PNNOTE").Rows(0)("py_numdocex") = strNumDocExt
            End If
            Return True

        Catch ex As Exception
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
        End Try
    End Function


    Public Overridable Function BE_SalvaRegistrazione() As Boolean
        Try
            ' Accepts all pending changes before the change test.
            dsSharedPrin.AcceptChanges()

            ' When the entity reports no changes, nothing is saved and True is returned, so
            ' CreaRegContab still logs the registration as done.
            If Not oClePrin.PrinIsChanged Then
                Return True
            End If

            ' The pre-save check and the save both run with "N"; a refusal from either returns
            ' False, which CreaRegContab logs as a failed save.
            If Not oClePrin.TestPresalva("N") Then
                Return False
            End If

            If Not oClePrin.Salva("N") Then
                Return False
            End If
            Return True
        Catch ex As Exception
            oLog.PutLog(LogHandler.LogTypeEnum.LOGMSG_ERR, ex.Message, TipoOperazioneEnum.REGISTRAZIONE.ToString, _currentDoc)
        End Try

    End Function

End Class
