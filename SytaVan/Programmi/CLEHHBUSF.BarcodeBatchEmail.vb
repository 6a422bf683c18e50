' Wraps an integration SDK object for a document archive so the host application can use it.
' Covered tasks are barcode printing through the calling form's report engine, barcode or batch
' archiving, searching and downloading linked files, email archiving, digital-signature login and
' folder-code lookups. Most methods follow one pattern: gate on IsModuloIntegrazioneAbilitato or
' IstanziaOggettoSdk, fill a Utility.ClsBusSalvataggio with user, database name, company and
' object keys, make one objSdk call, then route error text to GestMessaggi or exceptions to
' GestException. The objSdk field is the shared state: nearly every method reads it, and
' ChiusuraForm releases it unless bIstanzaSingolaBF is set. Email archiving runs in order:
' Email_VerificaEmailGiaArchiviata, then
' Email_CostruzioneXmlPerArchiviazioneTramiteInterfacciaOutlook builds the data, which
' Email_AperturaMascheraPerArchiviazioneTramiteInterfacciaOutlook writes to disk and hands to an
' executable.
Imports System.IO
Partial Public Class CLEHHBUSF
    Inherits CLE__BASN




    ''' <summary>
    ''' Returns True when there is nothing to close or closing succeeds; after an exception it falls
    ''' through and returns the Boolean default, False, as do the other Boolean functions here whose
    ''' Catch has no Return.
    ''' </summary>
    Public Overridable Overloads Function ChiusuraForm() As Boolean
        'Verifica preventiva invocazione BF
        Try
            If Not Test_BusinessFile() Then
                Return True
            End If

            If Not objSdk Is Nothing Then
                'Se il parametro di attivazione istanza singola del BF è a Si, l'oggetto sdk non va mai distrutto
                If bIstanzaSingolaBF = False Then
                    objSdk.SDK_ChiudiForm()
                    objSdk.Dispose()
                    ' Clearing the reference makes later "Is Nothing" checks, such as the Finally
                    ' in GetCategoriaByCodice, skip the released object.
                    objSdk = Nothing
                End If
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Prints a barcode through the calling form's menu report engine and returns False when there
    ''' is no calling form or report initialisation yields Nothing. bGenerico selects the generic
    ''' report and always suppresses preview; otherwise preview depends on
    ''' bStampaBarcodeDirettamenteSuCarta.
    ''' </summary>
    Public Overridable Function StampaBarcode(ByVal bGenerico As Boolean, ByVal stringaBarcode As String, Optional ByVal tipoDoc As String = "", Optional ByVal stringaInfoBarcode As String = "") As Boolean
        Dim txtCodAzi As String = ""
        Dim stRepVELTADEXBarcode As String = ""
        Dim strSelForm As String = ""
        Dim rptArray As Object
        Dim strFileLayout As String = "VELTADEX_BarcodeBusinessFile.rpt"
        Dim i As Integer
        Dim j As Integer

        Dim objMenu As CLE__MENU = Nothing
        Dim forzaNoPreview As Short = 0

        'Gestione record
        Try
            'Controlla se esiste una form chiamante
            If FormChiamante Is Nothing Then
                Return False
            End If

            objMenu = FormChiamante.oMenu

            'Gestione stampa range
            txtCodAzi = FormChiamante.strNomeFile.Substring(0, 1) & "S" & FormChiamante.strNomeFile.Substring(2, 6)
            If bGenerico Then
                stRepVELTADEXBarcode = "RepVELTADEXBarcodeGen"
                forzaNoPreview = 1
            Else
                stRepVELTADEXBarcode = "RepVELTADEXBarcode"

                If bStampaBarcodeDirettamenteSuCarta = True Then
                    forzaNoPreview = 1
                Else
                    forzaNoPreview = 0
                End If
            End If

            strSelForm = ""
            ' The multireport no-view flag is forced only around ReportPEInit and restored right
            ' after; the Finally restores it again so an exception in init or in the loop cannot
            ' leave it forced.
            objMenu.oCrpe.NTSPROJECT_bForceNoViewFormMultireport = True
            rptArray = objMenu.ReportPEInit(Entity.strDittaCorrente, FormChiamante, txtCodAzi, stRepVELTADEXBarcode, tipoDoc, 0, forzaNoPreview, strFileLayout, False, "Stampa Barcode", False)
            RestoreDefaultForceNoViewFormMultireport()
            If rptArray Is Nothing Then Return False
            ' The second dimension of rptArray indexes report blocks from 1. Row 0 holds the job
            ' number, row 2 the selection formula, rows 3 to 12 formula names and rows 13 to 22
            ' their expressions.
            For i = 1 To UBound(rptArray, 2) 'blocchi
                'setto le formule fisse
                objMenu.PESetFormula(NTSCInt(rptArray.GetValue(0, i)), "STRING_TO_ENCODE", ConvStrRpt(stringaBarcode))
                objMenu.PESetFormula(NTSCInt(rptArray.GetValue(0, i)), "DESCR_ESTESA", ConvStrRpt(stringaInfoBarcode))

                'Setto la selection del form
                objMenu.PESetSelectionFormula(NTSCInt(rptArray.GetValue(0, i)), FormChiamante.CrpeResolveFormula(FormChiamante, rptArray.GetValue(2, i), strSelForm))
                For j = 3 To 12
                    ' Blank formula names are skipped; name row j pairs with expression row j+10,
                    ' e.g. j=3 takes its value from row 13.
                    If Trim(rptArray.GetValue(j, i)) <> "" Then objMenu.PESetFormula(NTSCInt(rptArray.GetValue(0, i)), rptArray.GetValue(j, i), FormChiamante.CrpeResolveFormula(FormChiamante, rptArray.GetValue(j + 10, i), ""))
                Next
                ' Each block is run separately, so a multi-block report prints once per block.
                objMenu.ReportPEVai(NTSCInt(rptArray.GetValue(0, i)))
            Next

            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            RestoreDefaultForceNoViewFormMultireport()
        End Try
    End Function
    ''' <summary>
    ''' Archives files identified by a generic barcode: the save info gets the current user,
    ''' database name, company and object keys, and Provenienza is set to BarcodeGenerico before the
    ''' SDK call. bMantieniFile is passed through unchanged, and objSdk is used directly without
    ''' IstanziaOggettoSdk.
    ''' </summary>
    Public Overridable Function ArchiviazioneTramiteBarcodeGenerici( _
        ByVal bVisMsgArchConBarcodeNonPossibile As Boolean, _
        ByVal bMantieniFile As Boolean, _
        ByVal barcode As String, _
        ByVal oggetto As String, _
        ByVal tipoOggetto As String, _
        ByVal serie As String, _
        ByVal registro As String, _
        ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio _
    ) As Boolean

        Dim strErrore As String = ""

        Try
            'Verifica preventiva invocazione BF
            If Not IsModuloIntegrazioneAbilitato Then Return False

            'Carico le informazioni contenute nell'oggetto informazioniSalvataggio
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.BarcodeGenerico

            If Not objSdk.SDKArchiviazioneTramiteBarcodeGenerici(informazioniSalvataggio, barcode, bMantieniFile, strErrore) Then
                If bVisMsgArchConBarcodeNonPossibile Then
                    ' The generic text is used only when the SDK gave no error text and the error
                    ' message list is empty as well.
                    If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore().Count = 0 Then
                        strErrore = "Errore in fase di archiviazione tramite barcode generici"
                    End If
                    GestMessaggi("", True, strErrore)
                End If
                ' With bVisMsgArchConBarcodeNonPossibile False a failure is silent and only False
                ' is returned.
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the SDK call succeeds and yields a non-blank extracted path. Errors
    ''' never go to GestException; they come back in strErrori. The inner Catch prefixes SDK-side
    ''' exceptions, and the outer one stores ex.ToString and falls through to False.
    ''' </summary>
    Public Overridable Function EstraiFileOriginarioDaFileFirmato(ByVal pathFileFirmato As String, ByRef pathFileEstratto As String, ByRef strErrori As String) As Boolean
        Try
            If Not IstanziaOggettoSdk() Then Return False

            Try

                If Not objSdk.SDK_EstraiFileOriginarioDaFileFirmato(pathFileFirmato, pathFileEstratto, strErrori) Then Return False
                ' An SDK success with a blank path still counts as failure; the fixed text goes
                ' before any SDK message already in strErrori.
                If pathFileEstratto.Trim = "" Then
                    strErrori = "Il sistema non è riuscito ad estrarre il file originale dal file firmato" & vbNewLine & strErrori
                    Return False
                End If

            Catch ex As Exception
                strErrori = "ERRORE LATO BUSINESSFILE: funzione SDK_EstraiFileOriginarioDaFileFirmato " & vbNewLine & ex.ToString
                Return False
            End Try

            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Same as the two-argument overload with newLayout False.
    ''' </summary>
    Public Overridable Function GetPathXSLT(ByVal pathXml As String) As String
        GetPathXSLT = GetPathXSLT(pathXml, False)
    End Function
    Public Overridable Function GetPathXSLT(ByVal pathXml As String, ByVal newLayout As Boolean) As String
        Try
            'Verifica preventiva invocazione BF
            If Not IstanziaOggettoSdk() Then Return ""

            Return IntegrazioneSdk.ClsIntegrazioneSdk.GetPathXSLT(pathXml, newLayout)
        Catch ex As Exception
            GestException(ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The four ArchiviazioneBatch overloads all end in the last one. Overloads without an SDK
    ''' parameter pass the objSdk field, and those without codiceCategoria pass 0.
    ''' </summary>
    Public Overridable Function ArchiviazioneBatch(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal pathFileDaArchiviare As String, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByRef strErrori As String) As Boolean
        Try
            Return ArchiviazioneBatch(objSdk, oggetto, tipoOggetto, serie, registro, pathFileDaArchiviare, 0, informazioniSalvataggio, strErrori)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    Public Overridable Function ArchiviazioneBatch(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal pathFileDaArchiviare As String, ByVal codiceCategoria As Integer, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByRef strErrori As String) As Boolean
        Try
            Return ArchiviazioneBatch(objSdk, oggetto, tipoOggetto, serie, registro, pathFileDaArchiviare, codiceCategoria, informazioniSalvataggio, strErrori)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    Public Overridable Function ArchiviazioneBatch(ByVal objSdk As IntegrazioneSdk.ClsIntegrazioneSdk, ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal pathFileDaArchiviare As String, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByRef strErrori As String) As Boolean
        Try
            Return ArchiviazioneBatch(objSdk, oggetto, tipoOggetto, serie, registro, pathFileDaArchiviare, 0, informazioniSalvataggio, strErrori)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Batch indexing with Provenienza IndicizzazioneAutomatica and the SDK's third argument fixed
    ''' to False. It checks neither module enablement nor instantiation, so the objSdk parameter,
    ''' which shadows the field, must be set. SDK errors are not shown; they come back only in
    ''' strErrori.
    ''' </summary>
    Public Overridable Function ArchiviazioneBatch(ByVal objSdk As IntegrazioneSdk.ClsIntegrazioneSdk, ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal pathFileDaArchiviare As String, ByVal codiceCategoria As Integer, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByRef strErrori As String) As Boolean
        Try

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.IndicizzazioneAutomatica


            If Not objSdk.SDKIndicizzazioneAutomatica(informazioniSalvataggio, pathFileDaArchiviare, False, codiceCategoria, strErrori) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Downloads the files linked to an object into a new working folder, which is returned through
    ''' cartellaSalvataggio, and the SDK fills pathFileRet. The three bSolo flags pass straight to
    ''' the SDK, and the folder is not deleted here.
    ''' </summary>
    Public Overridable Function GetFileCollegati( _
    ByVal oggetto As String _
    , ByVal tipoOggetto As String _
    , ByVal serie As String _
    , ByVal registro As String _
    , ByVal bSoloFileOggettoPrincipale As Boolean _
    , ByVal bSoloArchAutomatica As Boolean _
    , ByVal bSoloArchBarcode As Boolean _
    , ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio _
    , ByRef cartellaSalvataggio As String _
    , ByRef pathFileRet As List(Of String) _
    ) As Boolean

        Dim strErrore As String = ""

        Try
            'Verifica preventiva invocazione BF
            If Not IsModuloIntegrazioneAbilitato Then Return False

            'Creo la cartella di lavoro
            cartellaSalvataggio = Path.Combine(oApp.AscDir, DateTime.Now.ToString("ddMMyyHHmmss"))
            ' The name comes from the current time to the second, so two calls in the same second
            ' share one folder; CreateDirectory does not fail on an existing folder.
            Directory.CreateDirectory(cartellaSalvataggio)

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro

            ' Unlike the archiving methods, Provenienza is left as the caller set it.
            If Not objSdk.SDK_ScaricaFile_ByBusF(informazioniSalvataggio, cartellaSalvataggio, bSoloFileOggettoPrincipale, bSoloArchAutomatica, bSoloArchBarcode, pathFileRet, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Opens the workflow console for the given company. Both the integration and the archiving
    ''' modules must be enabled; Or evaluates both properties. An SDK failure becomes an
    ''' NTSException that the method's own Catch reports through GestException.
    ''' </summary>
    Public Overridable Sub ConsolleWorkFlow(ByVal codditt As String)
        Dim msgErr As String = ""
        Try
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato = False Then Exit Sub

            If Not objSdk.SDK_ConsolleWorkFlow(DirectCast(oApp.Db, CLA__DBAS).Nome, codditt, oApp.User.Nome, msgErr) Then
                Throw New NTSException(msgErr)
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the category description for a code, or "" on failure. odb is declared Object, so
    ''' DescCategoria is late bound. The lookup uses objSdk.DittaBusinessFile, not
    ''' Entity.strDittaCorrente.
    ''' </summary>
    Public Overridable Function GetCategoriaByCodice(ByVal utente As String, ByVal nCodice As Integer) As String
        Dim msgErr As String = ""
        Dim odb As Object = Nothing
        Try
            If Not IstanziaOggettoSdk() Then Return ""
            odb = New IntegrazioneSdk.Categorie
            If objSdk.SDK_Gestione_GetCategoriaByCodice(utente, objSdk.DittaBusinessFile, nCodice, odb, msgErr) Then
                Return odb.DescCategoria
            Else
                Return ""
            End If
        Catch ex As Exception
            GestException(ex)
            Return ""
        Finally
            ' The Finally runs on every exit, including the early return when instantiation fails,
            ' and resets SetDisabilitaControlliDocFascicoli to False whenever objSdk exists.
            If Not objSdk Is Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Shows the SDK form only when bPrimaNotaAperturaBFDopoSalvataggio is set; any exception is
    ''' swallowed with no message.
    ''' </summary>
    Public Overridable Sub PortaBFInPrimoPiano()
        Try
            If bPrimaNotaAperturaBFDopoSalvataggio Then
                objSdk.VisualizzaFormBF()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs a search by category and filter dictionary, filling ListaFile. It shows SDK errors and
    ''' also returns them in strErrore, and returns False explicitly on exceptions.
    ''' </summary>
    Public Overridable Function GetFileRicercaDaSdk( _
                                ByVal oggetto As String _
                                , ByVal tipoOggetto As String _
                                , ByVal serie As String _
                                , ByVal registro As String _
                                , ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio _
                                , ByVal CodCategoria As Integer _
                                , ByVal ListaFiltri As Generic.Dictionary(Of Integer, String) _
                                , ByVal PathFile As String _
                                , ByVal bCreaZip As Boolean _
                                , ByVal bTutti As Boolean _
                                , ByVal bPrimo As Boolean _
                                , ByRef ListaFile As List(Of String) _
                                , ByRef strErrore As String _
            ) As Boolean


        Try
            'Verifica preventiva invocazione BF
            If Not IsModuloIntegrazioneAbilitato Then Return False

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro

            ' SDKRicerca takes the flags in the order bTutti, bPrimo, bCreaZip, which differs from
            ' this method's parameter order.
            If Not objSdk.SDKRicerca(informazioniSalvataggio, CodCategoria, ListaFiltri, PathFile, bTutti, bPrimo, bCreaZip, ListaFile, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True means archiving may proceed. An SDK error gives False. When the message id is already
    ''' archived (count above zero), the user is asked, and answering NO gives False.
    ''' </summary>
    Public Overridable Function Email_VerificaEmailGiaArchiviata(ByVal msgId As String) As Boolean
        Try
            If Not IstanziaOggettoSdk() Then Return False

            Dim strErrore As String = ""
            Dim nValore As Integer = objSdk.CountByEm_idmsgest(msgId, strErrore)
            ' Any non-blank error text is a failure even if a count was returned.
            If strErrore.Trim <> "" Then
                GestMessaggi("", True, strErrore)
                Return False
            End If
            If nValore > 0 Then
                If GestMessaggi("MSG_YESNO", False, "Questa mail risulta già archiviata in BusinessFile, si desidera fare una nuova archiviazione?").RetValue = "NO" Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the data for the email archiving form. It first gets the BF company and user for
    ''' codditt, then maps the mail fields and one BUSNESS entry per ListaInfoSalvataggio item. On
    ''' failure xmlDati is left as passed in.
    ''' </summary>
    Public Overridable Function Email_CostruzioneXmlPerArchiviazioneTramiteInterfacciaOutlook( _
    ByVal codditt As String, _
    ByVal cartellaFiles As String, _
    ByVal pathPdf As String, _
    ByVal mittente As String, _
    ByVal destinatari As List(Of String), _
    ByVal dataEmail As DateTime, _
    ByVal messageId As String, _
    ByVal bRicevuta As Boolean, _
    ByVal oggettoMail As String, _
    ByVal bodyMail As String, _
    ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio, _
    ByVal oggettoPrincipaleBus As String, _
    ByRef xmlDati As UtilityOutlook.OutlookIntegrazione _
) As Boolean
        Try
            'Verifica preventiva invocazione BF
            If Not IstanziaOggettoSdk() Then Return False

            Dim utente As String = ""
            Dim ditta As String = ""
            Dim strErrore As String = ""
            If Not objSdk.SDK_GetLoginBF(codditt, DirectCast(oApp.Db, CLA__DBAS).Nome, oApp.User.Nome, ditta, utente, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            xmlDati = New UtilityOutlook.OutlookIntegrazione
            ' MsgID gets the files folder, not the message id; the message id goes to MailEntryID.
            xmlDati.MsgID = cartellaFiles
            ' DateTime.ToString uses the current culture's format.
            xmlDati.DataCreazione = DateTime.Now.ToString
            xmlDati.PathFile = pathPdf
            xmlDati.PathCartellaTmp = cartellaFiles
            xmlDati.Sender = mittente
            ' An empty recipient list gives ReDim to -1, which makes a zero-length array.
            ReDim xmlDati.Receives(destinatari.Count - 1)
            For i = 0 To destinatari.Count - 1
                xmlDati.Receives(i) = destinatari(i)
            Next
            xmlDati.MailCreationTime = dataEmail
            ' "R" marks a received mail, "S" a sent one.
            xmlDati.MailSenderReceived = IIf(bRicevuta, "R", "S").ToString
            xmlDati.MailEntryID = messageId
            xmlDati.Oggetto = oggettoMail
            xmlDati.MailBody = bodyMail
            xmlDati.UsaCategoriaForzata = "N"

            xmlDati.impostazioni = New UtilityOutlook.OutlookIntegrazioneImpostazioni
            xmlDati.impostazioni.utente = utente
            xmlDati.impostazioni.ditta = ditta
            xmlDati.impostazioni.SalvataggioAutomatico = IIf(bArchEmailSalvataggioAutomatico, "S", "N")
            xmlDati.impostazioni.ArchiviazioneByCategoria = "N"
            ' The flag is inverted: when the archiving form is to be hidden, VisualizzaScelte
            ' becomes "N".
            xmlDati.impostazioni.VisualizzaScelte = IIf(bArchEmailNascondiFormArchiviazione, "N", "S")

            xmlDati.BloccaOggettoBusiness = "N"
            ReDim xmlDati.impostazioni.BUSNESS(informazioniSalvataggio.ListaInfoSalvataggio.Count - 1)
            For i = 0 To informazioniSalvataggio.ListaInfoSalvataggio.Count - 1
                xmlDati.impostazioni.BUSNESS(i) = New UtilityOutlook.OutlookIntegrazioneImpostazioniOggettoBUS
                ' Only the principal entry gets codOggetto; the others leave it unset.
                xmlDati.impostazioni.BUSNESS(i).principale = IIf(informazioniSalvataggio.ListaInfoSalvataggio(i).bPrincipale, "S", "N")
                If xmlDati.impostazioni.BUSNESS(i).principale.ToUpper = "S" Then
                    xmlDati.impostazioni.BUSNESS(i).codOggetto = oggettoPrincipaleBus
                End If

                ' One ChiaveBus element per field/value pair, filled in the dictionary's
                ' enumeration order with iAppoggio as index.
                ReDim xmlDati.impostazioni.BUSNESS(i).ChiaveBus(informazioniSalvataggio.ListaInfoSalvataggio(i).ListCampiValore.Count - 1)

                Dim iAppoggio As Integer = 0
                For Each oKeyValue As KeyValuePair(Of String, String) In informazioniSalvataggio.ListaInfoSalvataggio(i).ListCampiValore
                    xmlDati.impostazioni.BUSNESS(i).ChiaveBus(iAppoggio) = New UtilityOutlook.OutlookIntegrazioneImpostazioniOggettoBUSAttributo
                    xmlDati.impostazioni.BUSNESS(i).ChiaveBus(iAppoggio).nomeCampo = oKeyValue.Key
                    xmlDati.impostazioni.BUSNESS(i).ChiaveBus(iAppoggio).valore = oKeyValue.Value
                    iAppoggio += 1
                Next
            Next


            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Serialises xmlDati to pathBF\LOG_EMAIL\&lt;idEmail&gt;.xml, creating the folder if needed,
    ''' then launches ElroZo.exe from pathBF with that file as its only argument. It returns True
    ''' once the process is started; it does not wait for it.
    ''' </summary>
    Public Overridable Function Email_AperturaMascheraPerArchiviazioneTramiteInterfacciaOutlook(ByVal xmlDati As UtilityOutlook.OutlookIntegrazione, ByVal idEmail As Integer) As Boolean
        Dim pathEseguibileBusinessFile As String = ""
        Dim pathXml As String = ""
        Try
            pathXml = Path.Combine(pathBF, "LOG_EMAIL")
            If Not Directory.Exists(pathXml) Then Directory.CreateDirectory(pathXml)
            pathXml = Path.Combine(pathXml, idEmail & ".xml")


            pathEseguibileBusinessFile = Path.Combine(pathBF, "ElroZo.exe")
            ObjectToXmlFile(xmlDati.GetType, xmlDati, pathXml)
            ' Both paths are wrapped in double quotes so that spaces in them survive as a single
            ' argument.
            System.Diagnostics.Process.Start("""" & pathEseguibileBusinessFile & """", """" & pathXml & """")
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' On success the four signature-card fields come back through the ByRef parameters; on SDK
    ''' failure the error is shown and they hold whatever the SDK left.
    ''' </summary>
    Public Overridable Function GetValoriSchedaFirmaByDigitalSign(ByVal strDittaBus As String, ByRef strProprietario As String, ByRef strCodiceFiscale As String, ByRef strNazionalita As String, ByRef strOrganizzazione As String) As Boolean
        Dim strErrore As String = ""

        Try
            'Verifica preventiva invocazione BF
            If Not IsModuloIntegrazioneAbilitato Then Return False

            'Permette il restituisce i campi presenti nella scheda Firma della maschera delle impostazioni
            'di BusinessFile. Sulla base dei campi ricavati
            If Not objSdk.SDK_FE_Firma_Get_ValoriByDigitalSign( _
                                DirectCast(oApp.Db, CLA__DBAS).Nome, _
                                strDittaBus, _
                                oApp.User.Nome, _
                                strProprietario, _
                                strCodiceFiscale, _
                                strNazionalita, _
                                strOrganizzazione, _
                                strErrore) Then
                'visualizzazione corretta messaggio di errore
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True


        Catch ex As Exception
            GestException(ex)
        End Try
    End Function



    ''' <summary>
    ''' Logs in to digital signature for the given company with the current user and the given
    ''' password; any SDK error is shown to the user.
    ''' </summary>
    Public Overridable Function LoginFirmaDigitale(ByVal dittaBus As String, ByVal pwd As String) As Boolean
        Dim msgErr As String = ""

        Try
            If Not IstanziaOggettoSdk() Then Return False

            If Not objSdk.SDK_FE_LoginFirma(DirectCast(oApp.Db, CLA__DBAS).Nome, dittaBus, oApp.User.Nome, pwd, msgErr) Then
                GestMessaggi("", True, msgErr)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns the SDK's PathChilkatBF value, or "" when the SDK cannot be created or an exception
    ''' occurs.
    ''' </summary>
    Public Overridable Function PathChilkatBF() As String
        Try
            If Not IstanziaOggettoSdk() Then Return ""
            Return objSdk.PathChilkatBF

        Catch ex As Exception
            GestException(ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Maps a job order code to its folder code through codFascicolo. Of the three folder lookups,
    ''' only this one clears the error message list before calling the SDK.
    ''' </summary>
    Public Overridable Function GetCodiceFascicoloByCodCommessa(ByVal codDitta As String, ByVal codAzBusiness As String, ByVal codCommessa As Integer, ByRef codFascicolo As Integer, ByRef msgErrore As String) As Boolean
        Try
            If Not IsModuloIntegrazioneAbilitato Then Return False
            AzzeraListaMessaggiErrore()
            If Not objSdk.SDK_GetCodiceFascicoloByCodiceCommessa(codDitta, codAzBusiness, codCommessa, codFascicolo, msgErrore) Then
                GestMessaggi("", True, msgErrore)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as the lookup by job order, keyed by an opportunity code, without clearing the
    ''' error list.
    ''' </summary>
    Public Overridable Function GetCodiceFascicoloByCodOppo(ByVal codDitta As String, ByVal codAzBusiness As String, ByVal codOppo As Integer, ByRef codFascicolo As Integer, ByRef msgErrore As String) As Boolean
        Try
            If Not IsModuloIntegrazioneAbilitato Then Return False
            If Not objSdk.SDK_GetCodiceFascicoloByCodiceOppo(codDitta, codAzBusiness, codOppo, codFascicolo, msgErrore) Then
                GestMessaggi("", True, msgErrore)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' The quote is identified by year, number, series and type, passed unchanged to the SDK.
    ''' </summary>
    Public Overridable Function GetCodiceFascicoloByCodiceOfferta(ByVal codDitta As String, ByVal codAzBusiness As String, ByVal td_Anno As Short, ByVal td_numord As Integer, ByVal td_serie As String, ByVal td_tipork As String, ByRef codFascicolo As Integer, ByRef msgErrore As String) As Boolean
        Try
            If Not IsModuloIntegrazioneAbilitato Then Return False
            If Not objSdk.SDK_GetCodiceFascicoloByCodiceOfferta(codDitta, codAzBusiness, td_Anno, td_numord, td_serie, td_tipork, codFascicolo, msgErrore) Then
                GestMessaggi("", True, msgErrore)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

End Class
