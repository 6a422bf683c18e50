' Connects this business object to an external integration SDK held in objSdk. It covers CRM
' folder locking and duplication, offer revisions, thumbnails, viewer login, and electronic
' invoice simulation, generation, deletion, state queries, archive downloads and notification
' archiving. Most methods first check that the relevant module is enabled, then forward the call
' with the database name from oApp.Db, the current user name and the company code. Invoice
' generation and archive download first build the save keys from the store document with
' FattElettr_CreaArrayValoriChiavi, then set the fixed object fields before calling the SDK.
' Signed P7M invoices are unpacked in the AppFatt support folder, versioned and turned into UTF-8
' streams and invoice objects, and invoice XML can be rendered to HTML through an XSLT.
Imports System.Text
Imports System.Xml
Imports SytaVan.CLN__STD
Imports System.Xml.Xsl
Imports System.IO
Imports SytaVan.ZalvoLia
Imports System.Windows
Imports System.Windows.Forms
Imports SytaVan.ZalvoLia.ClsFattElPec
Imports IntegrazioneSdk

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " GESTIONE INTEGRAZIONE CRM "

    ''' <summary>
    ''' Sets or clears the lock on a CRM folder through the SDK. If the integration module is off,
    ''' it returns False without any message. On an SDK failure, msgErrore is pushed to the message
    ''' queue through GestMessaggi before False is returned. On an exception, GestException handles
    ''' it and control falls out of the function, so the default Boolean False is returned.
    ''' </summary>
    Public Overridable Function SetBloccoFascicolo(ByVal codice As Integer, _
                                        ByVal IsBloccato As Boolean, _
                                        ByRef msgErrore As String) As Boolean
        Try

            If Not IsModuloIntegrazioneAbilitato Then Return False

            If Not objSdk.SDK_SetBloccoFascicolo(codice, IsBloccato, msgErrore) Then
                GestMessaggi("", True, msgErrore)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as SetBloccoFascicolo: a disabled module returns False silently, and an SDK
    ''' failure queues msgErrore and returns False. IsDuplica and the destination id are passed to
    ''' the SDK unchanged.
    ''' </summary>
    Public Overridable Function DuplicaFascicolo(ByVal codFasc As Integer,
                                                 ByVal idFascicoloDestinazione As Integer,
                                                 ByVal IsDuplica As Boolean,
                                                 ByRef msgErrore As String) As Boolean
        Try

            If Not IsModuloIntegrazioneAbilitato Then Return False

            If Not objSdk.SDK_DuplicaFascicolo(codFasc, idFascicoloDestinazione, IsDuplica, msgErrore) Then
                GestMessaggi("", True, msgErrore)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Forwards the offer key (company, business company, year, number, series, type) and the
    ''' origin and destination codes to the SDK. IsSposta is passed through unchanged. Failures are
    ''' reported through the message queue, as in the other CRM wrappers.
    ''' </summary>
    Public Overridable Function SetRevisioneCRM_Offerta(ByVal codDitta As String,
                                                        ByVal codAzBusiness As String,
                                                        ByVal td_Anno As Int16,
                                                        ByVal td_numord As Int32,
                                                        ByVal td_serie As String,
                                                        ByVal td_tipork As String,
                                                        ByVal IsSposta As Boolean,
                                                        ByVal codCagtOrig As Integer,
                                                        ByVal codCagtDest As Integer,
                                                        ByRef msgErrore As String) As Boolean
        Try

            If Not IsModuloIntegrazioneAbilitato Then Return False

            If Not objSdk.SDK_SetRevisioneCRM_Offerta(codDitta, codAzBusiness, td_Anno, td_numord, td_serie, td_tipork, IsSposta, codCagtOrig, codCagtDest, msgErrore) Then
                GestMessaggi("", True, msgErrore)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Asks the SDK to render a thumbnail of streamIn into streamOut, limited to iMaxWidth by
    ''' iMaxHeight. iNumPagePdf selects the page and the SDK returns the page count in iTotPagine.
    ''' strErrore is also queued with GestMessaggi, so callers get the text both ByRef and as a
    ''' queued message.
    ''' </summary>
    Public Overridable Function GeneraThumbnail(ByVal streamIn As Stream, ByRef streamOut As Stream, ByVal strEstensioneFile As String, ByVal iNumPagePdf As Int16, ByVal iMaxWidth As Int32, ByVal iMaxHeight As Int32, ByRef iTotPagine As Int32, ByRef strErrore As String) As Boolean
        Try

            If Not IsModuloIntegrazioneAbilitato Then Return False

            If Not objSdk.SDK_GeneraThumbnail(streamIn, streamOut, strEstensioneFile, iNumPagePdf, iMaxWidth, iMaxHeight, iTotPagine, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as GeneraThumbnail, but there is no input stream. The SDK builds the thumbnail from the
    ''' file extension alone, for documents whose content can't be shown.
    ''' </summary>
    Public Overridable Function GeneraThumbDocNonVisualizzabile(ByRef streamOut As Stream, ByVal strEstensioneFile As String, ByVal iMaxWidth As Int32, ByVal iMaxHeight As Int32, ByRef strErrore As String) As Boolean
        Try

            If Not IsModuloIntegrazioneAbilitato Then Return False

            If Not objSdk.SDK_GeneraThumbDocNonVisualizzabile(streamOut, strEstensioneFile, iMaxWidth, iMaxHeight, strErrore) Then
                GestMessaggi("", True, strErrore)
                Return False
            End If
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Logs into the SDK with the user name, the database name and the current company, so that
    ''' documents can be viewed.
    ''' </summary>
    Public Overridable Function Visualizzatore_BNQQVIBF() As Boolean
        Try

            If Not IsModuloIntegrazioneAbilitato Then Return False

            If Not objSdk.SDKLogin(oApp.User.Nome, DirectCast(oApp.Db, CLA__DBAS).Nome, Entity.strDittaCorrente) Then
                ' A generic error is queued only when nothing was queued already. This avoids
                ' adding a vague message on top of a more specific one left by the login attempt.
                If GetListaMessaggiErrore.Count = 0 Then
                    GestMessaggi("", True, "Errore in fase di visualizzazione documenti")
                End If
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#Region " Gestione Fattura Elettronica "

    ''' <summary>
    ''' Unlike the CRM wrappers, the e-invoicing wrappers return error text in strErrori instead of
    ''' queuing a message. A disabled module gives a fixed explanatory text. An exception becomes
    ''' ex.ToString in strErrori, and the function then returns the default False. The path of the
    ''' simulated XML comes back in pathXmlFinale.
    ''' </summary>
    Public Overridable Function FattElettr_SimulazioneGenerazioneFatturaElettronica(dittaBus As String, dati As FattElettrScambio.FatturaElettronicaType, ByRef pathXmlFinale As String, ByRef strErrori As String) As Boolean
        Try
            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato"
                Return False
            End If

            If Not objSdk.SimulazioneGenerazioneFatturaElettronica(DirectCast(oApp.Db, CLA__DBAS).Nome, dittaBus, oApp.User.Nome, dati, 0, pathXmlFinale, strErrori) Then Return False

            Return True
        Catch ex As Exception
            strErrori = ex.ToString()
        End Try
    End Function

    ''' <summary>
    ''' Asks the SDK whether the console entry with this id can be deleted. False covers both "not
    ''' deletable" and errors, so the caller must read strErrori to tell them apart.
    ''' </summary>
    Public Overridable Function FattElettr_IsFatturaElettronicaCancellabile(dittaBus As String, idConsoleFattElettrBF As Int32, ByRef strErrori As String) As Boolean
        Try
            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato"
                Return False
            End If

            If Not objSdk.IsFatturaElettronicaCancellabile(DirectCast(oApp.Db, CLA__DBAS).Nome, dittaBus, oApp.User.Nome, idConsoleFattElettrBF, strErrori) Then Return False

            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Deletes the console entry through the SDK. Callers would normally check
    ''' FattElettr_IsFatturaElettronicaCancellabile first, because this wrapper does not test that
    ''' itself.
    ''' </summary>
    Public Overridable Function FattElettr_FatturaElettronicaCancella(dittaBus As String, idConsoleFattElettrBF As Int32, ByRef strErrori As String) As Boolean
        Try
            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato"
                Return False
            End If

            If Not objSdk.FatturaElettronicaCancella(DirectCast(oApp.Db, CLA__DBAS).Nome, dittaBus, oApp.User.Nome, idConsoleFattElettrBF, strErrori) Then Return False

            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Reads the console state code and description of an entry. bFind tells whether the SDK found
    ''' the entry at all. FattElettr_IsXmlFatturaGenerato relies on bFind as its answer.
    ''' </summary>
    Public Overridable Function FattElettr_GetStatoDocumento(idConsoleFattElettrBF As Int32, ByRef CodStato As String, ByRef DescrizioneStato As String, ByRef bFind As Boolean, ByRef strErrori As String) As Boolean
        Try
            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato"
                Return False
            End If

            If Not objSdk.GetStatoDocumento(idConsoleFattElettrBF, CodStato, DescrizioneStato, bFind, strErrori) Then Return False

            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function

#Region " Generazione "

    ''' <summary>
    ''' Generates the electronic invoice for a store document and returns the new console id. The
    ''' save keys come from the document's header and rows. The fields set afterwards mark it as a
    ''' store document ("DOC_MAG") of type tipork with register "*".
    ''' </summary>
    Public Overridable Function FattElettr_GenerazioneFatturaElettronica(dittaBus As String, dati As FattElettrScambio.FatturaElettronicaType, tipork As String, anno As Int32, serie As String, numdoc As Int32, _
                                                                        ByRef idConsoleFattElettrBF As Int32, ByRef strErrori As String) As Boolean

        Dim InfoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try
            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato"
                Return False
            End If

            ' On success, InfoSalvataggio has been created by the callee. On failure it may stay
            ' Nothing, so the early return must come before any field is set.
            If Not FattElettr_CreaArrayValoriChiavi(dittaBus, tipork, anno, serie, numdoc, InfoSalvataggio, strErrori) Then Return False

            InfoSalvataggio.UtenteBUS = oApp.User.Nome
            InfoSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            InfoSalvataggio.DittaBUS = dittaBus
            InfoSalvataggio.CodiceOggetto = "DOC_MAG"
            InfoSalvataggio.TipoOggetto = tipork
            InfoSalvataggio.Serie = serie
            InfoSalvataggio.Registro = "*"
            InfoSalvataggio.Provenienza = Utility.enumTipoProvenienza.DocMag

            ' 0 goes in the argument position where the regeneration overload passes
            ' idBusinessFileFattDaRigenerare.
            If Not objSdk.GenerazioneFatturaElettronica(DirectCast(oApp.Db, CLA__DBAS).Nome, dittaBus, oApp.User.Nome, dati, InfoSalvataggio, 0, idConsoleFattElettrBF, strErrori) Then Return False

            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Delegates to the full overload. The literal True is passed to its ByRef cancellation flag,
    ''' so VB uses a temporary variable and the caller never sees whether a cancellation took place.
    ''' </summary>
    Public Overridable Function FattElettr_GenerazioneFatturaElettronica(dittaBus As String, dati As FattElettrScambio.FatturaElettronicaType, tipork As String, anno As Int32, serie As String, numdoc As Int32, _
                                                                        idBusinessFileFattDaRigenerare As Int32, ByRef fatturaXmlGenerata As String, ByRef idConsoleFattElettrBF As Int32, ByRef strErrori As String) As Boolean
        Return FattElettr_GenerazioneFatturaElettronica(dittaBus, dati, tipork, anno, serie, numdoc, idBusinessFileFattDaRigenerare, True, fatturaXmlGenerata, idConsoleFattElettrBF, strErrori)
    End Function
    ''' <summary>
    ''' Full generation overload, used to regenerate an existing invoice.
    ''' idBusinessFileFattDaRigenerare names the file to replace. The SDK returns the generated XML
    ''' text and sets bCancellazioneEffettuata. Key building and the fixed fields are the same as in
    ''' the first overload and must be kept in step with it.
    ''' </summary>
    Public Overridable Function FattElettr_GenerazioneFatturaElettronica(dittaBus As String, dati As FattElettrScambio.FatturaElettronicaType, tipork As String, anno As Int32, serie As String, numdoc As Int32, _
                                                                        idBusinessFileFattDaRigenerare As Int32, ByRef bCancellazioneEffettuata As Boolean, ByRef fatturaXmlGenerata As String, ByRef idConsoleFattElettrBF As Int32, ByRef strErrori As String) As Boolean

        Dim InfoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try
            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato"
                Return False
            End If

            If Not FattElettr_CreaArrayValoriChiavi(dittaBus, tipork, anno, serie, numdoc, InfoSalvataggio, strErrori) Then Return False

            InfoSalvataggio.UtenteBUS = oApp.User.Nome
            InfoSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            InfoSalvataggio.DittaBUS = dittaBus
            InfoSalvataggio.CodiceOggetto = "DOC_MAG"
            InfoSalvataggio.TipoOggetto = tipork
            InfoSalvataggio.Serie = serie
            InfoSalvataggio.Registro = "*"
            InfoSalvataggio.Provenienza = Utility.enumTipoProvenienza.DocMag

            If Not objSdk.GenerazioneFatturaElettronica(DirectCast(oApp.Db, CLA__DBAS).Nome, dittaBus, oApp.User.Nome, dati, InfoSalvataggio, idBusinessFileFattDaRigenerare, idConsoleFattElettrBF, fatturaXmlGenerata, bCancellazioneEffettuata, strErrori) Then Return False

            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Builds the same save keys as generation and asks the SDK to copy the archived files of the
    ''' document into pathCopiaFile. The paths it writes come back in listaFileGenerati.
    ''' </summary>
    Public Overridable Function FattElettr_DownloadDocumentiArchiviati(dittaBus As String, tipork As String, anno As Int32, serie As String, numdoc As Int32, pathCopiaFile As String, _
                                                                       ByRef listaFileGenerati As List(Of String), ByRef strErrori As String) As Boolean

        Dim InfoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try

            If Not IsModuloFatturazioneElettronicaAbilitato Then
                strErrori = "Modulo fatturazione elettronica non abilitato"
                Return False
            End If

            If Not FattElettr_CreaArrayValoriChiavi(dittaBus, tipork, anno, serie, numdoc, InfoSalvataggio, strErrori) Then Return False

            InfoSalvataggio.UtenteBUS = oApp.User.Nome
            InfoSalvataggio.AziendaBus = DirectCast(oApp.Db, CLA__DBAS).Nome
            InfoSalvataggio.DittaBUS = dittaBus
            InfoSalvataggio.CodiceOggetto = "DOC_MAG"
            InfoSalvataggio.TipoOggetto = tipork
            InfoSalvataggio.Serie = serie
            InfoSalvataggio.Registro = "*"
            InfoSalvataggio.Provenienza = Utility.enumTipoProvenienza.DocMag

            If Not objSdk.SDKDownloadDocumentiArchiviati(InfoSalvataggio, pathCopiaFile, listaFileGenerati, strErrori) Then Return False

            Return True
        Catch ex As Exception
            strErrori = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Builds the list of save keys for a store document. The header gives the account, the
    ''' destination and the registration number and date. The rows give the distinct articles, job
    ''' codes and cost centres. The lead linked to the account and destination is also added. The
    ''' actual keys are produced by CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio into
    ''' informazioniSalvataggio.ListaInfoSalvataggio.
    ''' </summary>
    Public Overridable Function FattElettr_CreaArrayValoriChiavi(codditt As String, tipork As String, anno As Int32, serie As String, numdoc As Int32, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByRef strErrore As String) As Boolean
        Dim dttTesta As DataTable = Nothing
        Dim dttSorgente As DataTable = Nothing
        Dim DtRighe As DataTable = Nothing
        Dim DtComme As DataTable = Nothing
        Dim DtCena As DataTable = Nothing
        Dim Colonne() As String = Nothing

        Dim codUte As Integer = 0
        Dim codLead As Integer = 0
        Dim codDest As Integer = 0

        Dim ListaCodLead As New List(Of Int32)()

        Try

            ' Stops before any query if the business file check fails.
            If Not Test_BusinessFile() Then Return False

            ' Created before the lookups, so the caller's reference is never Nothing once this
            ' point is reached, even if a later step fails.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio()

            ' An empty header means the document key (company, type, year, series, number) matches
            ' nothing. Without a header there is no account or registration data, so the method
            ' stops.
            dttTesta = Me.ocldHhBusF.DocMag_GetTesta(codditt, tipork, anno, serie, numdoc)
            If dttTesta Is Nothing OrElse dttTesta.Rows.Count = 0 Then
                strErrore = "Non è stato possibile trovare la testata della fattura elettronica che si intende generare"
                Return False
            End If

            dttSorgente = Me.ocldHhBusF.DocMag_GetRighe(codditt, tipork, anno, serie, numdoc)
            If dttSorgente Is Nothing OrElse dttSorgente.Rows.Count = 0 Then
                'In teoria dovrebbe sempre essrci almeno riga, ma c'è il caso N°3507 che durante la generazione della fattura elettronica (o meglio prima di generarla si va
                'in errore in fase di generazione xml, pertanto per fare in modo che non si blocchi tutto presento le corrette chiavi di ricerca
                dttSorgente = Me.ocldHhBusF.FattDiff_GetListaDdtCollegati_Righe(codditt, tipork, anno, serie, numdoc)
                ' If neither the document rows nor the rows of its linked delivery notes exist,
                ' there are no article, job or cost-centre values to build keys from.
                If dttSorgente Is Nothing OrElse dttSorgente.Rows.Count = 0 Then
                    strErrore = "Non è stato possibile trovare il corpo della fattura elettronica che si intende generare"
                    Return False
                End If
            End If

            ' A one-element column array makes GetDistinctDataTable return one row per distinct
            ' article code. For example, rows with articles A, A and B give two rows.
            Colonne = New String(0) {}
            Colonne(0) = "mm_codart"
            DtRighe = MyBase.GetDistinctDataTable(dttSorgente, Colonne)
            ' Renamed to the ec_ prefix so the table handed to the key builder uses ec_ column
            ' names, not the mm_ names of the row query.
            DtRighe.Columns("mm_codart").ColumnName = "ec_codart"

            Colonne = New String(0) {}
            Colonne(0) = "mm_commeca"
            DtComme = MyBase.GetDistinctDataTable(dttSorgente, Colonne)
            ' Same reduction for job codes: distinct values only, with the column renamed to
            ' ec_commeca.
            DtComme.Columns("mm_commeca").ColumnName = "ec_commeca"

            Colonne = New String(0) {}
            Colonne(0) = "mm_codcena"
            DtCena = MyBase.GetDistinctDataTable(dttSorgente, Colonne)
            ' Same reduction for cost-centre codes, with the column renamed to ec_codcena.
            DtCena.Columns("mm_codcena").ColumnName = "ec_codcena"
            '*****************************************************

            'prendo l'utente e il lead associato
            codUte = CLN__STD.NTSCInt(dttTesta.Rows(0).Item("tm_conto"))
            ' NTSCInt reads the destination code. It is combined with the account to pick the
            ' linked lead.
            codDest = CLN__STD.NTSCInt(dttTesta.Rows(0).Item("tm_coddest"))

            ' When the lookup fails, no error text is set here, so strErrore keeps whatever value
            ' it had.
            If Not ocldHhBusF.ClientiFornitori_GetLeadAssociato(codditt, codUte, codDest, codLead) Then
                Return False
            End If

            ' A one-item list is built because the key builder takes a list of leads, while a
            ' document contributes only its own lead.
            ListaCodLead.Add(codLead)

            'ricavo i valori di salvataggio
            If Not CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio(DirectCast(MyBase.oApp.Db, CLA__DBAS).Nome, codditt, tipork, anno, serie, numdoc, codUte, ListaCodLead, DtRighe, DtComme, DtCena, CLN__STD.NTSCInt(dttTesta.Rows(0).Item("tm_numregef")), CLN__STD.NTSCDate(dttTesta.Rows(0).Item("tm_datregef")), False, False, False, False, False, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Tells whether an XML invoice already exists in the console for a store document. A False
    ''' return means an error, while bXmlGenerato carries the answer.
    ''' </summary>
    Public Overridable Function FattElettr_IsXmlFatturaGenerato(codditt As String, tipork As String, anno As Int32, serie As String, numDoc As Int32, ByRef bXmlGenerato As Boolean) As Boolean
        Dim idConsoleFattElettrBF As Int32 = 0
        Dim CodStato As String = ""
        Dim DescrizioneStato As String = ""
        Dim bFind As Boolean = False
        Dim strErrori As String = ""

        Try

            ' Reset first, so every early exit leaves "not generated".
            bXmlGenerato = False
            If Not IsModuloIntegrazioneAbilitato Then Return False

            If Not Me.ocldHhBusF.FattElettr_GetIdConsoleBusinessFile(codditt, tipork, anno, serie, numDoc, idConsoleFattElettrBF) Then
                Return False
            End If

            ' An id of 0 means the document was never linked to a console entry. That is a valid
            ' "not generated" answer, not an error.
            If idConsoleFattElettrBF = 0 Then Return True

            ' This check uses the e-invoicing module flag, while this method tested the
            ' integration flag. Both modules must be enabled to get past this point.
            If Not FattElettr_GetStatoDocumento(idConsoleFattElettrBF, CodStato, DescrizioneStato, bFind, strErrori) Then
                GestMessaggi("", True, strErrori)
                Return False
            End If

            bXmlGenerato = bFind
            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks whether a document still exists in the console before it is deleted. The key is read
    ''' from the first row of dttET. isExist stays True only when the blocking setting is active, so
    ''' the caller can refuse the deletion.
    ''' </summary>
    Public Overridable Function FattElettr_IsExistInConsole(dttET As DataTable, ByRef isExist As Boolean) As Boolean
        ' The key columns are read as "tm_" fields by default. If the table has et_tipork, it is
        ' read as "et_" fields instead, for example et_anno and et_numdoc. The company is always
        ' read from the codditt column.
        Dim pre As String = "tm"
        Try

            isExist = False

            ' An empty or missing table leaves isExist False, and the method returns True without
            ' a query.
            If dttET IsNot Nothing AndAlso dttET.Rows.Count > 0 Then

                If dttET.Columns.Contains("et_tipork") Then
                    pre = "et"
                End If

                Dim dr As DataRow = dttET.Rows(0)
                If Not Me.ocldHhBusF.FattElettr_IsExistInConsole(CStr(dr("codditt")), dr(pre & "_tipork").ToString(), CLN__STD.NTSCInt(dr(pre & "_anno")), _
                        dr(pre & "_serie").ToString(), CLN__STD.NTSCInt(dr(pre & "_numdoc")), _
                        isExist) Then
                    Return False
                End If
            End If

            If isExist Then


                'Verifica se il controllo deve essere disabilitato
                Dim VELTADEX_DisabilitaBlocco As String = CLN__STD.NTSCStr(ocldHhBusF.GetSettingBus("BNVEBOLL", "OPZIONI", ".", "VELTADEX_DisabilitaBloccoCanc", "0", " ", "N"))

                ' Only "S" disables the block, with spaces trimmed and case ignored. With "S", the
                ' user is only warned and isExist is cleared so the deletion can go on. Any other
                ' value keeps isExist True and tells the user to delete the document in the
                ' console first.
                If Not String.IsNullOrEmpty(VELTADEX_DisabilitaBlocco) And VELTADEX_DisabilitaBlocco.Trim().ToUpper() = "S" Then

                    Me.GestMessaggi("MSG_INFO", True, "Il documento è presente nella Consolle di Fatturazione elettronica attiva. " & vbCrLf &
                                     "Per l'integrità del sistema occorre procedere con l'eliminazione del documento anche nella Consolle di Fatturazione eletronica attiva!")

                    isExist = False
                Else
                    Me.GestMessaggi("MSG_INFO", True, "Il documento è presente nella Consolle di Fatturazione elettronica attiva. " & vbCrLf &
                                     "Prima di procedere con l'eliminazione è necessario eseguire la ""Cancellazione documento"" nella Consolle!")
                End If

            End If

            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

#End Region

#Region " Ciclo Passivo Automatico "

    ''' <summary>
    ''' Archives the SDI notifications of a passive invoice. The SDK object is created first, before
    ''' the module check, because the call may come from a context where objSdk hasn't been set up
    ''' yet. strErrori is passed ByVal, so the caller does not get any error text written by the
    ''' SDK.
    ''' </summary>
    Public Overridable Function ArchiviaNotificheFEPAssive(dittaBus As String, nSDI As DatiNotificheSdi, strErrori As String) As Boolean
        If Not IstanziaOggettoSdk() Then Return False

        'Se il modulo di integrazione non è attivo si esce subito.
        If Not IsModuloIntegrazioneAbilitato Then Return False
        ' In VB, comparing a String to Nothing with = is also true for an empty string. So a
        ' notification with no eml path at all ends here as a success with nothing archived.
        If nSDI.pathFileEml = Nothing Then Return True

        If Not objSdk.ArchiviaNotificheFEPAssive(DirectCast(MyBase.oApp.Db, CLA__DBAS).Nome, dittaBus, MyBase.oApp.User.Nome, nSDI, strErrori) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Unpacks a signed invoice file from disk, detects its schema version from the extracted XML,
    ''' and returns both the raw UTF-8 bytes and the matching invoice object. The object depends on
    ''' the version, so the version must be read before the stream is parsed. The extracted XML is
    ''' deleted only on the success path.
    ''' </summary>
    Function FattElettr_GetFattElettrFromP7m(pathFileP7m As String, ByRef objFattElettr As Object,
                                             ByRef streamXml() As Byte, ByRef versione As Utility.ClsVersione.VersioneFatturaElettronica,
                                             ByRef msgErrore As String) As Boolean
        Dim pathXml As String = ""
        Try
            If Not FattElettr_GetXmlFattElettrFromP7m(pathFileP7m, pathXml, msgErrore) Then Return False

            'estraggo gli attributi della fattura elettronica XML
            If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathXml, versione) Then Return False

            'Converto il file fatturaXml nello stream corretto per la SdK
            streamXml = GetUTF8ByteArray(File.ReadAllText(pathXml))

            ' The version detected above chooses how the byte stream is turned into objFattElettr.
            If Not FattElettr_GetObjFattElettrStreamXml(versione, streamXml, objFattElettr, msgErrore) Then Return False

            CancellazioneFile(pathXml)
            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Same as the path overload, but it starts from the signed bytes in memory. They are first
    ''' written into the AppFatt support folder under the given file name. versione starts at 1.2
    ''' and is then overwritten by the detected version.
    ''' </summary>
    Public Overridable Function FattElettr_GetFattElettrFromP7m(streamFattFirmata As Byte(), nomeFileFirmato As String,
                                             ByRef objFattElettr As Object, ByRef streamXml() As Byte, ByRef msgErrore As String) As Boolean
        Dim pathXml As String = ""
        Dim pathFatturaP7m As String = ""
        Dim pathAsc As String = ""
        Dim versione As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.VERSIONE_1_2
        Try
            ' Only the file name part is kept, so any folder in nomeFileFirmato can't move the
            ' written file out of the support folder.
            nomeFileFirmato = Path.GetFileName(nomeFileFirmato)
            If Not FattElettr_GetCartellaAppoggioFatturazioneElettronica(pathAsc, msgErrore) Then Return False

            pathFatturaP7m = Path.Combine(pathAsc, nomeFileFirmato)
            File.WriteAllBytes(pathFatturaP7m, streamFattFirmata)
            '*********************************************************

            If Not FattElettr_GetXmlFattElettrFromP7m(pathFatturaP7m, pathXml, msgErrore) Then Return False

            'estraggo gli attributi della fattura elettronica XML
            If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathXml, versione) Then Return False

            'Converto il file fatturaXml nello stream corretto per la SdK
            streamXml = GetUTF8ByteArray(File.ReadAllText(pathXml))

            If Not FattElettr_GetObjFattElettrStreamXml(versione, streamXml, objFattElettr, msgErrore) Then Return False

            ' Both the extracted XML and the temporary P7M copy are removed once the object has
            ' been built.
            CancellazioneFile(pathXml)
            CancellazioneFile(pathFatturaP7m)
            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the support folder exists before extracting the original XML from the signed
    ''' file. Extraction itself is done by EstraiFileOriginarioDaFileFirmato, which sets pathXml.
    ''' </summary>
    Public Overridable Function FattElettr_GetXmlFattElettrFromP7m(pathFileP7m As String, ByRef pathXml As String, ByRef msgErrore As String) As Boolean
        Dim pathAsc As String = ""
        Try
            If Not FattElettr_GetCartellaAppoggioFatturazioneElettronica(pathAsc, msgErrore) Then Return False

            If Not EstraiFileOriginarioDaFileFirmato(pathFileP7m, pathXml, msgErrore) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Returns the AppFatt subfolder of oApp.AscDir and creates it on first use. The existence
    ''' check is repeated after CreateDirectory, so a folder that still doesn't exist is reported in
    ''' msgErrore instead of failing later when files are written.
    ''' </summary>
    Public Overridable Function FattElettr_GetCartellaAppoggioFatturazioneElettronica(ByRef cartella As String, ByRef msgErrore As String) As Boolean
        Dim pathAppFatt As String = ""
        Try
            pathAppFatt = Path.Combine(oApp.AscDir, "AppFatt")
            If Not Directory.Exists(pathAppFatt) Then
                Directory.CreateDirectory(pathAppFatt)
                If Not Directory.Exists(pathAppFatt) Then
                    msgErrore = "Non è stato possibile creare la cartella " & pathAppFatt
                    Return False
                End If
            End If
            cartella = pathAppFatt
            Return True
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

