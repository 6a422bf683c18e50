''' <summary>
''' Entity of the generic barcode print (BEHHSTBG): it prints barcodes not tied to a document
''' through the Business File hook (BEHHBUSF), which builds each barcode with the SDK.
''' </summary>
Public Class CLEHHSTBG
    Inherits CLE__BASN

    Public ocleBusF As CLEHHBUSF = Nothing

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' The form sets itself as the hook's calling form right after Init, so the hook is made here.
        Return IstanziaObjInterfacciaBF()
    End Function

    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            If ocleBusF.IsBusinessFileAggiornato = False Then Return False
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return False
    End Function

    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Return ocleBusF.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return ocleBusF.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

    Public Overridable Function IstanziaObjInterfacciaBF() As Boolean
        Dim strErrore As String = ""
        Dim clsBF As Object = Nothing

        If ocleBusF IsNot Nothing Then Return True
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEHHSTBG", "BEHHBUSF", clsBF, strErrore, False, "", "") = False Then
            Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity BEHHBUSF:" & vbCrLf & "|" & strErrore & "|"))
        End If
        ocleBusF = clsBF
        RemoveHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        AddHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        If ocleBusF.Init(oApp, oScript, oCleComm, "", False, "", "") = False Then Return False
        ocleBusF.Entity = Me
        Return True
    End Function

    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
        ThrowRemoteEvent(e)
    End Sub

    ''' <summary>
    ''' Prints nNumBarcode generic barcodes, each a new code of the SDK. Stops at the first code
    ''' the SDK cannot build.
    ''' </summary>
    Public Overridable Function StampaBarcodeGenerico(ByVal nNumBarcode As Integer) As Boolean
        Dim strBarcode As String = ""
        Dim strErrori As String = ""
        Try
            If Not ocleBusF.IsModuloIntegrazioneAbilitato Then Return False
            For i As Integer = 1 To nNumBarcode
                strBarcode = ""
                If Not ocleBusF.objSdk.CosruisciStringaPerBarcode_Generica(strBarcode, strErrori) Then
                    ocleBusF.GestMessaggi("", True, strErrori)
                    Return False
                End If
                If Not ocleBusF.StampaBarcode(True, strBarcode) Then Return False
            Next
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return False
    End Function

End Class
