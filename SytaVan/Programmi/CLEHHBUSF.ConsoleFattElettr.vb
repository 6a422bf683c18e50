' Provides electronic-invoice operations for a company: showing a received invoice as raw XML or
' through a renderer, opening a simplified console form after posting, and console actions that
' each delegate to objSdk. Most console methods first check two module-enabled flags, then call
' one SDK method with the database name, company code and current user name, and show the SDK
' error text through GestMessaggi on failure. Exceptions go to GestException; a method whose Catch
' has no Return yields False, the Boolean default. Manual import runs in a fixed order:
' deserialize the XML, check the seller against the current company, then import.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__BASN
Imports SytaVan.CLD__BASE
Imports SytaVan.CLE__APPL
Imports SytaVan.CLD_TMCO

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "FATTURA ELETTRONICA PASSIVE"

    ''' <summary>
    ''' Fetches the passive invoice bytes by file name and SDI id, then displays them in the chosen
    ''' format. Returns False when no bytes come back, when a renderer call fails or on any
    ''' exception; a format with no matching Case displays nothing and still returns True.
    ''' </summary>
    Public Overridable Function FattElettrPassive_RenderizzaDocumento(ByVal nomefattura As String, ByVal idSdi As String, ByVal pFormato As enumFattElettFormatoVisualizzazione, ByRef oWebBrowser As System.Windows.Forms.WebBrowser) As Boolean
        Try
            Dim bytesMinisteriale() As Byte = FattElettrPassive_GetXML(nomefattura, idSdi)

            ' A Nothing result means no XML was obtained; this method shows no message of its own,
            ' so the caller only sees False.
            If bytesMinisteriale Is Nothing Then
                Return False
            End If

            Select Case pFormato
                Case enumFattElettFormatoVisualizzazione.FEFV_XML
                    ' The raw XML is written under oApp.AscDir with a timestamp name: two-digit
                    ' day, month and year, then the hour on the 12-hour clock (hh), minutes and
                    ' seconds, so at 14:05:09 the time part is "020509".
                    Dim strFilePathXml As String = System.IO.Path.Combine(oApp.AscDir, Date.Now.ToString("ddMMyyhhmmss") & ".xml")
                    System.IO.File.WriteAllBytes(strFilePathXml, bytesMinisteriale)

                    ' The display target is picked in order: the supplied browser control, then
                    ' the SBC viewer, then the system's default handler for .xml files via
                    ' Process.Start.
                    If Not oWebBrowser Is Nothing Then
                        oWebBrowser.Navigate(strFilePathXml)
                    ElseIf IsSBC() Then
                        VisualizzaFileSuSbc(strFilePathXml)
                    Else
                        System.Diagnostics.Process.Start(strFilePathXml)
                    End If

                Case enumFattElettFormatoVisualizzazione.FEFV_Ministeriale
                    ' The Ministeriale and XSLTFormato2 cases share one renderer and differ only
                    ' in the Boolean passed to it; a False result from it is passed on as this
                    ' method's result.
                    If Not FattElettr_RenderizzaFatturaElettronica(bytesMinisteriale, False, oWebBrowser) Then Return False

                Case enumFattElettFormatoVisualizzazione.FEFV_XSLTFormato2
                    If Not FattElettr_RenderizzaFatturaElettronica(bytesMinisteriale, True, oWebBrowser) Then Return False
            End Select

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the simplified e-invoice console form after posting, but only when the
    ''' TNET_AbilitaFormSemplificata setting is on, at least one posted document's type is in the
    ''' SDK's list, and ocldHhBusF.ControlloAperturaFattureSemplificata approves. Returns True
    ''' whether or not the form opened; False only after an exception.
    ''' </summary>
    Public Overridable Function FattElettr_ApriConsolleSemplificata(ByVal dictionaryDocContabilizzati As Generic.Dictionary(Of Integer, String()), ByVal nAnnoDoc As Integer, ByVal codditt As String, ByVal bBatch As Boolean) As Boolean
        Dim actCLE__MENU As CLE__MENU = Nothing
        Dim objParent As CLE__CLDP = Nothing
        Dim bFormSemplificata As Boolean = False
        Dim bEnabled As Boolean = False
        Dim strTipiDoc As String = ""
        Dim listTipiDoc As New List(Of String)
        Try
            actCLE__MENU = oApp.oMenu
            ' The setting is read with default "0" and counts as enabled only when its upper-cased
            ' value equals "S", so "s" enables it while "0", "N" or blank do not.
            bFormSemplificata = IIf(CStr(actCLE__MENU.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "TNET_AbilitaFormSemplificata", "0", " ", "N")).ToUpper = "S", True, False)

            If bFormSemplificata AndAlso dictionaryDocContabilizzati.Count > 0 Then
                ' The allowed document types arrive as one comma-separated string; an empty or
                ' null string leaves the list empty, so no document can match. Split does not
                ' trim, so "A, B" yields "A" and " B" with a leading space.
                strTipiDoc = IntegrazioneSdk.ClsIntegrazioneSdk.TipiDocPerConsoleFattElettrSemplificata()
                If Not String.IsNullOrEmpty(strTipiDoc) Then
                    listTipiDoc.AddRange(strTipiDoc.Split(","c))
                End If

                ' Each dictionary value is a string array whose first element is tested as the
                ' document type; an empty array raises an exception that ends in False. The loop
                ' stops at the first match.
                For Each velem As KeyValuePair(Of Integer, String()) In dictionaryDocContabilizzati
                    ' stringToFind is a class-level field, not a local; it is assigned right
                    ' before Exists, which calls ValoreStringExists once per list entry with only
                    ' that entry as argument.
                    stringToFind = velem.Value(0)
                    If listTipiDoc.Exists(AddressOf ValoreStringExists) Then
                        bEnabled = True
                        Exit For
                    End If
                Next

                If bEnabled Then
                    If bFormSemplificata AndAlso dictionaryDocContabilizzati.Count > 0 Then
                        ' The check uses strDittaCorrente, while the child form below is opened
                        ' for codditt.
                        If ocldHhBusF.ControlloAperturaFattureSemplificata(strDittaCorrente, dictionaryDocContabilizzati) Then
                            ' Parameters reach the child form through CLE__CLDP: ctlPar1 carries
                            ' the posted-documents dictionary, ctlPar2 the document year and bPar1
                            ' the batch flag.
                            objParent = New CLE__CLDP
                            objParent.ctlPar1 = dictionaryDocContabilizzati
                            objParent.ctlPar2 = nAnnoDoc
                            objParent.bPar1 = bBatch
                            actCLE__MENU.RunChild("SytaVan", "FRMQQCOFE", "", codditt, "", "BNQQCOFE", objParent, "", True, True)
                        End If
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Non-batch overload: forwards with bBatch False.
    ''' </summary>
    Public Overridable Function FattElettr_ApriConsolleSemplificata(ByVal dictionaryDocContabilizzati As Generic.Dictionary(Of Integer, String()), ByVal nAnnoDoc As Integer, ByVal codditt As String) As Boolean
        Return FattElettr_ApriConsolleSemplificata(dictionaryDocContabilizzati, nAnnoDoc, codditt, False)
    End Function

    ''' <summary>
    ''' Asks the SDK for the final e-invoice progressive starting from valorePartenza; valoreFinale
    ''' and strErrore are handed to the SDK call. No message is shown on SDK failure; after an
    ''' exception GestException runs and the function falls through returning False.
    ''' </summary>
    Public Overridable Function GetProgressivoFatturaElettronica(ByVal valorePartenza As String, ByRef valoreFinale As String, ByRef strErrore As String) As Boolean
        Try
            ' IstanziaOggettoSdk must return True before objSdk is used; on failure the method
            ' returns False without calling the SDK.
            If Not IstanziaOggettoSdk() Then
                Return False
            End If

            If Not objSdk.GetProgressivoFatturaElettronica(valorePartenza, valoreFinale, strErrore) Then
                Return False
            End If
           
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Shows the reason to the user and discards the text.
    ''' </summary>
    Public Overridable Function FattElettr_Console_Utilizzabile() As Boolean
        Return FattElettr_Console_Utilizzabile("", True)
    End Function

    ''' <summary>
    ''' Reports whether both the integration module and the e-invoice module are enabled. With
    ''' mostraMessaggio True the reason goes to GestMessaggi; with False it is written to strMsg,
    ''' which is left unchanged on success.
    ''' </summary>
    Public Overridable Function FattElettr_Console_Utilizzabile(ByRef strMsg As String, ByVal mostraMessaggio As Boolean) As Boolean
        Try
            ' Or, unlike OrElse, evaluates both flags; the result is False if either flag is
            ' False.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                If mostraMessaggio Then
                    GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Else
                    strMsg = "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile"
                End If
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

#End Region
#Region "Funzioni per Console BF"

    ''' <summary>
    ''' Fills dtDati with console rows for the record ids in listaId of company strDittaBus; the SDK
    ''' also receives the database and user names from oApp.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetDatiConsoleBF(ByVal strDittaBus As String, ByVal listaId As List(Of Integer), ByRef dtDati As System.Data.DataTable) As Boolean
        Dim strErrore As String = ""
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            If Not objSdk.SDK_FE_GetConsolleBF(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaId, dtDati, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If


            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Unlike its siblings, this method returns False with no message when the modules are
    ''' disabled, so the caller must handle that case itself.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetStati(ByVal strDittaBus As String, ByRef dtStati As System.Data.DataTable) As Boolean
        Dim strErrore As String = ""
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                Return False
            End If

            If Not objSdk.SDK_FE_Stati_GetAllCollectionDataTable(oApp.Db.Nome, strDittaBus, oApp.User.Nome, dtStati, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Passes the whole id list to SDK_FE_Firma_ElencoFile in one call; any SDK error text is shown
    ''' and the method returns False.
    ''' </summary>
    Public Overridable Function FattElettr_Console_FirmaDocumenti(ByVal strDittaBus As String, ByVal listaIdBusinessFile As List(Of Integer)) As Boolean
        Dim strErrore As String = ""
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            If Not objSdk.SDK_FE_Firma_ElencoFile(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Updates the note only: numreg 0 and dataReg Nothing, which for a Date is its default value,
    ''' are forwarded to the full overload.
    ''' </summary>
    Public Overridable Function FattElettr_Console_UpdateCampiBf(ByVal strDittaBus As String, ByVal idBusinessFile As Integer, ByVal note As String) As Boolean
        Return FattElettr_Console_UpdateCampiBf(strDittaBus, idBusinessFile, note, 0, Nothing)
    End Function

    Public Overridable Function FattElettr_Console_UpdateCampiBf(ByVal strDittaBus As String, ByVal idBusinessFile As Integer, ByVal note As String, ByVal numreg As Integer, ByVal dataReg As Date) As Boolean
        Dim strErrore As String = ""
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            If Not objSdk.SDK_FE_Update_Dati_Consolle(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idBusinessFile, note, numreg, dataReg, strErrore) Then
                ' An SDK failure with empty error text returns False silently, so callers cannot
                ' count on a message having been shown.
                If Not String.IsNullOrEmpty(strErrore) Then
                    GestMessaggi("", True, strErrore)
                End If
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Forwards newLayout False to the full overload.
    ''' </summary>
    Public Overridable Function FattElettr_Console_VisualizzaConXslt(ByVal strDittaBus As String, ByVal idBusinessFile As Integer, ByRef strFile As String) As Boolean
        Return FattElettr_Console_VisualizzaConXslt(strDittaBus, idBusinessFile, strFile, False)
    End Function

    Public Overridable Function FattElettr_Console_VisualizzaConXslt(ByVal strDittaBus As String, ByVal idBusinessFile As Integer, ByRef strFile As String, ByVal newLayout As Boolean) As Boolean
        Dim strErrore As String = ""
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            ' strFile is passed by reference to SDK_FE_StampaPdfDaFEXML and holds whatever that
            ' call sets; newLayout is forwarded as the last argument.
            If Not objSdk.SDK_FE_StampaPdfDaFEXML(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idBusinessFile, strFile, strErrore, newLayout) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Outside SBC the SDK is asked to display directly (Not IsSBC() is True); on SBC the
    ''' dictionary returned through dicionaryResp is handed to AperturaVisualizzatoreSbc, whose
    ''' failure also yields False.
    ''' </summary>
    Public Overridable Function FattElettr_Console_Visualizzatore(ByVal dittaBus As String, ByVal listaIdBusinessFile As List(Of Integer)) As Boolean
        Dim strErrore As String = ""
        Dim dicionaryResp As Dictionary(Of Integer, List(Of Integer)) = Nothing
        Try

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            If Not objSdk.SDK_FE_Visualizza(oApp.Db.Nome, dittaBus, oApp.User.Nome, listaIdBusinessFile, dicionaryResp, Not IsSBC(), strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            If IsSBC() Then
                If Not AperturaVisualizzatoreSbc(dittaBus, dicionaryResp) Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sends the listed files and reports the count through numFattureInviate. The Boolean result
    ''' of SDK_FE_InvioSDI is not read: success is judged only by strErrore being blank after Trim,
    ''' so whitespace-only text counts as success.
    ''' </summary>
    Public Overridable Function FattElettr_Console_InvioASdi(ByVal strDittaBus As String, ByVal listaIdBusinessFile As List(Of Integer), ByRef numFattureInviate As Integer) As Boolean

        Dim strErrore As String = ""
        Try

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            objSdk.SDK_FE_InvioSDI(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, numFattureInviate, strErrore)

            If strErrore.Trim <> "" Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sets one console record through the SDK with an empty string as fifth argument; as with
    ''' sending, the outcome is read from strErrore, not from the return value.
    ''' </summary>
    Public Overridable Function FattElettr_Console_SetInviatoASdi(ByVal strDittaBus As String, ByVal IdConsolleBusinessFile As Integer) As Boolean
        Dim strErrore As String = ""
        Try

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            objSdk.SDK_FE_SetStatoInciatoSDI(oApp.Db.Nome, strDittaBus, oApp.User.Nome, IdConsolleBusinessFile, "", strErrore)

            If strErrore.Trim <> "" Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills numGiorniRecupero through the SDK; success is decided by strErrore being blank after
    ''' Trim.
    ''' </summary>
    Public Overridable Function FattElettr_Console_NumeroGiorniRecuperoEmail(ByVal strDittaBus As String, ByRef numGiorniRecupero As Integer) As Boolean
        Dim strErrore As String = ""
        Try

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If
            objSdk.SDK_FE_GetNumeroGiorniRecuperoEmail(oApp.Db.Nome, strDittaBus, oApp.User.Nome, numGiorniRecupero, strErrore)
            If strErrore.Trim <> "" Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Forwards the start date and the keep flag to SDK_FE_RecuperoNotifiche and shows its error
    ''' text on failure.
    ''' </summary>
    Public Overridable Function FattElettr_Console_LetturaNotificheSdi(ByVal strDittaBus As String, ByVal dataInizioRecupero As Date, ByVal bMantieniNotifiche As Boolean) As Boolean
        Dim strErrore As String = ""
        Try

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If
            If Not objSdk.SDK_FE_RecuperoNotifiche(oApp.Db.Nome, strDittaBus, oApp.User.Nome, dataInizioRecupero, bMantieniNotifiche, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills dttNotifiche with the notifications of record idFattura; the constant True is
    ''' forwarded unchanged to the SDK.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetNotificheSdiFattura(ByVal strDittaBus As String, ByVal idFattura As Integer, ByRef dttNotifiche As System.Data.DataTable) As Boolean
        Dim strErrore As String = ""
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            If Not objSdk.SDK_FE_GetNotificheByIdRecord(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idFattura, True, dttNotifiche, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' The SBC check comes before the module check, so on SBC the unavailability message appears
    ''' even when the modules are disabled.
    ''' </summary>
    Public Overridable Function FattElettr_Console_VisualizzaNotifica(ByVal strDittaBus As String, ByVal idNotifica As Integer) As Boolean
        Dim strErrore As String = ""
        Try

            If IsSBC() Then
                GestMessaggi("", False, "Funzionalità non disponibile su SBC")
                Return False
            End If

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If
            If Not objSdk.SDK_FE_ViewNotifica(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idNotifica, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If


            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Passes idNotifica to SDK_FE_DeleteNotifica; no confirmation prompt is shown in this method.
    ''' </summary>
    Public Overridable Function FattElettr_Console_CancellaNotifica(ByVal strDittaBus As String, ByVal idNotifica As Integer) As Boolean
        Dim strErrore As String = ""
        Try

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If
            If Not objSdk.SDK_FE_DeleteNotifica(oApp.Db.Nome, strDittaBus, oApp.User.Nome, idNotifica, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload: shows errors to the user and drops the warning and error texts
    ''' collected in the two locals.
    ''' </summary>
    Public Overridable Function FattElettr_Console_AggiuntaManualeDocumento(ByVal strDittaBus As String, ByVal pathFile As String, ByVal bMantieniFileOriginale As Boolean, ByRef idBusinessFile As Integer, ByRef tipoDoc As String, ByRef dataFattura As Date, ByRef codFiscale As String, ByRef partitaIva As String, ByRef numFattElettr As String, ByRef ragSociale As String, ByRef serie As String, ByRef numDoc As Integer) As Boolean
        Dim strWarning As String = ""
        Dim strErrori As String = ""
        Return FattElettr_Console_AggiuntaManualeDocumento(strDittaBus, pathFile, bMantieniFileOriginale, idBusinessFile, tipoDoc, dataFattura, codFiscale, partitaIva, numFattElettr, ragSociale, serie, numDoc, True, strWarning, strErrori)
    End Function

    ''' <summary>
    ''' Runs three steps in order, stopping at the first failure: SDK_FE_GetXMLDeserialized,
    ''' FattElettr_Console_ControlloValiditaDati, then SDK_FE_ImportManuale. Only the import step
    ''' shows a message under bVisualizzaErrori; the first two steps just return False with
    ''' strErrori as they left it. The ByRef invoice fields are handed to the import call.
    ''' </summary>
    Public Overridable Function FattElettr_Console_AggiuntaManualeDocumento(ByVal strDittaBus As String, ByVal pathFile As String, ByVal bMantieniFileOriginale As Boolean, ByRef idBusinessFile As Integer, ByRef tipoDoc As String, ByRef dataFattura As Date, ByRef codFiscale As String, ByRef partitaIva As String, ByRef numFattElettr As String, ByRef ragSociale As String, ByRef serie As String, ByRef numDoc As Integer, ByVal bVisualizzaErrori As Boolean, ByRef strWarning As String, ByRef strErrori As String) As Boolean
        Dim objFatturaElettronica As Object = Nothing
        ' versione starts at the enum's default value and is handed to the deserializer before the
        ' check uses it to pick the cast.
        Dim versione As New Utility.ClsVersione.VersioneFatturaElettronica
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile"
                If bVisualizzaErrori Then
                    GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                End If
                Return False
            End If

            If Not objSdk.SDK_FE_GetXMLDeserialized(pathFile, versione, objFatturaElettronica, strErrori, False) Then
                Return False
            End If

            ' The check must precede the import so a document whose seller does not match the
            ' current company never reaches SDK_FE_ImportManuale.
            If Not FattElettr_Console_ControlloValiditaDati(versione, objFatturaElettronica, strWarning, strErrori) Then
                Return False
            End If

            If Not objSdk.SDK_FE_ImportManuale(oApp.Db.Nome, strDittaBus, oApp.User.Nome, pathFile, bMantieniFileOriginale, idBusinessFile, dataFattura, codFiscale, partitaIva, numFattElettr, ragSociale, tipoDoc, serie, numDoc, strErrori, True) Then
                If bVisualizzaErrori Then
                    GestMessaggi("", True, strErrori)
                End If
                Return False
            End If

            Return True
        Catch ex As Exception
            ' The exception message is kept in strErrori whatever bVisualizzaErrori says, and the
            ' function returns False by falling through.
            strErrori = ex.Message
            If bVisualizzaErrori Then
                GestException(ex)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Accepts the invoice only if its seller (CedentePrestatore) matches the current company by
    ''' VAT number or tax code and, unless the recipient code is XXXXXXX, the buyer check through
    ''' ocldHhBusF.FattElettr_Console_IsCliente succeeds. Returns False with strErrori set on
    ''' rejection or exception; strWarning may be filled while still returning True.
    ''' </summary>
    Public Overridable Function FattElettr_Console_ControlloValiditaDati(ByVal versione As Utility.ClsVersione.VersioneFatturaElettronica, ByVal objFatturaElettronica As Object, ByRef strWarning As String, ByRef strErrori As String) As Boolean
        Dim strCedPres_IVA As String = ""
        Dim strCedPres_CF As String = ""
        Dim strCess_IVA As String = ""
        Dim strCess_CF As String = ""
        Dim strAzi_IVA As String = ""
        Dim strAzi_CF As String = ""
        Dim dttAnagrDitte As New DataTable
        Dim entro As Boolean = False
        Dim bConsolle As Boolean = False
        Dim errore As String = ""
        Try

            ' Only versions 1.2 and 1.2.1 are read. For any other version, or a Nothing object,
            ' every seller string stays empty; each company value is compared only when non-empty,
            ' so nothing can match and the document is rejected.
            Select Case versione
                Case Utility.ClsVersione.VersioneFatturaElettronica.VER_1_2, Utility.ClsVersione.VersioneFatturaElettronica.VER_1_2_1

                    Dim objFatturaElettronicaCast As FattElettr_1_2.FatturaElettronicaType
                    objFatturaElettronicaCast = CType(objFatturaElettronica, FattElettr_1_2.FatturaElettronicaType)
                    If Not objFatturaElettronicaCast Is Nothing Then

                        ' IdFiscaleIVA of the seller is read without a Nothing check; if it is
                        ' absent the exception ends in the Catch with False.
                        strCedPres_IVA = objFatturaElettronicaCast.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice

                        If Not String.IsNullOrEmpty(objFatturaElettronicaCast.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale) Then
                            strCedPres_CF = objFatturaElettronicaCast.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale
                        End If

                        If Not objFatturaElettronicaCast.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA Is Nothing Then
                            strCess_IVA = objFatturaElettronicaCast.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice
                        End If

                        If Not objFatturaElettronicaCast.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale Is Nothing Then
                            strCess_CF = objFatturaElettronicaCast.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale
                        End If

                        ' The recipient code is upper-cased first, so "xxxxxxx" also sets
                        ' bConsolle.
                        If objFatturaElettronicaCast.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario.ToUpper() = "XXXXXXX" Then
                            bConsolle = True
                        End If

                    End If
            End Select


            ' Loads the company record from TABANAZ; its VAT number and tax code are used only
            ' when exactly one row comes back and the fields are not DBNull, otherwise they stay
            ' empty and the document is rejected below.
            ocldHhBusF.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "0", "", dttAnagrDitte, "", "", "")

            If dttAnagrDitte.Rows.Count = 1 Then
                If Not dttAnagrDitte.Rows(0)("tb_azpiva") Is DBNull.Value Then
                    strAzi_IVA = NTSCStr(dttAnagrDitte.Rows(0)("tb_azpiva"))
                End If
                If Not dttAnagrDitte.Rows(0)("tb_azcodf") Is DBNull.Value Then
                    strAzi_CF = NTSCStr(dttAnagrDitte.Rows(0)("tb_azcodf"))
                End If
            End If

            ' se la partita iva o il cod fiscale cedente prestatrore sono diversi rispetto a quelli della ditta bs non si importa il documento
            entro = False
            ' Match rule, e.g. company VAT "A", tax code "B": an XML seller with VAT "A" and no
            ' tax code passes the first test; VAT "C" with tax code "B" passes the second; VAT "C"
            ' with tax code "D" fails both. Values are compared as they stand, without trimming.
            If Not entro And Not String.IsNullOrEmpty(strAzi_IVA) Then
                If strAzi_IVA = strCedPres_IVA Then
                    entro = True
                End If
            End If
            If Not entro And Not String.IsNullOrEmpty(strAzi_CF) Then
                If strAzi_CF = strCedPres_CF Then
                    entro = True
                End If
            End If

            If Not entro Then
                ' The message lists both sides' values and, when bConsolle is True, adds a line
                ' about the XXXXXXX channel.
                strErrori = "Non è possibile importare il documento in quanto la partita iva e\o il codice fiscale del cedente prestatore (P.IVA: " & strCedPres_IVA & " - C.F.: " & strCedPres_CF & ") è diversa quella della ditta corrente (P.IVA:" & strAzi_IVA & " - C.F.: " & strAzi_CF & ")." & IIf(bConsolle = True, vbCrLf & "Se la fattura è mandata al canale SDI 'Consolle' il cedente prestatore nell'XML deve essere uguale a quello della ditta corrente", "")
                Return False
            End If

            ' se il codice destinatario è XXXXXXX non deve controllare l'esistenza del cliente
            If bConsolle = False Then
                ' entro is True at this point and is passed on to the buyer check; a False return
                ' means the check itself failed, and its error text is prefixed.
                If Not ocldHhBusF.FattElettr_Console_IsCliente(strDittaCorrente, strCess_CF, strCess_IVA, entro, strWarning, errore) Then
                    strErrori = "Errore durante il controllo di esistenza del cessionario committente: " & errore
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            ' Exceptions, including a failed cast or a missing header element, end here with the
            ' message in strErrori and a False return.
            strErrori = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Unlike FattElettr_Console_InvioASdi, success here follows the SDK's Boolean result;
    ''' numFattureInviate is handed to SDK_FE_InvioFattureDocEasy.
    ''' </summary>
    Public Overridable Function FattElettr_Console_InvioDocEasy(ByVal strDittaBus As String, ByVal listaIdBusinessFile As Generic.List(Of Integer), ByRef numFattureInviate As Integer) As Boolean
        Dim strErrore As String = ""
        Try

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If


            If Not objSdk.SDK_FE_InvioFattureDocEasy(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, numFattureInviate, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Passes the id list to SDK_FE_ControlloStatoDocEasy and reports only success or failure; no
    ''' status data is returned to the caller.
    ''' </summary>
    Public Overridable Function FattElettr_Console_StatoDocEasy(ByVal strDittaBus As String, ByVal listaIdBusinessFile As Generic.List(Of Integer)) As Boolean
        Dim strErrore As String = ""
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If


            If Not objSdk.SDK_FE_ControlloStatoDocEasy(oApp.Db.Nome, strDittaBus, oApp.User.Nome, listaIdBusinessFile, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


#End Region

End Class
