#Region "Imports"

Imports SytaVan.CLN__STD
Imports System.Xml
Imports System.Xml.XPath
Imports SytaVan.CLN_XML
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.CompilerServices
Imports SytaVan.CLN__LINQ
Imports System.Threading

#End Region

Partial Public Class CLEHHBUSF
	Inherits CLE__BASN


    ''' <summary>
    ''' Cached value of the VELTADEX_ApriConfrontoXML option. Empty means it has not been read yet.
    ''' Once a non-empty value is stored, CallVEFE and SetNumDocVEFE reuse it for the life of this
    ''' object, so a changed option needs a new instance. Only "S", in any case, enables the viewer.
    ''' </summary>
    Public sApriVefe As String


#Region "Fascicolazione automatica Fatture elettroniche"

    ''' <summary>
    ''' Imports a notification file for an archived invoice through objSdk and returns True only
    ''' when both module flags are on and the SDK reports success. The SDK error text is shown to
    ''' the user. When an exception is caught, GestException handles it and the function falls
    ''' through to the Boolean default, False. bMantieniFileOriginale is passed to the SDK
    ''' unchanged.
    ''' </summary>
    Public Overridable Function FattElettr_Console_AggiuntaManualeNotifica(ByVal strDittaBus As String _
                                                                  , ByVal idBusinessFile As Integer _
                                                                  , ByVal pathFile As String _
                                                                  , ByVal bMantieniFileOriginale As Boolean) As Boolean

        Dim strErrore As String = ""
        Try
            'Verifica se modulo integrazione con business e modulo fatturazione elettronica sono presenti
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            'chiamata SDK per cambio di stato
            If Not objSdk.SDK_FE_ImportNotifiche(DirectCast(oApp.Db, CLA__DBAS).Nome _
                                                  , strDittaBus _
                                                  , oApp.User.Nome _
                                                  , idBusinessFile _
                                                  , pathFile _
                                                  , bMantieniFileOriginale _
                                                  , strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Asks the SDK to move an archived invoice to statoDestinazione, a value passed through
    ''' unchecked. It has the same flag check, message handling and False-on-exception behaviour as
    ''' the notification import above.
    ''' </summary>
    Public Overridable Function FattElettr_Console_CambioStato(ByVal strDittaBus As String _
                                                                  , ByVal idBusinessFile As Integer _
                                                                  , ByVal statoDestinazione As String) As Boolean

        Dim strErrore As String = ""
        Try
            'Verifica se modulo integrazione con business e modulo fatturazione elettronica sono presenti
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            'chiamata SDK per cambio di stato
            If Not objSdk.SDK_FE_CambioStato(DirectCast(oApp.Db, CLA__DBAS).Nome _
                                                  , strDittaBus _
                                                  , oApp.User.Nome _
                                                  , idBusinessFile _
                                                  , statoDestinazione _
                                                  , strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the archived invoice XML, detects its format version and deserializes it into
    ''' objFattElettr. objFattElettr is reset first, so on any failure the caller gets Nothing. When
    ''' the XML fetch fails, that call shows its own message and strErrore is left untouched.
    ''' </summary>
    Public Overridable Function FattElettr_GetFatturaArchiviata(ByVal strDittaBus As String _
                                                              , ByVal idBusinessFile As Integer _
                                                              , ByRef objFattElettr As Object _
                                                              , ByRef nomeDocumento As String _
                                                              , ByRef strErrore As String) As Boolean

        Dim strPathFileXml As String = ""
        objFattElettr = Nothing
        Try
            ' The four-argument overload puts the local XML path into strPathFileXml and the
            ' original file name into nomeDocumento; that name is later used in error texts and as
            ' the prefix for attachment names.
            If FattElettr_Console_GetFileXmlFattElettr(strDittaBus _
                                                       , idBusinessFile _
                                                       , strPathFileXml _
                                                       , nomeDocumento) Then

                Dim versioneTrovataFatt As Utility.ClsVersione.VersioneFatturaElettronica
                ' The version is read from the file at strPathFileXml and decides which generated
                ' type the deserializer targets; without it the bytes cannot be mapped, so the
                ' method stops with a message that names the document.
                If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(strPathFileXml, versioneTrovataFatt) Then
                    strErrore = "Impossibile determinare la versione della fattura elettronica " & nomeDocumento
                    Return False
                End If

                ' The whole file is loaded into memory as text, decoded with the encoding that its
                ' byte order mark or XML declaration names, and then converted to a UTF-8 byte
                ' array for deserialization.
                If Not FattElettr_GetObjFattElettrStreamXml(versioneTrovataFatt _
                                                       , GetUTF8ByteArrayFileXml(strPathFileXml) _
                                                       , objFattElettr _
                                                       , strErrore) Then
                    Return False
                End If

                Return True
            End If
        Catch ex As Exception
            ' Exceptions are turned into message text for the caller to show, not handled by
            ' GestException, so no message is shown from inside this method.
            strErrore = ex.Message
        End Try
        ' Reached when the XML fetch fails or after an exception; in both cases objFattElettr is
        ' still Nothing because of the reset at the start.
        Return False
    End Function

    ''' <summary>
    ''' Loads the archived invoice and passes it with its document name to ScaricaAllegati. A load
    ''' failure is shown as an error, while an extraction failure is shown with the "MSG_INFO" key.
    ''' Both use the text left in strMsg, which the caller also receives.
    ''' </summary>
    Public Overridable Function FattElettr_ScaricaAllegati(ByVal ditta As String, ByVal idBusinessFile As Integer, ByRef strMsg As String) As Boolean
        Dim objFattElettr As Object = Nothing
        Dim nomeDocumento As String = ""
        Try
            If Not FattElettr_GetFatturaArchiviata(ditta, idBusinessFile, objFattElettr, nomeDocumento, strMsg) Then
                GestMessaggi("", True, strMsg)
                Return False
            End If

            If Not ScaricaAllegati(nomeDocumento, objFattElettr, strMsg) Then
                GestMessaggi("MSG_INFO", True, strMsg)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Renders every attachment of the first invoice body, one call per attachment, each under a
    ''' name built from the document name. Missing attachments and a client where IsSBC() is True
    ''' only produce an information message, so the function still returns True. False means the
    ''' load failed or an exception occurred.
    ''' </summary>
    Public Overridable Function FattElettr_VisualizzaAllegati(ByVal ditta As String, ByVal idBusinessFile As Integer, ByRef strMsg As String) As Boolean
        Dim objFattElettr As Object = Nothing
        Dim nomeDocumento As String = ""
        Dim HasAttachment As Boolean = False
        Dim strEstensione As String, docName As String
        Dim AttachmentCounter As Integer = 0

        Try
            If Not FattElettr_GetFatturaArchiviata(ditta, idBusinessFile, objFattElettr, nomeDocumento, strMsg) Then
                GestMessaggi("", True, strMsg)
                Return False
            End If

            ' objFattElettr is declared As Object, so this member access is late-bound; the
            ' property names must exist on whichever type was deserialized for the detected
            ' version. Only body index 0 is examined.
            If objFattElettr.FatturaElettronicaBody(0).Allegati IsNot Nothing Then
                ' When IsSBC() is True, HasAttachment stays False, so the loop below is skipped
                ' after the message.
                If Not IsSBC() Then
                    HasAttachment = True
                Else
                    'comunicare all'utente che la fattura contiene allegati ma che non è possibile visualizzarli quando si usa un client SBC
                    GestMessaggi("MSG_INFO", False, "La fattura contiene allegati ma non è possibile estrarli quando si usa un client SBC")
                End If
            Else
                GestMessaggi("MSG_INFO", False, "Non sono presenti allegati")
            End If

            If HasAttachment Then
                For Each objAttachment In objFattElettr.FatturaElettronicaBody(0).Allegati
                    ' The counter is increased before the name is built, so attachments are
                    ' numbered from 1 in document order.
                    AttachmentCounter += 1

                    If objAttachment.FormatoAttachment Is Nothing Then
                        strEstensione = ""
                    Else
                        ' A leading dot is added only when missing. For example, with
                        ' nomeDocumento "FT01", a second attachment with format "pdf" gives
                        ' "FT01_2.pdf", and ".PDF" gives "FT01_2.PDF". The case is kept as it is.
                        ' IIf evaluates both branches, which is harmless here because
                        ' FormatoAttachment is known to be non-Nothing.
                        strEstensione = NTSCStr(IIf(objAttachment.FormatoAttachment.StartsWith("."), objAttachment.FormatoAttachment, "." & objAttachment.FormatoAttachment).ToString())
                    End If
                    docName = nomeDocumento & "_" & AttachmentCounter & strEstensione

                    ' The attachment content is passed with the composed name; two attachments
                    ' never share a name because the counter makes each one unique.
                    FattElettr_RenderizzaFatturaElettronicaAllegato(objAttachment.Attachment, docName)
                Next
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

#End Region


#Region "Gestione file XML parte SDK integrazione Business"

    ''' <summary>
    ''' A convenience overload for callers that only need the local path; the original file name
    ''' returned by the SDK is discarded.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetFileXmlFattElettr(ByVal strDittaBus As String _
                                                                        , ByVal idBusinessFile As Integer _
                                                                        , ByRef pathFileXml As String) As Boolean
        Dim nomeFileOriginale As String = ""
        Return FattElettr_Console_GetFileXmlFattElettr(strDittaBus _
                                                       , idBusinessFile _
                                                       , pathFileXml _
                                                       , nomeFileOriginale)
    End Function

    ''' <summary>
    ''' Asks the SDK to write the invoice XML to a local path returned in pathFileXml. Failures are
    ''' shown here, so callers such as FattElettr_GetFatturaArchiviata only need to react to False.
    ''' After an exception the function returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function FattElettr_Console_GetFileXmlFattElettr(ByVal strDittaBus As String _
                                                                        , ByVal idBusinessFile As Integer _
                                                                        , ByRef pathFileXml As String _
                                                                        , ByRef nomeFileOriginale As String) As Boolean

        Dim strErrore As String = ""
        Try
            'Verifica se modulo integrazione con business e modulo fatturazione elettronica sono presenti
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloFatturazioneElettronicaAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business o fatturazione elettronica non presenti in BusinessFile")
                Return False
            End If

            If Not objSdk.SDK_FE_GetFileDaFE(DirectCast(oApp.Db, CLA__DBAS).Nome _
                                              , strDittaBus _
                                              , oApp.User.Nome _
                                              , idBusinessFile _
                                              , pathFileXml _
                                              , nomeFileOriginale _
                                              , strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

#Region "Aggiunta visualizzazione VEFE"
    ''' <summary>
    ''' Opens or refreshes the modeless comparison form only when the cached option is "S".
    ''' formQQVEFE is late-bound and must expose IsHandleCreated, Init, Show, SetParam and SetGrid.
    ''' The shared dataset, document number, document date, passive invoice name and SDI id travel
    ''' to the form in one CLE__CLDP.
    ''' </summary>
    Public Overridable Sub CallVEFE(ByVal dsShared As System.Data.DataSet, ByVal formQQVEFE As Object, ByVal numDoc As String, _
                           ByVal dataDoc As Date, ByVal dittaCorrente As String, ByVal nomeFattElettrPassiva As String, _
                           ByVal idSdi As String)
        Dim paramsVEFE = New CLE__CLDP
        Try
            If sApriVefe = "" Then
                sApriVefe = NTSCStr(ocldHhBusF.GetSettingBus("BNCGPRIN", "OPZIONI", ".", "VELTADEX_ApriConfrontoXML", "N", " ", "N"))
            End If

            If String.IsNullOrEmpty(sApriVefe) = False AndAlso sApriVefe.ToUpper() = "S" Then
                'ho bisogno del form di lavoro per aprirlo non modale
                paramsVEFE.strParam = "BNCGPRIN"
                paramsVEFE.ctlPar1 = dsShared
                paramsVEFE.strPar1 = NTSCStr(numDoc)
                paramsVEFE.ctlPar2 = dataDoc
                paramsVEFE.strPar2 = NTSCStr(nomeFattElettrPassiva)
                paramsVEFE.strPar3 = NTSCStr(idSdi)

                ' A form without a window handle is initialised with the application menu cast to
                ' CLE__MENU and the current company, then shown. A form that already has a handle
                ' only receives the new parameters and rebuilds its grid, so Init runs only while
                ' no handle exists.
                If Not formQQVEFE.IsHandleCreated Then 'ricrevare form vefe
                    'Invio dei parametr
                    formQQVEFE.Init(CType(oApp.oMenu, CLE__MENU), paramsVEFE, dittaCorrente)

                    formQQVEFE.Show()
                Else
                    formQQVEFE.SetParam(paramsVEFE)
                    formQQVEFE.SetGrid()
                End If
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Valorizza il numero documento nel form di VEFE
    ''' </summary>
    ''' <param name="formQQVEFE">Form per richiamare il formStandard</param>
    ''' <param name="Numero">Protocollo iva in invio</param>
    ''' <param name="serie">eventuale serie</param>
    ''' <remarks></remarks>
    Public Overridable Sub SetNumDocVEFE(ByVal formQQVEFE As Object, ByVal Numero As String, ByVal serie As String)

        ' Acts only on a form that is already open; if the option is off or the form has no
        ' handle, nothing happens.
        Dim paramsVEFE = New CLE__CLDP
        Try
            If sApriVefe = "" Then
                sApriVefe = NTSCStr(ocldHhBusF.GetSettingBus("BNCGPRIN", "OPZIONI", ".", "VELTADEX_ApriConfrontoXML", "N", " ", "N"))
            End If
            If String.IsNullOrEmpty(sApriVefe) = False AndAlso sApriVefe.ToUpper() = "S" Then
                If formQQVEFE.IsHandleCreated Then
                    Dim strNumDoc As String = ""
                    ' The series prefix is added only when it contains non-blank text. For
                    ' example, serie "A" with Numero "125" gives "A-125", while Nothing, "" or "
                    ' " gives "125".
                    If String.IsNullOrEmpty(serie) OrElse serie.Trim() = "" Then
                        strNumDoc = Numero
                    Else
                        strNumDoc = String.Format("{0}-{1}", serie, Numero)
                    End If

                    formQQVEFE.SetNumDocBus(strNumDoc)
                End If
            End If
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub
#End Region

#Region "Indicizzazione forzata"


    ''' <summary>
    ''' Builds one save descriptor per iteration, 2000 times over. Each descriptor holds a principal
    ''' entry for table testord and secondary entries for anagra, artico and tabcena, each with
    ''' fixed field values. After building it, the loop checks availability and sends the descriptor
    ''' to objSdk.SDKIndicizzazione. If all iterations complete, the function returns the Boolean
    ''' default, False.
    ''' </summary>
    Private Function TestBfIndicizzazione() As Boolean
        For i As Integer = 1 To 2000
            Dim objsalvataggio As New Utility.ClsBusSalvataggio
            objsalvataggio.UtenteBUS = "Admin"
            objsalvataggio.AziendaBus = "BUS2015SR6"
            objsalvataggio.DittaBUS = "PROVA"
            objsalvataggio.CodiceOggetto = "ORDINI"
            objsalvataggio.TipoOggetto = "R"
            objsalvataggio.Serie = " "
            objsalvataggio.Registro = "*"
            objsalvataggio.DataRowMappatura = Nothing
            objsalvataggio.Provenienza = Utility.enumTipoProvenienza.conNone
            Dim objInfo As New Utility.ClsInfoSalvataggio
            objInfo.bPrincipale = True
            objInfo.TabellaGestionale = "testord"
            objInfo.ListCampiValore = New Dictionary(Of String, String)
            objInfo.ListCampiValore.Add("AziendaBusiness", "BUS2015SR6")
            objInfo.ListCampiValore.Add("codditt", "PROVA")
            objInfo.ListCampiValore.Add("td_tipork", "R")
            objInfo.ListCampiValore.Add("td_anno", "2017")
            objInfo.ListCampiValore.Add("td_serie", " ")
            objInfo.ListCampiValore.Add("td_numord", NTSCStr(1))
            objsalvataggio.ListaInfoSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
            objsalvataggio.ListaInfoSalvataggio.Add(objInfo)
            objInfo = New Utility.ClsInfoSalvataggio
            objInfo.bPrincipale = False
            objInfo.TabellaGestionale = "anagra"
            objInfo.ListCampiValore = New Dictionary(Of String, String)
            objInfo.ListCampiValore.Add("AziendaBusiness", "BUS2015SR6")
            objInfo.ListCampiValore.Add("codditt", "PROVA")
            objInfo.ListCampiValore.Add("an_conto", "4010007")
            objsalvataggio.ListaInfoSalvataggio.Add(objInfo)
            objInfo = New Utility.ClsInfoSalvataggio
            objInfo.bPrincipale = False
            objInfo.TabellaGestionale = "artico"
            objInfo.ListCampiValore = New Dictionary(Of String, String)
            objInfo.ListCampiValore.Add("AziendaBusiness", "BUS2015SR6")
            objInfo.ListCampiValore.Add("codditt", "PROVA")
            objInfo.ListCampiValore.Add("ar_codart", "123")
            objsalvataggio.ListaInfoSalvataggio.Add(objInfo)
            objInfo = New Utility.ClsInfoSalvataggio
            objInfo.bPrincipale = False
            objInfo.TabellaGestionale = "tabcena"
            objInfo.ListCampiValore = New Dictionary(Of String, String)
            objInfo.ListCampiValore.Add("AziendaBusiness", "BUS2015SR6")
            objInfo.ListCampiValore.Add("codditt", "PROVA")
            objInfo.ListCampiValore.Add("tb_codcena", "1")
            objsalvataggio.ListaInfoSalvataggio.Add(objInfo)

            ' Returns True on the first iteration when Test_BusinessFile fails, and False when the
            ' integration module is disabled; either way the loop ends early.
            If Not Test_BusinessFile() Then
                Return True
            End If

            If Not IsModuloIntegrazioneAbilitato Then
                Return False
            End If

            Dim handleChiamante As Object
            If FormChiamante Is Nothing Then
                handleChiamante = 0
            Else
                handleChiamante = FormChiamante.Handle
            End If

            Dim strErrore As String = ""
            ' After each successful indexing call, the calling thread is blocked for 500 ms before
            ' the viewer form is closed. A failed call moves straight on to the next iteration.
            If objSdk.SDKIndicizzazione(objsalvataggio, strErrore) Then
                System.Threading.Thread.Sleep(TimeSpan.FromMilliseconds(500))
                objSdk.ChiudiFormVisualizzatoreIntBusiness()
            End If
        Next

    End Function


#End Region

    ''' <summary>
    ''' Gets the last-modification date for a category and filter set through a static SDK call,
    ''' after IstanziaOggettoSdk has made sure the SDK object exists. The function returns True
    ''' whenever the call completes, even if the SDK wrote something into strErrori, so callers must
    ''' check strErrori as well. An exception puts the full ex.ToString() text into strErrori and
    ''' returns False.
    ''' </summary>
    Public Overridable Function getDataUltMod(ByVal dittaBus As String _
                                              , ByVal nCategoria As Integer _
                                              , ByVal listaFiltri As Dictionary(Of Integer, String) _
                                              , ByRef strErrori As String _
                                              , ByRef datUltMod As Date) As Boolean
        Try
            If Not IstanziaOggettoSdk() Then
                Return False
            End If

            datUltMod = IntegrazioneSdk.ClsIntegrazioneSdk.GetDataUltMod(oApp.User.Nome _
                                                                          , dittaBus _
                                                                          , DirectCast(oApp.Db, CLA__DBAS).Nome _
                                                                          , nCategoria _
                                                                          , listaFiltri _
                                                                          , strErrori)
            Return True
        Catch ex As Exception
            strErrori = ex.ToString()
        End Try
    End Function
    ''' <summary>
    ''' Asks the SDK to download the files of a category, filtered by listaFiltri, into strPath. It
    ''' shares the getDataUltMod rules: True whenever the call completes, strErrori to be checked
    ''' separately, and False with the exception text on failure.
    ''' </summary>
    Public Overridable Function setFilePath(dittaBus As String, _
                                             nCategoria As Integer, _
                                             listaFiltri As Dictionary(Of Integer, String), _
                                             ByVal strPath As String, _
                                             ByRef strErrori As String) As Boolean
        Try
            If Not IstanziaOggettoSdk() Then
                Return False
            End If

            IntegrazioneSdk.ClsIntegrazioneSdk.setDowloadByCategoria(oApp.User.Nome, _
                                                                     dittaBus, _
                                                                     DirectCast(oApp.Db, CLA__DBAS).Nome, _
                                                                     nCategoria, _
                                                                     listaFiltri, _
                                                                     strPath, _
                                                                     strErrori)
            Return True
        Catch ex As Exception
            strErrori = ex.ToString()
        End Try
    End Function

    ''' <summary>
    ''' Asks the SDK to pack a category's filtered files into a zip under strPathZip; the SDK's
    ''' return value, exposed as strOutFileZip, is the file produced. On an exception strOutFileZip
    ''' keeps whatever value the caller passed in.
    ''' </summary>
    Public Overridable Function setFileZip(ByVal dittaBus As String, _
                                             ByVal nCategoria As Integer, _
                                             ByVal listaFiltri As Dictionary(Of Integer, String), _
                                             ByVal strPathZip As String, _
                                             ByRef strErrori As String, _
                                             ByRef strOutFileZip As String) As Boolean

        Try
            If Not IstanziaOggettoSdk() Then
                Return False
            End If

            strOutFileZip = IntegrazioneSdk.ClsIntegrazioneSdk.setZipByCategoria(oApp.User.Nome, dittaBus, DirectCast(oApp.Db, CLA__DBAS).Nome, nCategoria, listaFiltri, strPathZip, strErrori)

            Return True
        Catch ex As Exception
            strErrori = ex.ToString()
        End Try
    End Function


#Region "Azioni"

    ''' <summary>
    ''' Archives the selected action from the toolbar. It checks the module flags, validates the
    ''' call, builds the key list, then calls InserimentoDaSdk with object code "AZIONI". Every
    ''' early exit is silent here; only the validation step may show a message.
    ''' </summary>
    Public Overridable Sub Azioni_ArchiviazioneDaToolbar(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer)
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try
            'Se modulo archiviazione e Business non sono abilitati non esegue nessuna integrazione
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then
                Exit Sub
            End If

            'verifica fascicolazione
            Dim bCondizione1 As Boolean = False 'verifica se richiamato da maschera, titolario e evento ok
            bCondizione1 = Azioni_TestEventiBusinessFilePossibili(codditt, CodAzione, CodAnagra)
            If Not bCondizione1 Then Exit Sub           'se condizione non verificate non esegue fascicolazione

            objSalvataggio = New Utility.ClsBusSalvataggio

            'recupera dati per costruire la chiave
            objSalvataggio.ListaInfoSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
            ' The list is created just before this call so the key builder has a list to fill. If
            ' key building fails, nothing is sent to the SDK.
            If Not CLEHHCRAR.Azioni_CreazioneChiaviSalvataggio(coddAzienda, codditt, CodAzione, CodAnagra, objSalvataggio.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            ' It passes the same object code and argument pattern that
            ' Azioni_VisualizzazioneDaToolbarBF uses for viewing, so both work on the same
            ' archived items.
            InserimentoDaSdk("AZIONI", "", "*", "*", objSalvataggio)
            Exit Sub
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Gates every interactive action operation. It returns False silently when Test_BusinessFile
    ''' fails or no calling form is set. It shows a message for a zero action code, a zero customer
    ''' code or an empty company code, checked in that order, so only the first problem found is
    ''' reported. After an exception it returns the Boolean default, False.
    ''' </summary>
    Public Overridable Function Azioni_TestEventiBusinessFilePossibili(ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer) As Boolean
        Try
            If Not Test_BusinessFile() Then       'esce se Business file non esiste sul PC
                Return False
            End If

            If FormChiamante Is Nothing Then
                Return False
            End If

            'solo se richiamato dalla maschera e solo con codice DB e codice azione valorizzati
            'controllo che non tutti e due sono false perche se solo uno viene valorizzato deve controllare tutto
            If CodAzione = 0 Then
                GestMessaggi("", False, "Occorre selezionare una azione")
                Return False
            End If
            If CodAnagra = 0 Then
                GestMessaggi("", False, "Occorre selezionare un cliente valido")
                Return False
            End If

            'verifica che il chiamante metta il codice ditta 
            If codditt = "" Then
                GestMessaggi("", False, "Valorizzare codice ditta")
                Return False
            End If


            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs automatic foldering after an action is saved. This uses the non-interactive archive
    ''' flag rather than the interactive one. When bDelete is True nothing is done, and deletion
    ''' goes through Azioni_Cancellazione instead.
    ''' </summary>
    Public Overridable Sub Azioni_Salvataggio(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer, ByVal bDelete As Boolean)
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try
            'Se modulo archiviazione e Business non sono abilitati non esegue nessuna integrazione
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            'verifica fascicolazione
            If Not bDelete Then
                Dim bCondizione1 As Boolean = False 'verifica se richiamato da maschera, titolario e evento ok
                bCondizione1 = Azioni_TestEventiBusinessFilePossibili(codditt, CodAzione, CodAnagra)
                If Not bCondizione1 Then Exit Sub           'se condizione non verificate non esegue fascicolazione

                ' The descriptor filled by reference is not used after this call. Passing False
                ' for bTemporaneo selects the non-temporary form of foldering.
                Azioni_FascicolazioneAutomatica(coddAzienda, codditt, CodAzione, CodAnagra, False, objSalvataggio)
            End If

            Exit Sub
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Always replaces informazioniFascicolazione with a new instance, so anything the caller
    ''' passed in is lost. It fills the instance's key list, then runs
    ''' FascicolazioneAutomaticaPossibile before EseguiFascicolazioneAutomatica. The check must come
    ''' first, because the second call assumes the keys describe a folder that can be made
    ''' automatically. The optional flag is forwarded unchanged to the check.
    ''' </summary>
    Public Overridable Function Azioni_FascicolazioneAutomatica(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, Optional ByVal bVisMsgFascicoloNonAutomatico As Boolean = False) As Boolean
        Try
            informazioniFascicolazione = New Utility.ClsBusSalvataggio

            'recupera dati per costruire la chiave
            If Not CLEHHCRAR.Azioni_CreazioneChiaviSalvataggio(coddAzienda, codditt, CodAzione, CodAnagra, informazioniFascicolazione.ListaInfoSalvataggio) Then
                Return False
            End If

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "AZIONI", "", "", "", bVisMsgFascicoloNonAutomatico) Then Return False
            If Not EseguiFascicolazioneAutomatica("AZIONI", "", bTemporaneo, informazioniFascicolazione) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Shows the automatic folder for the selected action. Only the integration flag is required
    ''' here, not the archive flag. True is passed so the possibility check can show its message,
    ''' and VisualizzaFascicoloAutomatico receives the descriptor that foldering has just filled.
    ''' </summary>
    Public Overridable Sub Azioni_VisualizzaFascicoloAutomaticoDaToolbar(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Try

            'Se modulo archiviazione e Business non sono abilitati non esegue nessuna integrazione
            If Not IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            'verifica fascicolazione
            Dim bCondizione1 As Boolean = False 'verifica se richiamato da maschera, titolario e evento ok
            bCondizione1 = Azioni_TestEventiBusinessFilePossibili(codditt, CodAzione, CodAnagra)
            If Not bCondizione1 Then Exit Sub           'se condizione non verificate non esegue fascicolazione

            If Not Azioni_FascicolazioneAutomatica(coddAzienda, codditt, CodAzione, CodAnagra, False, informazioniFascicolazione, True) Then Exit Sub

            'richiamo SDK passandogli chiave firma e percorso directory
            VisualizzaFascicoloAutomatico("AZIONI", informazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the SDK search view for the selected action, using the same key list and "AZIONI"
    ''' arguments as archiving from the toolbar.
    ''' </summary>
    Public Overridable Sub Azioni_VisualizzazioneDaToolbarBF(ByVal coddAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer)
        Dim objRicerca As Utility.ClsBusSalvataggio = Nothing
        Try
            'Verifica se modulo integrazione con business e  ArchiviazioneDocumentale sono presenti
            If Not IsModuloIntegrazioneAbilitato Then
                Exit Sub
            End If

            Dim bCondizione1 As Boolean = False 'verifica se richiamato da maschera, titolario e evento ok
            bCondizione1 = Azioni_TestEventiBusinessFilePossibili(codditt, CodAzione, CodAnagra)
            If Not bCondizione1 Then
                Exit Sub
            End If


            objRicerca = New Utility.ClsBusSalvataggio

            'recupera dati per costruire la chiave
            If Not CLEHHCRAR.Azioni_CreazioneChiaviSalvataggio(coddAzienda, codditt, CodAzione, CodAnagra, objRicerca.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            VisualizzazioneDaSdk("AZIONI", "", "*", "*", objRicerca)
            Exit Sub
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the archived data of an action. It skips the interactive validation, so it also runs
    ''' without a calling form or messages. The database name from oApp.Db is used as the first key
    ''' argument where the other methods take coddAzienda from the caller.
    ''' </summary>
    Public Overridable Sub Azioni_Cancellazione(ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer)
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try
            'Se modulo archiviazione e Business non sono abilitati non cancellare niente
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            objSalvataggio = New Utility.ClsBusSalvataggio
            'recupera dati per costruire la chiave
            If Not CLEHHCRAR.Azioni_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome, codditt, CodAzione, CodAnagra, objSalvataggio.ListaInfoSalvataggio) Then
                Exit Sub
            End If

            CancellaDati("AZIONI", objSalvataggio)
            Exit Sub
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


#End Region




    ''' <summary>
    ''' Reads the DatiGenerali id first, because Insert_FE_XML needs it to link the rows being
    ''' inserted. The type code is fixed to "A" and bodyIndex selects the invoice body to store.
    ''' Error texts are appended to msgError with a line break, so messages from repeated calls
    ''' accumulate. An exception returns False and adds nothing to msgError.
    ''' </summary>
    Public Overridable Function InsertXML_Acquisto(objFattElettr As FattElettr_1_2.FatturaElettronicaType, bodyIndex As Integer, ByRef idDatiGenerali As Integer, ByRef msgError As String) As Boolean
        Dim blnRet As Boolean

        Dim tipoFattura As String = "A"
        Dim msgDatiGen As String = ""

        Try
            'Recupero ID DatiGen dell'xml appena inserito
            If Not ocldHhBusF.Get_IDDatiGenerali(idDatiGenerali, msgDatiGen) Then
                ' msgDatiGen is reused for both calls; because this call has succeeded when the
                ' insert runs, the text appended on an insert failure comes only from
                ' Insert_FE_XML.
                msgError &= msgDatiGen & vbCrLf
                Return False
            End If

            'Inserimento fattura elettronica in FE
            If Not ocldHhBusF.Insert_FE_XML(objFattElettr _
                                            , idDatiGenerali _
                                            , tipoFattura _
                                            , bodyIndex _
                                            , msgDatiGen) Then
                msgError &= msgDatiGen & vbCrLf
                Return False
            End If

            blnRet = True
        Catch ex As Exception
            blnRet = False
        End Try

        InsertXML_Acquisto = blnRet

    End Function


End Class
