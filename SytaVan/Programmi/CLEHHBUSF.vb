' Loads and drives an external document-management SDK from an ERP business entity. A shared
' AssemblyResolve handler, hooked in the constructor, finds the SDK assemblies in an install
' folder that it reads from the local-machine registry, and it caches each loaded assembly by
' path. Init runs the base initialisation, then creates two helper entities whose events are
' relayed to this entity's listeners. Test_BusinessFile and IstanziaOggettoSdk gate every later
' SDK use: registry activation first, then module licences, then (in
' IsModuloIntegrazioneAbilitato) company and user mapping. Errors collected by the shared SDK are
' merged into user messages by GestMessaggi and then cleared.
Imports SytaVan.CLN__STD
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports System.IO
Imports IntegrazioneSdk

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Dichiarazioni"
    ''' <summary>
    ''' Standard Win32 registry access-right flags, which can be combined with Or into the
    ''' samDesired mask of RegOpenKeyEx. The WOW64 pair selects the 32-bit or 64-bit registry view,
    ''' and &amp;H300 covers both of those bits.
    ''' </summary>
    Public Const KEY_QUERY_VALUE As Integer = &H1
    Public Const KEY_SET_VALUE As Integer = &H2
    Public Const KEY_CREATE_SUB_KEY As Integer = &H4
    Public Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Public Const KEY_NOTIFY As Integer = &H10
    Public Const KEY_CREATE_LINK As Integer = &H20
    Public Const KEY_WOW64_32KEY As Integer = &H200
    Public Const KEY_WOW64_64KEY As Integer = &H100
    Public Const KEY_WOW64_RES As Integer = &H300
    ''' <summary>
    ''' Passed to the SDK's TabellaEsistente exactly once, right after the SDK object is first
    ''' created in IstanziaOggettoSdk.
    ''' </summary>
    Public Const CRC As String = "<SDK_CRC_KEY>"

    ''' <summary>
    ''' Tri-state cache for Test_BusinessFile. While it is NON_TESTATO the registry is read again on
    ''' each call; once it is ATTIVO or NON_ATTIVO, the answer is returned without touching the
    ''' registry.
    ''' </summary>
    Public businessFileAttivo As enumBusinessFileAttivo = enumBusinessFileAttivo.NON_TESTATO
    Public bVisMsgBusFileNoMappatura As Boolean = True 'msgbox: Business file non mappato - ua, banca, sucursale, conto 
    Public bVisMsgBusFileArchAutoGiaFirmata As Boolean = True 'msgbox: il file è già firmato 
    Public bVisMsgBusFileArchAutoAssociataALotti As Boolean = True 'msgbox: il file risulta associato a uno o più lotti di firma 
    Public bStampaBarcodeDirettamenteSuCarta As Boolean = False   'Stampa del barcode direttamente sulla carta, senza la necessità che il documento venga archviato da BusinessFile
    ''' <summary>
    ''' ANDed into the activation test, so setting this False makes Test_BusinessFile report
    ''' inactive even when the registry says S.
    ''' </summary>
    Public bCollegaTestateConRighe As Boolean = True
    Public bVisualizzaDocTutteVersioniOfferteCRM As Boolean = True
    ''' <summary>
    ''' When False, the ObjIntegrazione setter ignores the value it is given, so the SDK object can
    ''' only be created by IstanziaOggettoSdk.
    ''' </summary>
    Public bIstanzaSingolaBF As Boolean = False
    Public bArchEmailSalvataggioAutomatico As Boolean = True
    Public bArchEmailNascondiFormArchiviazione As Boolean = True
    Public sAggiornaRigheOfferte = ""
    Public bVisualizzaTastoBarcodeSpecifici As Boolean = False   'barcode specifici: solo per ogni classe di trasmissione
    ''' <summary>
    ''' Backing fields for the IdArchRighePerDocNuovi, NumPreSalvataggioOffertaCRM and
    ''' RevPreSalvataggioOffertaCRM properties. They start at zero.
    ''' </summary>
    Public _idArchRighePerDocNuovi As Integer = 0
    Public _numPreSalvataggioOffertaCRM As Integer = 0
    Public _revPreSalvataggioOffertaCRM As Integer = 0
    Public bBusinessFileAttivoAll As Boolean = True



    ''' <summary>
    ''' Declare Auto lets the runtime choose the ANSI or Unicode entry point for the platform. On
    ''' success, phkResult receives the opened key handle.
    ''' </summary>
    Public Declare Auto Function RegOpenKeyEx Lib "advapi32.dll" ( _
        ByVal hKey As IntPtr, _
        ByVal lpSubKey As String, _
        ByVal ulOptions As Integer, _
        ByVal samDesired As Integer, _
        ByRef phkResult As Integer) _
        As Integer

    Public Declare Function RegCloseKey Lib "advapi32.dll" ( _
       ByVal hKey As IntPtr) _
       As Integer

    ''' <summary>
    ''' Win32 value read: lpData is a caller-sized buffer, and lpcbData goes in as the buffer size
    ''' in bytes and comes back as the bytes written. The return value is zero on success.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="RegQueryValueEx", SetLastError:=True)> _
    Public Shared Function RegQueryValueEx(ByVal hKey As IntPtr, ByVal lpValueName As _
        String, ByVal lpReserved As Integer, ByRef lpType As Integer, _
        ByVal lpData As System.Text.StringBuilder, ByRef lpcbData As _
        Integer) As Integer
    End Function

    ''' <summary>
    ''' Predefined Win32 root-key handles, used as hKey for the registry calls declared above.
    ''' </summary>
    Public Shared HKEY_LOCAL_MACHINE As New IntPtr(&H80000002)
    Public Shared HKEY_CURRENT_USER As New IntPtr(&H80000001)

    ''' <summary>
    ''' When True, it turns off the diagnostic logging inside ResolveEventHandler, even if a log
    ''' path is set.
    ''' </summary>
    Public Shared bResolveEventHandlerTestato As Boolean = False
    ''' <summary>
    ''' Shared by all instances and keyed by full dll path, so LoadFrom runs at most once for each
    ''' path, even when the resolver fires repeatedly.
    ''' </summary>
    Public Shared htAssemblyReferences As New Hashtable

    ''' <summary>
    ''' Runs when the runtime cannot bind an assembly. It only handles names that this assembly
    ''' itself references, and it returns Nothing for anything else or when any registry or folder
    ''' check fails, so the bind then fails as usual.
    ''' </summary>
    Public Shared Function ResolveEventHandler(sender As Object, args As ResolveEventArgs) As System.Reflection.Assembly
        ' Logging happens only when a log path is set and the tested flag is still False.
        Dim bLogCheckIntegrazione As Boolean = (Not String.IsNullOrEmpty(pathLogCheckIntegrazione)) And Not bResolveEventHandlerTestato
        Dim strMessaggio As String = ""
        Dim sRegistroDirFile As String = ""
        Try
            If bLogCheckIntegrazione Then
                IO.File.AppendAllText(pathLogCheckIntegrazione, "---------------------------------------------------------------------------" & vbCrLf & "CHECK PATH DLL BUSINESSFILE" & vbCrLf)
            End If
            For Each asr As Reflection.AssemblyName In System.Reflection.Assembly.GetExecutingAssembly.GetReferencedAssemblies
                ' Only simple names are compared: for a request named "IntegrazioneSdk,
                ' Version=..., Culture=...", splitting at the comma gives "IntegrazioneSdk", and
                ' that must equal a referenced name. Version and key are ignored.
                If asr.FullName.Split(","c)(0) = args.Name.Split(","c)(0) Then
                    Dim sKeyPath As String = ""
                    Dim sBusinessFileAttivo As String = ""
                    Dim sPath As String = ""
                    sRegistroDirFile = "SOFTWARE\" & GetNomeKeyRegistroNtsProject()
                    ' Both registry values are read from the same key, and sKeyPath returns the
                    ' path actually searched so it can be logged.
                    If Not GetValoreStringaRegistroLocalMachine(sRegistroDirFile, "BusinessFileAttivo", sKeyPath, sBusinessFileAttivo) Then
                        If bLogCheckIntegrazione Then
                            IO.File.AppendAllText(pathLogCheckIntegrazione, "Chiave registro " & sKeyPath & "\BusinessFileAttivo non trovata" & vbCrLf)
                        End If
                        Return Nothing
                    Else
                        If bLogCheckIntegrazione Then
                            IO.File.AppendAllText(pathLogCheckIntegrazione, "Cartella registro in cui cercare path BusinessFile: " & sKeyPath & vbCrLf)
                        End If
                        ' Activation is tested after Trim and ToUpper, so " s " counts as active,
                        ' while an empty value or N does not.
                        If sBusinessFileAttivo.Trim.ToUpper <> "S" Then
                            If bLogCheckIntegrazione Then
                                IO.File.AppendAllText(pathLogCheckIntegrazione, "Chiave registro BusinessFileAttivo con valore diverso da S" & vbCrLf)
                            End If
                            Return Nothing
                        End If

                    End If
                    If Not GetValoreStringaRegistroLocalMachine(sRegistroDirFile, "PathInstallazione", sKeyPath, sPath) Then
                        If bLogCheckIntegrazione Then
                            IO.File.AppendAllText(pathLogCheckIntegrazione, "Chiave registro " & sKeyPath & "\PathInstallazione non trovata" & vbCrLf)
                        End If
                        Return Nothing
                    End If

                    ' A blank path and a missing folder are the only two failures that show a
                    ' message box. The other refusals are silent apart from the log.
                    If sPath.Trim = "" Then
                        strMessaggio = "La chiave PathInstallazione del registro di windows non è valorizzata oppure non è stato possibile recuperarne il valore"
                        MsgBox(strMessaggio)
                        If bLogCheckIntegrazione Then
                            IO.File.AppendAllText(pathLogCheckIntegrazione, strMessaggio & vbCrLf)
                        End If
                        Return Nothing
                    End If
                    If bLogCheckIntegrazione Then
                        IO.File.AppendAllText(pathLogCheckIntegrazione, "Cartella installazione BusinessFile:  " & sPath.Trim & vbCrLf)
                    End If
                    If Not IO.Directory.Exists(sPath) Then
                        strMessaggio = "La cartella dove risiede l'assembly dell'sdk: " & sPath & " non risulta esistente/raggiungibile"
                        MsgBox(strMessaggio)
                        If bLogCheckIntegrazione Then
                            IO.File.AppendAllText(pathLogCheckIntegrazione, strMessaggio & vbCrLf)
                        End If
                        Return Nothing
                    End If
                    'salvo il path in cui trovare anche le dll internazionali
                    pathBF = sPath
                    'istanzio il riferimento specifico
                    Dim assemblyPath As String = Path.Combine(sPath, args.Name.Split(","c)(0) & ".dll")
                    ' The dll is expected directly in the install folder, named after the
                    ' requested simple name with .dll added.
                    If bLogCheckIntegrazione Then
                        IO.File.AppendAllText(pathLogCheckIntegrazione, "Assembly path: " & assemblyPath & vbCrLf)
                    End If
                    Dim oAssemblyFound As Reflection.Assembly = Nothing
                    If htAssemblyReferences.ContainsKey(assemblyPath) Then
                        oAssemblyFound = htAssemblyReferences.Item(assemblyPath)
                    Else
                        ' LoadFrom throws if the file is missing. The Catch rethrows that
                        ' exception, so a load failure reaches the runtime's resolve call instead
                        ' of returning Nothing.
                        oAssemblyFound = Reflection.Assembly.LoadFrom(assemblyPath)
                        htAssemblyReferences.Add(assemblyPath, oAssemblyFound)
                    End If
                    If bLogCheckIntegrazione Then
                        If oAssemblyFound Is Nothing Then
                            IO.File.AppendAllText(pathLogCheckIntegrazione, "Assembly non trovato" & vbCrLf)
                        Else
                            IO.File.AppendAllText(pathLogCheckIntegrazione, "Assembly trovato" & vbCrLf)
                        End If
                    End If
                    Return oAssemblyFound
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every exit, including the early Return Nothing paths, so each logged attempt
            ' always ends with a separator block.
            If bLogCheckIntegrazione Then
                IO.File.AppendAllText(pathLogCheckIntegrazione, "---------------------------------------------------------------------------" & vbCrLf & vbCrLf)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Empty until the resolver has first loaded an SDK assembly. After that it holds the install
    ''' folder, so other code can find the localized dlls there.
    ''' </summary>
    Public Shared pathBF As String = ""

#End Region ' "Dichiarazioni"


#Region "Procedure Standard"
    ''' <summary>
    ''' The resolver is hooked in the constructor so SDK types from IntegrazioneSdk can be found
    ''' before they are first used. The handler is subscribed at most once to the shared event,
    ''' and all instances share one static cache.
    ''' </summary>
    Public Sub New()
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveEventHandler
    End Sub

    ''' <summary>
    ''' Order matters: the data-layer name must be set before MyBase.Init builds ocldBase, and the
    ''' cast and its Init need that base object to exist.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, _
                                 ByRef oScriptEngine As INT__SCRIPT, _
                                 ByRef oCleLbmenu As Object, _
                                 ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, _
                                 ByVal strRemoteServer As String, _
                                 ByVal strRemotePort As String) As Boolean
        ' Replaced only when still at the base default, so a data-layer name already chosen by a
        ' derived class is kept.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDHHBUSF"
        Call MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        'effettuo il casting sull'ocldbase
        'avendo una procedura per non leggere la definizione 
        'dei dataset se ho già a disposizione il database in uso
        ocldHhBusF = CType(ocldBase, CLDHHBUSF)
        Call ocldHhBusF.Init(oApp)

        ' A failure to create the utility entity aborts Init. The result of the DB-update entity
        ' is ignored.
        If Not IstanziaObjUtilityIntegrazione() Then Return False
        Call IstanziaObjUtilityAggiornamentoDb()
#If Not SBC Then
        ' Skipped when the SBC compilation constant is defined, so in that build the business
        ' registry keys are not read here.
        LeggiChiaviRegistroBusiness()
#End If
        Return True
    End Function

    ''' <summary>
    ''' Idempotent: once the entity exists, the method returns True at once. When the error is not
    ''' rethrown, the Catch path falls off the end, and the function returns its default of False.
    ''' </summary>
    Public Overridable Function IstanziaObjUtilityAggiornamentoDb() As Boolean
        Dim strErr As String = ""
        Dim oTmp As Object = Nothing
        Try
            If Not _oCleAgdb Is Nothing Then Return True
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEHHBUSF", "BEQQAGDB", oTmp, strErr, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            End If
            _oCleAgdb = CType(oTmp, CLEQQAGDB)
            ' Removing the handler before adding it keeps a single subscription if the same entity
            ' is ever wired again.
            RemoveHandler _oCleAgdb.RemoteEvent, AddressOf GestisciEventiEntityBfut
            AddHandler _oCleAgdb.RemoteEvent, AddressOf GestisciEventiEntityBfut
            If Not _oCleAgdb.Init(oApp, oScript, oCleComm, "", False, "", "") Then Return False
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Dim oEvArgs As New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
                MyBase.ThrowRemoteEvent(oEvArgs)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Creates the utility entity once and wires its events. On any failure the function returns
    ''' False, and the caller's Init then fails.
    ''' </summary>
    Public Overridable Function IstanziaObjUtilityIntegrazione() As Boolean
        Dim strErr As String = ""
        Dim oTmp As Object = Nothing
        Try
            If Not _oCleBfut Is Nothing Then Return True
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEHHBUSF", "BEQQBFUT", oTmp, strErr, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            End If
            _oCleBfut = CType(oTmp, CLEQQBFUT)
            RemoveHandler _oCleBfut.RemoteEvent, AddressOf GestisciEventiEntityBfut
            AddHandler _oCleBfut.RemoteEvent, AddressOf GestisciEventiEntityBfut
            ' If Init fails, the handler is detached and the field is cleared, so the next call
            ' tries to create the entity again instead of returning early.
            If Not CType(_oCleBfut, CLE__BASN).Init(oApp, oScript, oCleComm, "", False, "", "") Then
                RemoveHandler _oCleBfut.RemoteEvent, AddressOf GestisciEventiEntityBfut
                _oCleBfut = Nothing
                Return False
            End If
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Dim oEvArgs As New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
                MyBase.ThrowRemoteEvent(oEvArgs)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shared relay for both helper entities: their remote events are raised again by this entity,
    ''' so its own listeners receive them.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityBfut(ByVal sender As Object, ByRef e As NTSEventArgs)
        MyBase.ThrowRemoteEvent(e)
    End Sub