#Region " Funzioni x lo Stilo grafico "

    ''' <summary>
    ''' Kept for old callers: it renders with the old layout and without an embedded browser.
    ''' </summary>
    <Obsolete>
    Public Overridable Function FattElettr_RenderizzaFatturaElettronica(streamFatturaXml As Byte()) As Boolean
        Return FattElettr_RenderizzaFatturaElettronica(streamFatturaXml, False)
    End Function
    ''' <summary>
    ''' Delegates with no browser, so the HTML opens outside the application.
    ''' </summary>
    <Obsolete>
    Public Overridable Function FattElettr_RenderizzaFatturaElettronica(streamFatturaXml As Byte(), newLayout As Boolean) As Boolean
        Return FattElettr_RenderizzaFatturaElettronica(streamFatturaXml, newLayout, Nothing)
    End Function

    ''' <summary>
    ''' Renders invoice XML to HTML and shows it. The bytes are first saved to a timestamped file in
    ''' AscDir, so GetPathXSLT can pick the stylesheet from that file and the layout flag. The XML
    ''' is then transformed into an HTML file in the temp folder. That file goes to the given
    ''' browser control, to the SBC viewer, or to the shell's default program.
    ''' </summary>
    Public Overridable Function FattElettr_RenderizzaFatturaElettronica(streamFatturaXml As Byte(), newLayout As Boolean, ByRef oWebBrowser As WebBrowser) As Boolean
        Dim xmlDocPadre As XmlDocument = Nothing
        Dim xslPadre As New XslCompiledTransform()
        Dim xslWriterSettings As XmlWriterSettings = Nothing
        Dim strWriter As New StringBuilder()
        Dim oXmlWriter As XmlWriter = Nothing
        Dim pathXSLT As String = ""
        Dim fileHtml As String = ""
        Dim pathXml As String = ""
        Try

            ' The name uses the day, month, year and 12-hour time to the second. For example,
            ' 3:05:09 PM on 7 March 2024 gives 070324030509.xml.
            pathXml = Path.Combine(oApp.AscDir, DateTime.Now.ToString("ddMMyyhhmmss") & ".xml")
            File.WriteAllBytes(pathXml, streamFatturaXml)

            pathXSLT = GetPathXSLT(pathXml, newLayout)

            xmlDocPadre = GetXmlDocFromStream(streamFatturaXml)
            xslPadre.Load(pathXSLT)

            xslWriterSettings = xslPadre.OutputSettings.Clone()
            ' Character checking is turned off on the cloned output settings. Characters that XML
            ' forbids then don't stop the writer built from them.
            xslWriterSettings.CheckCharacters = False '***** N.B. *****

            oXmlWriter = XmlWriter.Create(strWriter, xslWriterSettings)

            Try
                ' The fixed temp name is tried first. If it can't be written, for example because
                ' a viewer still has the previous file open, the catch below writes a new file
                ' with a 24-hour timestamp in its name.
                fileHtml = System.IO.Path.GetTempPath() & "FileFatturaElettr.html"
                Using writer As New XmlTextWriter(New StreamWriter(fileHtml, False, Encoding.UTF8))
                    xslPadre.Transform(xmlDocPadre.CreateNavigator(), Nothing, writer)
                End Using
            Catch ex As Exception
                fileHtml = System.IO.Path.GetTempPath() & "FileFatturaElettr_" & DateTime.Now.ToString("ddMMyyHHmmss") & ".html"
                Using writer As New XmlTextWriter(New StreamWriter(fileHtml, False, Encoding.UTF8))
                    xslPadre.Transform(xmlDocPadre.CreateNavigator(), Nothing, writer)
                End Using
            End Try

            If oWebBrowser IsNot Nothing Then
                oWebBrowser.Navigate(fileHtml)
            Else
                If IsSBC() Then
                    VisualizzaFileSuSbc(fileHtml)
                Else
                    ' Process.Start with an .html path opens it in the program associated with
                    ' that type.
                    Process.Start(fileHtml)
                End If
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        Finally
            ' The writer is closed in its own try, because it is still Nothing when an error
            ' happens before it is created.
            Try
                oXmlWriter.Close()
            Catch ex As Exception
            End Try

            ' Only the XML copy is deleted. The HTML file must stay on disk, because the browser
            ' or external viewer reads it after this method returns.
            CancellazioneFile(pathXml)
        End Try
    End Function

#End Region

#End Region


End Class
