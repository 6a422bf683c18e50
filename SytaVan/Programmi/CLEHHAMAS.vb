' Runs a mass archiving pass over orders, warehouse documents or CRM offers. Elabora reads the
' matching document rows from the CLDHHAMAS data layer and opens each one through a document
' entity that the IstanziaEntity* methods load at run time. It then asks that entity to archive
' the document through its Business File object, and writes every failure into an in-memory text
' log that is saved to a file at the end. The filters come from the caller or, in batch mode, from
' an XML parameter file whose update date is rewritten after a completed run. Init must run first:
' it stores the remoting settings that the IstanziaEntity* methods pass on. Events raised by the
' created entities are filtered by GestioneEccezioni or GestioneEccezioniBF before being re-raised
' to this entity's listeners.
Imports SytaVan.StandardFunctions
Imports SytaVan.CLN__STR
Imports Utility
Imports System.Xml.Serialization
Imports System.IO
Imports System.ComponentModel
Imports System.ComponentModel.TypeConverter

Public Class CLEHHAMAS
    Inherits CLE__BASE
    ''' <summary>
    ''' Copied from the Init arguments and passed unchanged to the Init of each document entity
    ''' created by IstanziaEntityOrgSor, IstanziaEntityVeboll, IstanziaEntityVeFdin and
    ''' IstanziaEntityCrGsof.
    ''' </summary>
    Public bRemotingApp As Boolean
    Public strRemoteServerApp As String
    Public strRemotePortApp As String
    ''' <summary>
    ''' Typed reference to the base data layer object, assigned in Init; Elabora calls GetOrdini,
    ''' GetDocumentiMagazzino and GetOfferteCRM on it.
    ''' </summary>
    Public oCldhhAmas As CLDHHAMAS
    ''' <summary>
    ''' Holds the Business File object most recently built by IstanziaObjBusf; each new build
    ''' overwrites it.
    ''' </summary>
    Public ocleBusF As CLEHHBUSF = Nothing
#Region "Eventi"
    ''' <summary>
    ''' Elabora raises this with the number of rows to process, once before the row loop and once
    ''' after it.
    ''' </summary>
    Public Event AzzeraProgressBar(ByVal valMax As Integer)
    ''' <summary>
    ''' Elabora raises this with 1 after each row, whether that document was archived or logged as
    ''' failed.
    ''' </summary>
    Public Event IncrementaProgressBar(ByVal valore As Integer)
    'Ordini
    Public Const ORDINI As String = "O"
    'Documenti Magazzino
    Public Const DOCUMENTI_DI_MAGAZZINO As String = "D"
    'Offerte
    Public Const OFFERTE_CRM As String = "C"
#End Region

    ''' <summary>
    ''' Event type that Elabora raises, carrying the log file path, when CLEHHBUSF.IsSBC is set;
    ''' otherwise the log is opened locally with Process.Start.
    ''' </summary>
    Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"

    ''' <summary>
    ''' Stays Nothing until FormChiamante is set; the IstanziaEntity* methods copy it into the
    ''' ocleBusF of every entity they create.
    ''' </summary>
    Public frmChiamante As FRM__CHIL = Nothing

    'Serve per aggiornare chiamante
    Public Overridable WriteOnly Property FormChiamante() As FRM__CHIL
        Set(ByVal Value As FRM__CHIL)
            frmChiamante = Value
        End Set
    End Property

    ''' <summary>
    ''' The data layer name is changed only while it still holds the base default "BD__BASE", so a
    ''' name already chosen by a derived class is kept; the change happens before MyBase.Init is
    ''' called. Init returns True whatever MyBase.Init returns, and only an exception stops it.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                               ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If (Me.strNomeDal = "BD__BASE") Then
            Me.strNomeDal = "BDHHAMAS"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        Try
            ' The handler is removed before it is added, so calling Init more than once leaves a
            ' single subscription of the shared CLEHHBUSF resolver on the AppDomain; RemoveHandler
            ' on a handler that is not attached does nothing. Any exception here is ignored.
            RemoveHandler System.AppDomain.CurrentDomain.AssemblyResolve, New System.ResolveEventHandler(AddressOf CLEHHBUSF.ResolveEventHandler)
            AddHandler System.AppDomain.CurrentDomain.AssemblyResolve, New System.ResolveEventHandler(AddressOf CLEHHBUSF.ResolveEventHandler)
        Catch ex As Exception

        End Try
        ' Gives typed access to the data layer object held by the base class.
        oCldhhAmas = ocldBase


        ' The data layer is initialised with the same application object as this entity.
        ocldBase.Init(Me.oApp)

        ' Kept separately so the document entities created later receive the same remoting
        ' configuration this entity was given.
        Me.bRemotingApp = bRemoting
        Me.strRemoteServerApp = strRemoteServer
        Me.strRemotePortApp = strRemotePort

        Return True
    End Function

    ''' <summary>
    ''' Returns False when the Business File reports that it is not up to date. If an exception
    ''' occurs and GestErrorCallThrow is False, the error is raised as a remote event and the
    ''' function ends without a Return, so it yields the Boolean default False.
    ''' </summary>
    Public Overridable Function Init_BusinessFile() As Boolean

        Try
            If (Not Me.ObjBusf.IsBusinessFileAggiornato) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Pass-through to a freshly built Business File object; both release numbers are ByRef, so
    ''' whatever the callee writes into them reaches the caller.
    ''' </summary>
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Return Me.ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    ''' <summary>
    ''' Pass-through as above; strNuovaVersioneDll and bEseguiRiavvio are output values filled by
    ''' the Business File object.
    ''' </summary>
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return Me.ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

    ''' <summary>
    ''' Every read calls IstanziaObjBusf, which builds a new CLEHHBUSF and replaces
    ''' ocleBusF, so two reads give two different instances. IstanziaObjBusf only returns True or
    ''' throws.
    ''' </summary>
    Public Overridable ReadOnly Property ObjBusf() As CLEHHBUSF
        Get
            If (IstanziaObjBusf() = False) Then
                Return Nothing
            End If
            Return ocleBusF
        End Get

    End Property

    ''' <summary>
    ''' Loads BEHHBUSF through NTSIstanziaDll from the server and net directories. It then wires the
    ''' object's RemoteEvent to GestioneEccezioniBF, initialises it and points its Entity back at
    ''' this object so the Business File can reach the owning entity. A load failure throws an
    ''' NTSException whose message wraps the loader text between pipe characters.
    ''' </summary>
    Public Overridable Function IstanziaObjBusf() As Boolean
        Dim strMessErr As String = ""
        Dim cleObj As Object = Nothing
        If (NTSIstanziaDll(Me.oApp.ServerDir, Me.oApp.NetDir, "***", "BEHHBUSF", cleObj, strMessErr, False, "", "") = False) Then
            Throw New NTSException(Me.oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity BEHHBUSF:" & vbCrLf & "|" & strMessErr & "|"))
        End If
        ocleBusF = cleObj
        ' Remove-then-add keeps exactly one subscription even if the same object were wired twice;
        ' for a newly loaded object the remove has no effect.
        RemoveHandler ocleBusF.RemoteEvent, AddressOf Me.GestioneEccezioniBF
        AddHandler ocleBusF.RemoteEvent, AddressOf Me.GestioneEccezioniBF
        ' The Business File object is always initialised with remoting off and an empty table
        ' name, whatever this entity's own remoting settings are.
        Me.ocleBusF.Init(Me.oApp, Me.oScript, Me.oCleComm, "", False, "", "")
        ocleBusF.Entity = Me
        Return True
    End Function

    ''' <summary>
    ''' Events of type "IstanziaIntegrBF|" from the Business File are swallowed; every other event
    ''' is forwarded unchanged to this entity's listeners.
    ''' </summary>
    Public Overridable Sub GestioneEccezioniBF(ByVal sender As System.Object, ByRef e As NTSEventArgs)
        Select Case e.TipoEvento
            Case "IstanziaIntegrBF|"
            Case Else
                MyBase.ThrowRemoteEvent(e)
        End Select

    End Sub

    ''' <summary>
    ''' Handles events from the document entities created by the IstanziaEntity* methods. A message
    ''' containing any of the listed fragments is dropped; for example "il documento è già
    ''' contabilizzato" contains "è già contabilizzato" and is not re-raised. With
    ''' GestErrorCallThrow True, a new args object carrying only the event type and message is
    ''' raised; otherwise the original args object is passed on.
    ''' </summary>
    Public Overridable Sub GestioneEccezioni(ByVal sender As System.Object, ByRef e As NTSEventArgs)
        If (e.Message.Contains("è già contabilizzato") = False AndAlso e.Message.Contains("è già collegato") = False AndAlso e.Message.Contains("estratto nei movimenti intrastat") = False _
            AndAlso e.Message.Contains("è collegato") = False AndAlso e.Message.Contains("Non è stata digitata") = False AndAlso e.Message.Contains("non può essere aggiornata") = False AndAlso e.Message.Contains("data del documento è precedente") = False AndAlso e.Message.Contains("risulta essere collegato") = False AndAlso e.Message.Contains("è stato generato un picking") = False AndAlso e.Message.Contains("Inserire la Password") = False AndAlso e.Message.Contains("già state estratte le provvigioni") = False AndAlso e.Message.Contains("stato generato in XML") = False AndAlso e.Message.Contains("generato in XML") = False) Then
            If GestErrorCallThrow() Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs(e.TipoEvento, e.Message))
            Else
                MyBase.ThrowRemoteEvent(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the shared CLEHHBUSF method, so no Business File instance is built for this
    ''' call.
    ''' </summary>
    Public Overridable Sub IS_ShowFileOnSbcBF(ByVal frmRif As Object, ByVal strFileName As String)
        CLEHHBUSF.IS_ShowFileOnSbcBF(frmRif, strFileName)
    End Sub

    ''' <summary>
    ''' Builds the orders entity in a fixed sequence and returns False at the first step that fails.
    ''' The steps are: load BEORGSOR, subscribe GestioneEccezioni, Init with this entity's table and
    ''' remoting settings, InitExt, hand over the calling form, and switch on mass archiving. Only a
    ''' load failure or a missing Business File raises a message; Init and InitExt failures return
    ''' False silently.
    ''' </summary>
    Public Overridable Function IstanziaEntityOrgSor(ByRef oCleGsor As CLEORGSOR) As Boolean

        Dim strMessErr As String = ""
        Dim cleObj As Object = Nothing
        Try

            If (NTSIstanziaDll(Me.oApp.ServerDir, Me.oApp.NetDir, "BEHHAMAS", "BEORGSOR", cleObj, strMessErr, False, "", "") = False) Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "ERRORE in fase di creazione Entity orgsor:" & vbCrLf & "|" & strMessErr & "|"))
                IstanziaEntityOrgSor = False
                Exit Function
            End If
            oCleGsor = cleObj
            RemoveHandler oCleGsor.RemoteEvent, AddressOf GestioneEccezioni
            AddHandler oCleGsor.RemoteEvent, AddressOf GestioneEccezioni
            ' A False from Init ends the method with no event raised, so the caller only sees the
            ' False result.
            If (oCleGsor.Init(Me.oApp, Me.oScript, Me.oCleComm, strNomeTabella, bRemotingApp, strRemoteServerApp, strRemotePortApp) = False) Then
                IstanziaEntityOrgSor = False
                Exit Function
            End If
            If (oCleGsor.InitExt() = False) Then
                IstanziaEntityOrgSor = False
                Exit Function
            End If
            ' Late-bound probe: if the entity has no ocleBusF member, or it is Nothing, setting
            ' the property throws. The catch then reports that the Business File integration is
            ' not active and returns False.
            Try
                'Settare variabile di Form Chiamante        
                CType(oCleGsor, Object).ocleBusF.FormChiamante = Me.frmChiamante
            Catch ex As Exception

                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Integrazione di Business File con ordini non attiva"))
                Return False
            End Try
            'Settare variabile di Form Chiamante
            CType(oCleGsor, Object).ocleBusF.FormChiamante = Me.frmChiamante
            ' Set late-bound on the runtime object; if it has no such property, the exception
            ' lands in the outer catch below.
            CType(oCleGsor, Object).ArchiviazioneMassiva = True
            Return True

        Catch ex As Exception
            ' When the error is raised as an event instead of thrown, the function ends without a
            ' Return and yields False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Same sequence as IstanziaEntityOrgSor, but it loads BEVEBOLL. Elabora uses it for warehouse
    ''' documents whose type is not one of the deferred codes.
    ''' </summary>
    Public Overridable Function IstanziaEntityVeboll(ByRef oCleBoll As CLEVEBOLL) As Boolean

        Dim strMessErr As String = ""
        Dim cleObj As Object = Nothing
        Try

            If (NTSIstanziaDll(Me.oApp.ServerDir, Me.oApp.NetDir, "BEHHAMAS", "BEVEBOLL", cleObj, strMessErr, False, "", "") = False) Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "ERRORE in fase di creazione Entity veboll:" & vbCrLf & "|" & strMessErr & "|"))
                IstanziaEntityVeboll = False
                Exit Function
            End If
            oCleBoll = cleObj
            RemoveHandler oCleBoll.RemoteEvent, AddressOf Me.GestioneEccezioni
            AddHandler oCleBoll.RemoteEvent, AddressOf Me.GestioneEccezioni
            ' Like the other entities, it receives this entity's table name and stored remoting
            ' settings.
            If (oCleBoll.Init(Me.oApp, Me.oScript, Me.oCleComm, Me.strNomeTabella, bRemotingApp, strRemoteServerApp, strRemotePortApp) = False) Then
                IstanziaEntityVeboll = False
                Exit Function
            End If
            If (oCleBoll.InitExt() = False) Then
                IstanziaEntityVeboll = False
                Exit Function
            End If
            ' A failure here means the loaded entity has no usable Business File object, so mass
            ' archiving cannot proceed for warehouse documents.
            Try
                'Settare variabile di Form Chiamante        
                CType(oCleBoll, Object).ocleBusF.FormChiamante = Me.frmChiamante
            Catch ex As Exception
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Integrazione di Business File con documenti di magazzino non attiva"))
                Return False
            End Try
            'Settare variabile di Form Chiamante
            CType(oCleBoll, Object).ocleBusF.FormChiamante = Me.frmChiamante
            CType(oCleBoll, Object).ArchiviazioneMassiva = True
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same sequence for BEVEFDIN, the entity Elabora uses for the deferred document types; unlike
    ''' the other three methods, no InitExt step follows Init.
    ''' </summary>
    Public Overridable Function IstanziaEntityVeFdin(ByRef cCleFdin As CLEVEFDIN) As Boolean

        Dim strMessErr As String = ""
        Dim cleObj As Object = Nothing
        Try

            If (NTSIstanziaDll(Me.oApp.ServerDir, Me.oApp.NetDir, "BEHHAMAS", "BEVEFDIN", cleObj, strMessErr, False, "", "") = False) Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "ERRORE in fase di creazione Entity veboll:" & vbCrLf & "|" & strMessErr & "|"))
                IstanziaEntityVeFdin = False
                Exit Function
            End If
            cCleFdin = cleObj
            RemoveHandler cCleFdin.RemoteEvent, AddressOf Me.GestioneEccezioni
            AddHandler cCleFdin.RemoteEvent, AddressOf Me.GestioneEccezioni
            If (cCleFdin.Init(Me.oApp, Me.oScript, Me.oCleComm, Me.strNomeTabella, bRemotingApp, strRemoteServerApp, strRemotePortApp) = False) Then
                IstanziaEntityVeFdin = False
                Exit Function
            End If

            ' The same late-bound probe of ocleBusF decides whether deferred documents can be
            ' archived through the Business File.
            Try
                'Settare variabile di Form Chiamante        
                CType(cCleFdin, Object).ocleBusF.FormChiamante = Me.frmChiamante
            Catch ex As Exception
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Integrazione di Business File con documenti di magazzino differiti non attiva"))
                Return False
            End Try
            'Settare variabile di Form Chiamante
            CType(cCleFdin, Object).ocleBusF.FormChiamante = Me.frmChiamante
            CType(cCleFdin, Object).ArchiviazioneMassiva = True
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same sequence as IstanziaEntityOrgSor, loading BECRGSOF for CRM offers.
    ''' </summary>
    Public Overridable Function IstanziaEntityCrGsof(ByRef oCleGsof As CLECRGSOF) As Boolean

        Dim strMessErr As String = ""
        Dim cleObj As Object = Nothing
        Try

            If (NTSIstanziaDll(Me.oApp.ServerDir, Me.oApp.NetDir, "BEHHAMAS", "BECRGSOF", cleObj, strMessErr, False, "", "") = False) Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "ERRORE in fase di creazione Entity crgsof:" & vbCrLf & "|" & strMessErr & "|"))
                IstanziaEntityCrGsof = False
                Exit Function
            End If
            oCleGsof = cleObj
            RemoveHandler oCleGsof.RemoteEvent, AddressOf GestioneEccezioni
            AddHandler oCleGsof.RemoteEvent, AddressOf GestioneEccezioni
            If (oCleGsof.Init(Me.oApp, Me.oScript, Me.oCleComm, strNomeTabella, bRemotingApp, strRemoteServerApp, strRemotePortApp) = False) Then
                IstanziaEntityCrGsof = False
                Exit Function
            End If
            If (oCleGsof.InitExt() = False) Then
                IstanziaEntityCrGsof = False
                Exit Function
            End If
            Try
                'Settare variabile di Form Chiamante        
                CType(oCleGsof, Object).ocleBusF.FormChiamante = Me.frmChiamante
            Catch ex As Exception

                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Integrazione di Business File con ordini non attiva"))
                Return False
            End Try
            'Settare variabile di Form Chiamante
            CType(oCleGsof, Object).ocleBusF.FormChiamante = Me.frmChiamante
            CType(oCleGsof, Object).ArchiviazioneMassiva = True
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Deserialises the XML file at oApp.AvvioProgrammaParametri into a PARAMETRI_ELABORAZIONE
    ''' object with XmlSerializer. It either returns True or throws an NTSException. A missing or
    ''' unreadable file fails in the StreamReader constructor and reaches the outer catch. The
    ''' NTSException thrown by the inner catch is also caught by the outer one and passed through
    ''' GestError a second time.
    ''' </summary>
    Public Overridable Function GetPARAMETRI_ELABORAZIONE(ByRef elabObject As PARAMETRI_ELABORAZIONE) As Boolean

        Try
            Dim percorsoParametri As String = oApp.AvvioProgrammaParametri
            Dim readerParamXML As System.IO.StreamReader = Nothing
            readerParamXML = New System.IO.StreamReader(percorsoParametri)

            Dim serializzatore As System.Xml.Serialization.XmlSerializer = Nothing
            serializzatore = New System.Xml.Serialization.XmlSerializer(GetType(PARAMETRI_ELABORAZIONE))
            Try
                elabObject = DirectCast(serializzatore.Deserialize(readerParamXML), PARAMETRI_ELABORAZIONE)
            Catch ex As Exception
                ' The reader is closed here because the Throw leaves the block, so the Close after
                ' the inner Try would not run.
                readerParamXML.Close()
                Throw New NTSException(GestError(ex, Me, "Errore nella lettura dei parametri dal file xml.", Me.oApp.InfoError, "", False))
            End Try
            readerParamXML.Close()
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "Errore nella lettura dei parametri dal file xml.", Me.oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Re-reads the whole parameter file, replaces only DA_DATA_AGGIORNAMENTO and writes the whole
    ''' object back, so all the other fields keep the values they had on disk.
    ''' </summary>
    Public Overridable Function AggiornaDataElaborazione(ByRef dataElab As String)

        Try
            Dim percorsoParametri As String = oApp.AvvioProgrammaParametri
            Dim elabObjec As PARAMETRI_ELABORAZIONE = Nothing
            If (Not GetPARAMETRI_ELABORAZIONE(elabObjec)) Then
                Return False
            End If
            ' ToShortDateString follows the current culture (for example dd/MM/yyyy under an
            ' Italian culture), and GetFiltroByFileBatch reads the value back with
            ' DateTime.TryParse under that same culture.
            elabObjec.DA_DATA_AGGIORNAMENTO = DateTime.Now.ToShortDateString
            Dim serializzatore As New XmlSerializer(GetType(PARAMETRI_ELABORAZIONE))

            ' This StreamWriter constructor truncates the existing file before the serialised
            ' object is written.
            Dim writer As New StreamWriter(percorsoParametri)
            serializzatore.Serialize(writer, elabObjec)
            writer.Close()

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "Errore nella scrittura del file  xml.", Me.oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Fills the filter structure, codOggetto and descrTipo from the XML parameter file. The checks
    ''' run in this order: A_DATA, DA_DATA, the update date, document numbers and series,
    ''' CODOGGETTO, then TIPO. Each validation failure raises a remote event with a message and
    ''' returns False. Exceptions, such as a non-numeric A_NUMDOC, are rethrown as NTSException.
    ''' </summary>
    Public Overridable Function GetFiltroByFileBatch(ByRef filtri As CLDHHAMAS.structFiltri, ByRef codOggetto As String, ByRef descrTipo As String) As Boolean
        Try
            Dim elabObjec As PARAMETRI_ELABORAZIONE = Nothing
            If (Not GetPARAMETRI_ELABORAZIONE(elabObjec)) Then
                Return False
            End If
            'filtri.aData      
            If (Not DateTime.TryParse(elabObjec.A_DATA, filtri.aData)) Then
                'manca data a 
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Data a non correttamente valorizzata"))
                Return False
            End If
            'filtri.daData  
            If (Not DateTime.TryParse(elabObjec.DA_DATA, filtri.daData)) Then
                'manca data da 
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Data da non correttamente valorizzata"))
                Return False
            End If
            'filtri.daDataAggiornamento   
            filtri.daDataAggiornamento = New DateTime(1900, 1, 1)
            ' An empty DA_DATA_AGGIORNAMENTO is accepted and keeps the default set just above;
            ' only a non-empty value that does not parse is rejected.
            If (elabObjec.DA_DATA_AGGIORNAMENTO <> String.Empty AndAlso Not DateTime.TryParse(elabObjec.DA_DATA_AGGIORNAMENTO, filtri.daDataAggiornamento)) Then
                'data aggiornamento non valida 
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Data aggiornamento non correttamente valorizzata"))
                Return False
            End If

            'filtri.aNumero 
            filtri.aNumero = CInt(elabObjec.A_NUMDOC)

            'filtri.aSerie 
            filtri.aSerie = elabObjec.A_SERIE

            'filtri.daNumero
            filtri.daNumero = elabObjec.DA_NUMDOC

            'filtri.daSerie
            filtri.daSerie = elabObjec.DA_SERIE

            'codOggetto 
            If (elabObjec.CODOGGETTO.Trim = String.Empty) Then
                'manca Cod oggetto 
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Cod oggetto non valorizzato."))
                Return False
            End If
            'Controllo se TIPO è valorizzato
            If (elabObjec.TIPO.Trim = String.Empty) Then
                'manca TIPO 
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "TIPO non valorizzato."))
                Return False
            End If

            ' Matching is trimmed and case-insensitive, so " doc_mag " gives "D". The codes
            ' produced equal the ORDINI, DOCUMENTI_DI_MAGAZZINO and OFFERTE_CRM constants that
            ' Elabora switches on.
            If (elabObjec.CODOGGETTO.Trim.ToUpper = "ORDINI") Then
                codOggetto = "O"
            ElseIf (elabObjec.CODOGGETTO.Trim.ToUpper = "DOC_MAG") Then
                codOggetto = "D"
            ElseIf (elabObjec.CODOGGETTO.Trim.ToUpper = "CRM_OFFERTE") Then
                codOggetto = "C"
            Else
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Cod oggetto non valorizzato correrttamente valori ammessi:" & "ORDINI" & " , " & "DOC_MAG" & " , " & "CRM_OFFERTE" & " ."))
                Return False
            End If

            'filtri.tipork
            filtri.tipork = elabObjec.TIPO

            'descrtipo
            descrTipo = GetDescrizioneTipo(codOggetto, elabObjec.TIPO)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Maps an object code and a document type to a label. The type is trimmed and upper-cased, so
    ''' "r" under "O" gives "Impegno cliente", while codiceOggetto must match exactly. Unknown
    ''' combinations and any exception give "".
    ''' </summary>
    Public Overridable Function GetDescrizioneTipo(ByVal codiceOggetto As String, ByVal tipo As String) As String

        Try
            Select Case codiceOggetto
                'Ordini
                Case "O"
                    Select Case (tipo.ToUpper.Trim)
                        Case "R" : Return "Impegno cliente"
                        Case "O" : Return "Ordine fornitore"
                        Case "H" : Return "Ordine di produzione"
                        Case "X" : Return "Impegno Trasferimento"
                        Case "Q" : Return "Preventivo"
                        Case "#" : Return "Impegno di commessa"
                        Case "V" : Return "Impegno cliente aperto"
                        Case "$" : Return "Ordine fornitore aperto"
                    End Select
                    'Documento Magazzino
                Case "D"
                    Select Case (tipo.ToUpper.Trim)
                        Case "A" : Return "Fattura Imm. emessa"
                        Case "D" : Return "Fattura Differita emesse"
                        Case "B" : Return "DDT emesso"
                        Case "C" : Return "Corrispettivo emesso"
                        Case "E" : Return "Nota di Addeb. emessa"
                        Case "F" : Return "Ric.Fiscale Emessa"
                        Case "I" : Return "Riemissione Ric.Fiscali"
                        Case "J" : Return "Nota Accr. ricevuta"
                        Case "L" : Return "Fattura Imm. ricevuta"
                        Case "K" : Return "Fattura Differita ricevuta"
                        Case "M" : Return "DDT ricevuto"
                        Case "N" : Return "Nota Accr. emessa"
                        Case "S" : Return "Fatt.Ric.Fisc. Emessa"
                        Case "T" : Return "Carico da produzione"
                        Case "W" : Return "Nota di prelievo"
                        Case "Z" : Return "Bolla di mov. interna"
                        Case "P" : Return "Fatt/Ric. fiscale diff. emessa"
                        Case "£" : Return "Nota Accr. differita emessa"
                        Case "(" : Return "Nota Accr. differita ricevuta"
                    End Select
                    'Offerte
                Case "C"
                    ' For offers only the type "!" has a label; any other type falls through to
                    ' the final Return "".
                    If (tipo.ToUpper.Trim = "!") Then
                        Return "Offerte"
                    End If
                Case Else
                    Return ""
            End Select
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Runs one archiving pass and returns True when the loop completes, even if some documents
    ''' failed; those failures go into the log file. In batch mode the incoming codOggetto,
    ''' descrTipo and filtri are replaced by the values from the parameter file. They are ByVal, so
    ''' the caller's copies are untouched. Any exception is thrown or raised as an event according
    ''' to GestErrorCallThrow, and in the event case the function yields False.
    ''' </summary>
    Public Overridable Function Elabora(ByVal bBatch As Boolean, ByVal codOggetto As String, ByVal descrTipo As String, ByVal filtri As CLDHHAMAS.structFiltri) As Boolean

        Dim dstDati As DataTable = New DataTable()

        Dim rsFiltri As NTSEventArgs = Nothing

        Dim isDocVend As Boolean = False
        Dim cCleOrgSor As CLEORGSOR = Nothing
        Dim cCleVeboll As CLEVEBOLL = Nothing
        Dim cCleVefdin As CLEVEFDIN = Nothing
        Dim cCleCrgsof As CLECRGSOF = Nothing

        Dim DataSetBF As DataSet = New DataSet()
        Dim ms As MemoryStream = Nothing
        Dim sw As StreamWriter = Nothing
        Dim nomeFileLog As String = ""
        Dim strIntestazioneRow As String = ""
        Dim vaInErrore As Boolean = False
        Dim descrizioneErrore As String = ""
        Dim esisteDocumentoInErrore As Boolean = False
        Dim erroreBF As String = ""
        Dim enMsgBoxTypeOld As ClsStrutture.enumMessaggeType
        Dim dataElab As String = ""

        Try

            ' The date is captured before any work starts and passed to AggiornaDataElaborazione
            ' at the end of a batch run.
            Dim dataSyst As DateTime = DateTime.Now()
            dataElab = dataSyst.ToShortDateString()

            If (bBatch) Then
                If (Me.GetFiltroByFileBatch(filtri, codOggetto, descrTipo) = False) Then
                    Return False
                End If
            End If

            ' The shared message mode is saved here, and the Finally block restores it on every
            ' exit, including the early returns before the loop.
            enMsgBoxTypeOld = CLEHHBUSF.TipoMessaggio
            ms = New MemoryStream()
            ' AutoFlush makes every WriteLine reach the MemoryStream at once, so ms.ToArray at the
            ' end sees the whole log without an explicit Flush.
            sw = New StreamWriter(ms)
            sw.AutoFlush = True
            sw.WriteLine("---  DOCUMENTI NON ELABORATI  ---")
            sw.WriteLine("----------------------------------")
            sw.WriteLine()
            ' A codOggetto that matches none of the constants runs no query, leaves dstDati empty
            ' and ends in the "no documents" message below.
            Select Case codOggetto
                Case ORDINI
                    If (Me.oCldhhAmas.GetOrdini(filtri, dstDati) = False) Then
                        Return False
                    End If
                    If (Not Me.IstanziaEntityOrgSor(cCleOrgSor)) Then
                        Return False
                    End If
                Case DOCUMENTI_DI_MAGAZZINO
                    If (Me.oCldhhAmas.GetDocumentiMagazzino(filtri, dstDati) = False) Then
                        Return False
                    End If

                    ' The type codes D, K, P, £ and ( are the deferred invoice and credit-note
                    ' types in GetDescrizioneTipo and are handled by the BEVEFDIN entity. Every
                    ' other type, for example "B", goes to BEVEBOLL. The type is upper-cased but
                    ' not trimmed.
                    Select Case filtri.tipork.ToUpper
                        Case "D", "K", "P", "£", "("
                            isDocVend = True
                        Case Else
                            isDocVend = False
                    End Select
                    If (isDocVend = False) Then
                        If Not Me.IstanziaEntityVeboll(cCleVeboll) Then
                            Return False
                        End If
                    Else
                        If Not Me.IstanziaEntityVeFdin(cCleVefdin) Then
                            Return False
                        End If
                    End If


                Case OFFERTE_CRM
                    If (Me.oCldhhAmas.GetOfferteCRM(filtri, dstDati) = False) Then
                        Return False
                    End If
                    If (Not Me.IstanziaEntityCrGsof(cCleCrgsof)) Then
                        Return False
                    End If

            End Select

            'Se non ci sono righe 
            If (dstDati.Rows.Count = 0) Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "Non ci sono documenti da elaborare con questi filtri"))
                Return False
            End If
            If (Not bBatch) Then
                ' Interactive runs ask for confirmation through an MSG_YESNO event. The run stops
                ' only if a listener sets RetValue to exactly "NO"; any other value continues.
                ' Batch runs skip the question.
                rsFiltri = New NTSEventArgs("MSG_YESNO", "ATTENZIONE: la procedura tenterà di archiviare " & dstDati.Rows.Count & " documenti" & vbCrLf & "Si desidera proseguire?")
                MyBase.ThrowRemoteEvent(rsFiltri)
                If (rsFiltri.RetValue = "NO") Then
                    Return False
                End If
            End If

            ' One message at a time, with the shared error list cleared first, so that GetErroriBF
            ' has a clean list when it collects Business File errors for a failed document.
            CLEHHBUSF.TipoMessaggio = ClsStrutture.enumMessaggeType.UnMessaggioAlVolta
            CLEHHBUSF.AzzeraListaMessaggiErrore()

            RaiseEvent AzzeraProgressBar(dstDati.Rows.Count)

            ' Each row is opened by its key columns and then archived with ArchiviazioneBF("U")
            ' through late binding. A failure to open writes "Errore in fase di apertura
            ' documento" into the block. A failure to archive adds only the entity's
            ' ErroriArchiviazione text and the Business File messages. All rows use the same
            ' DataSetBF.
            For Each riga As DataRow In dstDati.Rows
                descrizioneErrore = ""
                vaInErrore = False
                Select Case codOggetto

                    Case ORDINI
                        ' Order rows must carry the codditt, td_tipork, td_anno, td_serie and
                        ' td_numord columns returned by GetOrdini.
                        If (cCleOrgSor.ApriOrdine(NTSCStr(riga("codditt")), False, NTSCStr(riga("td_tipork")), NTSCInt(riga("td_anno")), NTSCStr(riga("td_serie")), NTSCInt(riga("td_numord")), DataSetBF)) Then
                            If Not CType(cCleOrgSor, Object).ArchiviazioneBF("U") Then
                                vaInErrore = True
                            End If
                        Else
                            vaInErrore = True
                            descrizioneErrore = "    Errore in fase di apertura documento"
                        End If
                        If (vaInErrore) Then
                            esisteDocumentoInErrore = True
                            sw.WriteLine()
                            ' The header identifies the failed document by type label, year,
                            ' series and number, so a failure can be found in the log.
                            strIntestazioneRow = "################  " & descrTipo & " - anno: " & NTSCInt(riga("td_anno")) & " - serie: " & NTSCStr(riga("td_serie")) & " - numero: " & NTSCInt(riga("td_numord")) & "  ################"
                            ' The "     Errore: " part is appended only when the entity's
                            ' ErroriArchiviazione text is non-blank. IIf evaluates both branches,
                            ' so the property is read twice.
                            descrizioneErrore = descrizioneErrore & NTSCStr(IIf(CType(cCleOrgSor, Object).ErroriArchiviazione.Trim() = "", "", "     Errore: " & CType(cCleOrgSor, Object).ErroriArchiviazione))
                            ' Collects and clears the shared Business File error list, so the next
                            ' failed document starts from an empty list.
                            erroreBF = GetErroriBF(CType(cCleOrgSor, Object).ocleBusF)
                            sw.WriteLine(strIntestazioneRow & descrizioneErrore & erroreBF)
                        End If
                    Case DOCUMENTI_DI_MAGAZZINO


                        Select Case isDocVend
                            Case False
                                ' Warehouse rows use the tm_* key columns returned by
                                ' GetDocumentiMagazzino, not the td_* columns used by orders and
                                ' offers.
                                If (cCleVeboll.ApriDoc(NTSCStr(riga("codditt")), False, NTSCStr(riga("tm_tipork")), NTSCInt(riga("tm_anno")), NTSCStr(riga("tm_serie")), NTSCInt(riga("tm_numdoc")), DataSetBF)) Then
                                    If Not CType(cCleVeboll, Object).ArchiviazioneBF("U") Then
                                        vaInErrore = True
                                    End If
                                Else
                                    vaInErrore = True
                                    descrizioneErrore = "   Errore in fase di apertura documento"
                                End If
                                If (vaInErrore) Then
                                    esisteDocumentoInErrore = True
                                    sw.WriteLine()
                                    strIntestazioneRow = "################  " & descrTipo & " - anno: " & NTSCInt(riga("tm_anno")) & " - serie: " & NTSCStr(riga("tm_serie")) & " - numero: " & NTSCInt(riga("tm_numdoc")) & "  ################"
                                    descrizioneErrore = descrizioneErrore & NTSCStr(IIf(CType(cCleVeboll, Object).ErroriArchiviazione.Trim() = "", "", "     Errore: " & CType(cCleVeboll, Object).ErroriArchiviazione))
                                    erroreBF = GetErroriBF(CType(cCleVeboll, Object).ocleBusF)
                                    sw.WriteLine(strIntestazioneRow & descrizioneErrore & erroreBF)
                                End If
                            Case True
                                ' Deferred documents are opened with the same arguments through
                                ' the BEVEFDIN entity built earlier.
                                If (cCleVefdin.ApriDoc(NTSCStr(riga("codditt")), False, NTSCStr(riga("tm_tipork")), NTSCInt(riga("tm_anno")), NTSCStr(riga("tm_serie")), NTSCInt(riga("tm_numdoc")), DataSetBF)) Then
                                    If Not CType(cCleVefdin, Object).ArchiviazioneBF("U") Then
                                        vaInErrore = True
                                    End If
                                Else
                                    vaInErrore = True
                                    descrizioneErrore = "    Errore in fase di apertura documento"
                                End If
                                If (vaInErrore) Then
                                    esisteDocumentoInErrore = True
                                    sw.WriteLine()
                                    strIntestazioneRow = "################  " & descrTipo & " - anno: " & NTSCInt(riga("tm_anno")) & " - serie: " & NTSCStr(riga("tm_serie")) & " - numero: " & NTSCInt(riga("tm_numdoc")) & "  ################"
                                    descrizioneErrore = descrizioneErrore & NTSCStr(IIf(CType(cCleVefdin, Object).ErroriArchiviazione.Trim() = "", "", "     Errore: " & CType(cCleVefdin, Object).ErroriArchiviazione))
                                    erroreBF = GetErroriBF(CType(cCleVefdin, Object).ocleBusF)
                                    sw.WriteLine(strIntestazioneRow & descrizioneErrore & erroreBF)
                                End If
                        End Select

                    Case OFFERTE_CRM
                        ' Offers also pass the revision from td_vers, and the log header below
                        ' includes it as "revisione".
                        If (cCleCrgsof.ApriOfferta(NTSCStr(riga("codditt")), False, NTSCStr(riga("td_tipork")), NTSCInt(riga("td_anno")), NTSCStr(riga("td_serie")), NTSCInt(riga("td_numord")), NTSCInt(riga("td_vers")), DataSetBF)) Then

                            If Not CType(cCleCrgsof, Object).ArchiviazioneBF("U") Then
                                vaInErrore = True
                            End If
                        Else
                            vaInErrore = True
                            descrizioneErrore = "    Errore in fase di apertura documento"
                        End If
                        If (vaInErrore) Then
                            esisteDocumentoInErrore = True
                            sw.WriteLine()
                            strIntestazioneRow = "################  " & descrTipo & " - anno: " & NTSCInt(riga("td_anno")) & " - serie: " & NTSCStr(riga("td_serie")) & " - numero: " & NTSCInt(riga("td_numord")) & " - revisione: " & NTSCInt(riga("td_vers")) & "  ################"
                            descrizioneErrore = descrizioneErrore & NTSCStr(IIf(CType(cCleCrgsof, Object).ErroriArchiviazione.Trim() = "", "", "     Errore: " & CType(cCleCrgsof, Object).ErroriArchiviazione))
                            erroreBF = GetErroriBF(CType(cCleCrgsof, Object).ocleBusF)
                            sw.WriteLine(strIntestazioneRow & descrizioneErrore & erroreBF)
                        End If
                End Select
                ' Raised once per row, so after the loop the progress total equals the row count
                ' given to AzzeraProgressBar.
                RaiseEvent IncrementaProgressBar(1)
            Next

            RaiseEvent AzzeraProgressBar(dstDati.Rows.Count)
            If (esisteDocumentoInErrore) Then

                ' Saved in AscDir under a name stamped to the second, for example
                ' Arch_Massiva_dd_MM_yyyy_HH_mm_ss.txt; File.WriteAllBytes overwrites a file with
                ' the same name.
                nomeFileLog = oApp.AscDir & "\" & "Arch_Massiva_" & Format(Now, "dd_MM_yyyy_HH_mm_ss") & ".txt"
                File.WriteAllBytes(nomeFileLog, ms.ToArray())
                ' In SBC mode the path goes to the listeners through EVENTO_APERTURA_FILE_SBC;
                ' otherwise Process.Start opens the file with the program associated with .txt.
                If (CLEHHBUSF.IsSBC) Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, nomeFileLog))
                Else
                    Process.Start(nomeFileLog)
                End If

            End If
            ' Closing is called on the Business File of the entity that was used, chosen by the
            ' same codOggetto and isDocVend values that chose it earlier.
            Select Case codOggetto

                Case ORDINI
                    CType(cCleOrgSor, Object).ocleBusF.ChiusuraForm()
                Case DOCUMENTI_DI_MAGAZZINO
                    If isDocVend Then
                        CType(cCleVefdin, Object).ocleBusF.ChiusuraForm()
                    Else
                        CType(cCleVeboll, Object).ocleBusF.ChiusuraForm()
                    End If
                Case OFFERTE_CRM
                    CType(cCleCrgsof, Object).ocleBusF.ChiusuraForm()
            End Select
            ' The update date in the parameter file is rewritten only when the run reaches this
            ' point; documents logged as failed do not prevent it.
            If (bBatch) Then
                AggiornaDataElaborazione(dataElab)
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If
        Finally
            ' Restores the message mode saved before the run, whether the method returned, failed
            ' or threw.
            CLEHHBUSF.TipoMessaggio = enMsgBoxTypeOld
        End Try

    End Function

    ''' <summary>
    ''' Builds the text of the Business File errors from the shared CLEHHBUSF list, reading it from
    ''' the last entry to the first, and then clears the list. For a list [A, B] the result is a
    ''' line break, "Errori Business File: ", then "----   B" and "----   A" on their own lines. It
    ''' returns "" when the list is empty or missing.
    ''' </summary>
    Public Overridable Function GetErroriBF(ByVal objBF As CLEHHBUSF) As String
        Try
            Dim ret As String = ""
            Dim stErrore As String = ""
            Dim listaMsg As System.Collections.Generic.List(Of GestoreMessaggi.ClsErrore) = Nothing
            listaMsg = CLEHHBUSF.GetListaMessaggiErrore()
            If (listaMsg IsNot Nothing) Then
                For i As Integer = listaMsg.Count - 1 To 0 Step -1
                    stErrore = listaMsg(i).Descrizione
                    ret = ret & vbCrLf & "----   " & stErrore
                Next
            End If
            'resetta
            CLEHHBUSF.AzzeraListaMessaggiErrore()

            ' The heading is added only when at least one non-blank message was collected.
            If (ret.Trim() <> "") Then
                ret = vbCrLf & "Errori Business File: " & ret
            End If

            Return ret
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ' When the error is raised as an event instead of thrown, an empty string is
                ' returned so Elabora can keep writing the log.
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                Return ""
            End If
        End Try
    End Function

End Class