#End Region ' Procedure Standard


#Region "variabili"
    'ENTITY
    Public oSecurity As New GestoreFramework.ClsSecurity(Nothing)

    ''' <summary>
    ''' Static and backed by the SDK's shared state. Setting it changes both the configured and the
    ''' current message type for every user of the SDK in the process.
    ''' </summary>
    Public Shared Property TipoMessaggio() As Utility.ClsStrutture.enumMessaggeType
        Get
            Return ClsIntegrazioneSdk.TipoMessaggio
        End Get
        Set(value As Utility.ClsStrutture.enumMessaggeType)
            ClsIntegrazioneSdk.TipoMessaggio = value
            ClsIntegrazioneSdk.TipoMessaggioAttuale = value
        End Set
    End Property
    Public Shared Sub AzzeraListaMessaggiErrore()
        ClsIntegrazioneSdk.AzzeraListaMessaggiErrore()
    End Sub
    Public Shared Function GetListaMessaggiErrore() As List(Of GestoreMessaggi.ClsErrore)
        Return ClsIntegrazioneSdk.GetListaMessaggiErrore()
    End Function

    ''' <summary>
    ''' Builds one text from the explicit message followed by the SDK's queued errors, one per line.
    ''' For example, "A" with queued errors "B" and "C" gives "A", "B", "C" joined by CrLf. If the
    ''' result is empty, nothing is shown and Nothing is returned.
    ''' </summary>
    Public Overridable Function GestMessaggi(Optional tipo As String = "", Optional IsCheckMessaggiBF As Boolean = False, Optional messaggio As String = "") As NTSEventArgs
        Dim risposta As NTSEventArgs = Nothing
        Dim msg As String = String.Empty
        Try
            msg = messaggio
            If IsCheckMessaggiBF AndAlso GetListaMessaggiErrore.Count > 0 Then
                For Each err As GestoreMessaggi.ClsErrore In GetListaMessaggiErrore()
                    If Not String.IsNullOrEmpty(msg) Then msg += vbCrLf
                    msg += err.Descrizione
                Next
            End If
            If Not String.IsNullOrEmpty(msg) Then
                risposta = ObjUtility.GestMessaggi(tipo, msg)
                ' The SDK error list is cleared only after it has been shown and only when it was
                ' requested, so errors stay queued for a later call otherwise.
                If IsCheckMessaggiBF Then AzzeraListaMessaggiErrore()
            End If
        Catch ex As Exception
            GestException(ex)
        End Try
        Return risposta
    End Function
    Public Overridable Sub GestException(exception As Exception)
        ObjUtility.GestException(exception)
    End Sub

    'ENTITY
    Public _oCleEntity As CLE__BASN = Nothing
    Public Overridable Property Entity() As CLE__BASN
        Get
            Return _oCleEntity
        End Get
        Set(ByVal value As CLE__BASN)
            _oCleEntity = value
        End Set
    End Property

    'FORMCHIAMANTE
    Public _frmChiamante As FRM__CHIL = Nothing
    Public Overridable Property FormChiamante() As FRM__CHIL
        Get
            Return _frmChiamante
        End Get
        Set(ByVal value As FRM__CHIL)
            _frmChiamante = value
        End Set
    End Property
    'UTILITY
    Public _oCleBfut As CLEQQBFUT = Nothing
    Public Overridable Property ObjUtility() As CLEQQBFUT
        Get
            Return _oCleBfut
        End Get
        Set(ByVal value As CLEQQBFUT)
            _oCleBfut = value
        End Set
    End Property
    'INTEGRAZIONE
    Public Overridable Property ObjIntegrazione() As Object
        Get
            Return objSdk
        End Get
        Set(ByVal value As Object)
            ' CType throws InvalidCastException for an object that is not a ClsIntegrazioneSdk.
            ' When the single-instance flag is off, the value is ignored.
            If bIstanzaSingolaBF Then objSdk = CType(value, ClsIntegrazioneSdk)
        End Set
    End Property
    'AGGIORNAMENTO DB
    Public _oCleAgdb As CLEQQAGDB = Nothing
    Public Overridable Property ObjAggiornamentoDB() As CLEQQAGDB
        Get
            Return _oCleAgdb
        End Get
        Set(ByVal value As CLEQQAGDB)
            _oCleAgdb = value
        End Set
    End Property

    Public Overridable Property IdArchRighePerDocNuovi() As Integer
        Get
            Return _idArchRighePerDocNuovi
        End Get
        Set(ByVal value As Integer)
            _idArchRighePerDocNuovi = value
        End Set
    End Property

    Public Overridable Property NumPreSalvataggioOffertaCRM() As Integer
        Get
            Return _numPreSalvataggioOffertaCRM
        End Get
        Set(ByVal value As Integer)
            _numPreSalvataggioOffertaCRM = value
        End Set
    End Property
    Public Overridable Property RevPreSalvataggioOffertaCRM() As Integer
        Get
            Return _revPreSalvataggioOffertaCRM
        End Get
        Set(ByVal value As Integer)
            _revPreSalvataggioOffertaCRM = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up CLN__STD.IsBis by reflection, so the code also runs against a CLN__STD that lacks
    ''' it: the lookup then gives Nothing and the result is False. A True result from the invoked
    ''' method is reported as True.
    ''' </summary>
    Public Shared Function IsSBC() As Boolean
        Dim methodInfo As System.Reflection.MethodInfo = Nothing
        Dim ret As Object = Nothing
        methodInfo = GetType(CLN__STD).GetMethod("IsBis", Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        If Not methodInfo Is Nothing Then
            ret = methodInfo.Invoke(Nothing, Nothing)
            If Not ret Is Nothing AndAlso ret Then Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' With no type list, the search uses Public, NonPublic and Static flags without Instance, so
    ''' only static methods of that name are found. With a type list, GetMethod(name, types) matches
    ''' public methods by their exact signature. Any exception, such as a Nothing object or an
    ''' ambiguous name, gives False.
    ''' </summary>
    Private Shared Function HasMethod(objectToCheck As Object, methodName As String, types() As Type, ByRef info As System.Reflection.MethodInfo) As Boolean
        Try
            Dim type As Type = Nothing

            type = objectToCheck.GetType()
            If types Is Nothing Then
                info = type.GetMethod(methodName, Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
            Else
                info = type.GetMethod(methodName, types)
            End If
            If Not info Is Nothing Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does nothing if the method is not found, so callers get no signal that the call was skipped.
    ''' </summary>
    Private Shared Sub InvokeSub(objectToCheck As Object, methodName As String, types() As Type, parametri() As Object)
        Dim methodInfo As System.Reflection.MethodInfo = Nothing
        If HasMethod(objectToCheck, methodName, types, methodInfo) Then methodInfo.Invoke(objectToCheck, parametri)
    End Sub

    ''' <summary>
    ''' Each overload builds a type list and an argument array in the same order. They must match
    ''' one IS_ShowFileOnSbc signature on the form, or nothing is invoked.
    ''' </summary>
    Public Shared Sub IS_ShowFileOnSbcBF(formRif As Object, strFileName As String)
        Dim types() As Type = New Type() {GetType(String)}
        Dim parametri() As Object = New Object() {strFileName}
        InvokeSub(formRif, "IS_ShowFileOnSbc", types, parametri)
    End Sub
    Public Shared Sub IS_ShowFileOnSbcBF(formRif As Object, strFileName As String, bOnlyDownload As Boolean)
        Dim types() As Type = New Type() {GetType(String), GetType(Boolean)}
        Dim parametri() As Object = New Object() {strFileName, bOnlyDownload}
        InvokeSub(formRif, "IS_ShowFileOnSbc", types, parametri)
    End Sub
    Public Shared Sub IS_ShowFileOnSbcBF(formRif As Object, strFileName As String, bIsRpt As Boolean, bOnlyDownload As Boolean)
        Dim types() As Type = New Type() {GetType(String), GetType(Boolean), GetType(Boolean)}
        Dim parametri() As Object = New Object() {strFileName, bIsRpt, bOnlyDownload}
        InvokeSub(formRif, "IS_ShowFileOnSbc", types, parametri)
    End Sub

    Public Shared Sub IS_ShowFileOnSbcBF(formRif As Object, strFileName As String, bIsRpt As Boolean, bOnlyDownload As Boolean, bMsgNoFileName As Boolean, bNoMsg As Boolean)
        Dim types() As Type = New Type() {GetType(String), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Boolean)}
        Dim parametri() As Object = New Object() {strFileName, bIsRpt, bOnlyDownload, bMsgNoFileName, bNoMsg}
        InvokeSub(formRif, "IS_ShowFileOnSbc", types, parametri)
    End Sub


    ''' <summary>
    ''' Event code that listeners of VisualizzaFileSuSbc must recognise. The file name travels as
    ''' the event message.
    ''' </summary>
    Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"

    Public Overridable Sub VisualizzaFileSuSbc(ByVal nomeFile As String)
        Dim evento As New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, nomeFile)
        MyBase.ThrowRemoteEvent(evento)
    End Sub

    ''' <summary>
    ''' Reads the registry only while the cache is NON_TESTATO. A failed registry read returns False
    ''' without caching, so the next call reads again. Any value other than S, such as "X", is
    ''' cached as inactive. After an exception, the function returns its default of False.
    ''' </summary>
    Public Overridable Function Test_BusinessFile() As Boolean
        Dim valoreBusinessFileAttivo As Object = ""
        Dim sKeyPath As String = ""
        Try
            If businessFileAttivo = enumBusinessFileAttivo.ATTIVO Then Return True
            If businessFileAttivo = enumBusinessFileAttivo.NON_ATTIVO Then Return False

            If Not GetValoreStringaRegistroLocalMachine("SOFTWARE\" & GetNomeKeyRegistroNtsProject(), "BusinessFileAttivo", sKeyPath, valoreBusinessFileAttivo) Then
                Return False
            End If

            If valoreBusinessFileAttivo.ToString = "" Then
                businessFileAttivo = enumBusinessFileAttivo.NON_ATTIVO
                Return False
            End If

            If valoreBusinessFileAttivo.ToString.ToUpper = "N" Then
                businessFileAttivo = enumBusinessFileAttivo.NON_ATTIVO
                Return False
            End If

            ' Unlike the resolver, there is no Trim here, so " S" falls through and is cached as
            ' NON_ATTIVO.
            If valoreBusinessFileAttivo.ToString.ToUpper = "S" And bBusinessFileAttivoAll Then
                businessFileAttivo = enumBusinessFileAttivo.ATTIVO
                Return True
            End If
            businessFileAttivo = enumBusinessFileAttivo.NON_ATTIVO
            Return False
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' The SDK object is created only on the first successful call. Later calls only clear the SDK
    ''' error list, so any errors queued before the call are discarded.
    ''' </summary>
    Public Overridable Function IstanziaOggettoSdk() As Boolean
        Try
            'Se è già attivo non lo reistanzio ogni volta che è richiesto
            If Not Test_BusinessFile() Then Return False
            If objSdk Is Nothing Then
                objSdk = New ClsIntegrazioneSdk
                ' Creation needs at least one of the integration and management licences. In an
                ' SBC run it also needs the SBC management licence, and the object is disposed and
                ' cleared when either check fails.
                If Not objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.AbilitaIntegrazione) And Not objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.AbilitaFunzioniGestione) Then
                    objSdk.Dispose()
                    objSdk = Nothing
                    Return False
                End If
                If IsSBC AndAlso Not objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.AbilitaFunzioniGestioneSBC) Then
                    objSdk.Dispose()
                    objSdk = Nothing
                    Return False
                End If
                ' Messages are set to Hidden before the first SDK call, so SDK errors are
                ' collected in the list for GestMessaggi instead of being displayed.
                TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.Hidden
                objSdk.TabellaEsistente(CRC)
            End If
            AzzeraListaMessaggiErrore()
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' First confirms the licences and the company and user mappings, then opens a management
    ''' session with fixed credentials. On failure it shows the SDK's queued errors through
    ''' GestMessaggi.
    ''' </summary>
    Public Overridable Function IsBusinessFileAggiornato() As Boolean
        Dim ticket As String = ""
        Try
            If Not IsModuloIntegrazioneAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business non presenti in BusinessFile")
                Return False
            End If
            ' The ticket output is not used afterwards. Only the Boolean success decides the
            ' result.
            If Not objSdk.InitFunzioniGestione("admin", "", "default", False, ticket) Then
                GestMessaggi("MSG_INFO", True, "")
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Checks run in order, and the first failure returns False: the SDK object, then the Business
    ''' integration licence, then the current company and ditta mapping, then the current user
    ''' mapping.
    ''' </summary>
    Public Overridable ReadOnly Property IsModuloIntegrazioneAbilitato() As Boolean
        Get
            Dim bLogCheckIntegrazione As Boolean = Not String.IsNullOrEmpty(pathLogCheckIntegrazione)
            Try
                If Not IstanziaOggettoSdk() Then Return False
                If bLogCheckIntegrazione Then
                    IO.File.AppendAllText(pathLogCheckIntegrazione, "---------------------------------------------------------------------------" & vbCrLf & "CHECK MODULO INTEGRAZIONE E OGGETTI BUSINESS COLLEGATI" & vbCrLf)
                End If
                If Not objSdk.IsComputerAbilitatoModuloPerIntegrazioneBusiness(Utility.ClsStrutture.enumModuli.AbilitaIntegrazioneBusiness) Then
                    If bLogCheckIntegrazione Then
                        IO.File.AppendAllText(pathLogCheckIntegrazione, "Modulo integrazione non trovato" & vbCrLf)
                    End If
                    Return False
                End If

                If Not objSdk.IsDittaMappataInBF(CType(oApp.Db, CLA__DBAS).Nome, oApp.Db.Ditta) Then
                    If bLogCheckIntegrazione Then
                        IO.File.AppendAllText(pathLogCheckIntegrazione, String.Format("L'azienda {0} o la ditta Business '{1}' selezionata, non è stata mappata correttamente in Business File", CType(oApp.Db, CLA__DBAS).Nome, oApp.Db.Ditta) & vbCrLf)
                    End If
                    Return False
                End If

                If Not objSdk.IsUtenteMappatoInBF(oApp.User.Nome) Then
                    If bLogCheckIntegrazione Then
                        IO.File.AppendAllText(pathLogCheckIntegrazione, "Utente Business non mappato" & vbCrLf)
                    End If
                    Return False
                End If

                If bLogCheckIntegrazione Then
                    IO.File.AppendAllText(pathLogCheckIntegrazione, "Integrazione Business-BusinessFile valida" & vbCrLf)
                End If
                Return True
            Catch ex As Exception
                GestException(ex)
            Finally
                ' Closes the log block on every exit, but the opening header is written only after
                ' IstanziaOggettoSdk succeeds, so an early failure logs a separator alone.
                If bLogCheckIntegrazione Then
                    IO.File.AppendAllText(pathLogCheckIntegrazione, "---------------------------------------------------------------------------" & vbCrLf & vbCrLf)
                End If
            End Try
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Returns False without querying the licence when the SDK cannot be created.
    ''' </summary>
    Public Overridable ReadOnly Property IsModuloFatturazioneElettronicaAbilitato() As Boolean
        Get
            If Not IstanziaOggettoSdk() Then Return False
            Return objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.AbilitaFatturazioneElettronica)
        End Get
    End Property
#End Region ' Variabili


#Region "Codice Specifico"
    ''' <summary>
    ''' Short status codes for an archived (ARC) and a signed (FIR) document.
    ''' </summary>
    Public Const STATO_ARCHIVIATO_COD As String = "ARC"
    Public Const STATO_FIRMATO_COD As String = "FIR"

#End Region


End Class
