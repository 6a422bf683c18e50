' Links accounting registrations and warehouse documents to passive electronic invoices. Data work
' goes to a CLDQQNOIN data object, and messages and errors go to a CLEQQBFUT utility entity. Init
' must run first: it picks the data layer, initialises it and creates the utility entity, because
' every query goes through ocldHhNoin and GestMessaggi and GestException reach through ObjUtility.
' The host entity is set through Entity, and each deletion routine casts it to its own expected
' type, so the caller must supply the matching type. Utility events are re-raised through
' ThrowRemoteEvent so listeners of this entity receive them.
Option Strict On
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLDQQNOIN
Imports SytaVan.CLN__APP
Imports SytaVan.CLN__BASN
Imports SytaVan.TPS_RESULT

Public Class CLEQQNOIN
    Inherits CLE__BASN

#Region " Dichiarazioni Variabili "
    ''' <summary>
    ''' Typed view of ocldBase, assigned in Init; it stays Nothing until Init gets past the cast, so
    ''' any query method called earlier fails and falls into its Catch.
    ''' </summary>
    Public ocldHhNoin As CLDQQNOIN

    ''' <summary>
    ''' Host entity, cast to CLECGPRIN, CLEVEBOLL or CLEVEFDIN depending on which deletion routine
    ''' is called; an instance of another type makes that cast throw, and the routine then hands the
    ''' error to GestException.
    ''' </summary>
    Public _oCleEntity As CLE__BASN = Nothing
    ''' <summary>
    ''' Cached utility entity; once set, IstanziaObjUtilityIntegrazione returns True at once without
    ''' creating it again.
    ''' </summary>
    Public _oCleBfut As CLEQQBFUT = Nothing
#End Region

#Region " Dichiarazioni Metodi "
    Public Overridable Property Entity() As CLE__BASN
        Get
            Return _oCleEntity
        End Get
        Set(ByVal value As CLE__BASN)
            _oCleEntity = value
        End Set
    End Property


    Public Overridable Property ObjUtility() As CLEQQBFUT
        Get
            Return _oCleBfut
        End Get
        Set(ByVal value As CLEQQBFUT)
            _oCleBfut = value
        End Set
    End Property

    Overrides Function Init(ByRef App As CLE__APP, _
                            ByRef oScriptEngine As INT__SCRIPT, _
                            ByRef oCleLbmenu As Object, _
                            ByVal strTabella As String, _
                            ByVal bRemoting As Boolean, _
                            ByVal strRemoteServer As String, _
                            ByVal strRemotePort As String) As Boolean

        Try
            ' Must come before MyBase.Init; a data-layer name other than the generic one is left
            ' unchanged.
            If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQNOIN"

            MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

            ' If the base object is not a CLDQQNOIN the cast throws, and the Catch below reports
            ' it and returns False.
            ocldHhNoin = CType(ocldBase, CLDQQNOIN)
            ocldHhNoin.Init(oApp)

            ' The whole Init fails if the utility entity cannot be created, so a successful Init
            ' guarantees ObjUtility is set.
            If Not IstanziaObjUtilityIntegrazione() Then Return False

            Return True
        Catch ex As Exception
            '-------- USARE SEMPRE COSI' -----------
            '-------- LASCIA STARE CIO' CHE C'E' SOTTO
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' When GestErrorCallThrow is false, the error is published as a remote event instead
            ' of thrown, and Init returns False.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the utility entity only once; returns True when it already exists, False when its
    ''' Init fails or an error is reported without rethrowing.
    ''' </summary>
    Public Overridable Function IstanziaObjUtilityIntegrazione() As Boolean
        Dim strErrore As String = ""
        Dim oTmp As Object = Nothing
        Try
            If Not (_oCleBfut Is Nothing) Then Return True

            ' On load failure the text collected in strErrore is wrapped into an exception, which
            ' the Catch below reports like any other error.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQNOIN", "BEQQBFUT", oTmp, strErrore, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            End If

            _oCleBfut = CType(oTmp, CLEQQBFUT)
            ' Removing before adding keeps exactly one subscription even if this code runs again
            ' on the same object.
            RemoveHandler _oCleBfut.RemoteEvent, AddressOf GestisciEventiEntityBfut
            AddHandler _oCleBfut.RemoteEvent, AddressOf GestisciEventiEntityBfut

            ' On failure the handler is detached and the field cleared, so the next call tries
            ' creation again instead of returning a half-initialised object.
            If Not _oCleBfut.Init(oApp, oScript, oCleComm, "", False, "", "") Then
                RemoveHandler _oCleBfut.RemoteEvent, AddressOf GestisciEventiEntityBfut
                _oCleBfut = Nothing
                Return False
            End If

            Return True

        Catch ex As Exception
            '-------- USARE SEMPRE COSI' -----------
            '-------- LASCIA STARE CIO' CHE C'E' SOTTO
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Forwards utility events unchanged, so listeners of this entity see them.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityBfut(ByVal sender As Object, ByRef e As NTSEventArgs)
        ThrowRemoteEvent(e)
    End Sub

    ''' <summary>
    ''' Relies on ObjUtility; before a successful Init it is Nothing and this call itself throws.
    ''' </summary>
    Public Overridable Sub GestException(ByVal exception As Exception)
        ObjUtility.GestException(exception)
    End Sub

    ''' <summary>
    ''' Returns Nothing for a null or empty message or when the utility call throws; callers in this
    ''' class discard the returned event.
    ''' </summary>
    Public Overridable Function GestMessaggi(ByVal tipo As String, ByVal messaggio As String) As NTSEventArgs
        Dim oEvent As NTSEventArgs = Nothing
        Dim sAppoggio As String = String.Empty
        Try
            sAppoggio = messaggio
            If Not String.IsNullOrEmpty(sAppoggio) Then
                oEvent = ObjUtility.GestMessaggi(tipo, sAppoggio)
            End If
        Catch ex As Exception
            GestException(ex)
        End Try
        Return oEvent
    End Function


    ''' <summary>
    ''' Passes False plus company, registration date and number read from the host CLECGPRIN entity;
    ''' on failure a non-blank error text is shown only as an info message, with no result to the
    ''' caller.
    ''' </summary>
    Public Overridable Sub PrimaNota_Cancellazione(nomeFattElettrPass As String, idSdiFattElettrPass As String)
        Dim strErr As String = ""
        Dim oCleCgPrin As CLECGPRIN = Nothing


        Try
            oCleCgPrin = CType(Entity, CLECGPRIN)
            If Not ocldHhNoin.PrimaNota_LegameConFatturaElettrPassiva(False, NTSCStr(oCleCgPrin.strDittaCorrente), NTSCDate(oCleCgPrin.strDatreg), NTSCInt(oCleCgPrin.lNumeroReg), nomeFattElettrPass, idSdiFattElettrPass, strErr) Then
                If strErr.Trim <> "" Then
                    GestMessaggi("MSG_INFO", strErr)
                End If
            End If
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub


    ''' <summary>
    ''' A non-blank name passed in already counts as linked, and the database is not queried;
    ''' otherwise the data layer fills bLegata, the name and the id. Example: a name of " " trims to
    ''' "" and so triggers the query.
    ''' </summary>
    Public Overridable Function PrimaNota_IsLegataConFattElettrPassiva(codditt As String, datReg As Date, numReg As Integer, _
                                                                       ByRef nomeFattElettrPass As String, ByRef idSdi As String, _
                                                                       ByRef bLegata As Boolean) As Boolean
        Try
            bLegata = False

            bLegata = (nomeFattElettrPass.Trim <> "")
            If Not bLegata Then
                If Not ocldHhNoin.PrimaNota_IsLegataConFattElettrPassiva(codditt, datReg, numReg,
                bLegata, nomeFattElettrPass, idSdi) Then

                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Moves the invoice link from the old date and number to the new ones; True only when the data
    ''' layer reports success.
    ''' </summary>
    Public Overridable Function CambiamentoDataRegistrazionePrimaNota(ByVal codditt As String, ByVal oldDataRegPN As Date, _
                                                                      ByVal newDataRegPN As Date, _
                                                                      ByVal oldNumRegPN As Integer, _
                                                                      ByVal newNumRegPN As Integer) As Boolean
        Try

            Dim strErr As String = ""

            ' Any text in strErr is dropped, and the caller sees only False.
            If Not ocldHhNoin.PrimaNota_AggiornaLegameConFatturaElettrPassiva(codditt, oldDataRegPN, oldNumRegPN, newDataRegPN, newNumRegPN, strErr) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try

    End Function

    Public Overridable Function DocMag_IsLegataConFattElettrPassiva(codditt As String, _
                                                                    anno As Integer, _
                                                                    ByVal tipork As String, _
                                                                    ByVal serie As String, _
                                                                    ByVal numDoc As Integer, _
                                                                    ByRef nomeFattElettrPass As String, _
                                                                    ByRef idSdi As String, _
                                                                    ByRef bLegata As Boolean) As Boolean


        Try
            ' Mi servono l'anno, il Tipork e il numero documento
            bLegata = (NTSCStr(nomeFattElettrPass).Trim <> "")

            If Not bLegata Then
                If Not ocldHhNoin.DocMag_IsLegataConFattElettrPassiva(codditt, _
                                                                      anno, _
                                                                      tipork, _
                                                                      serie, _
                                                                      numDoc, bLegata, nomeFattElettrPass, idSdi) Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Reads only the first row. The column prefix depends on the table: with an et_tipork column
    ''' it reads et_tipork, et_anno, et_serie and et_numdoc, otherwise the tm_ columns. codditt is
    ''' always read by its plain name.
    ''' </summary>
    Public Overridable Function FattElettr_IsExistInConsole(dttET As DataTable, ByRef isExist As Boolean) As Boolean
        Dim oDRow As DataRow
        Dim lancio_da As String = "tm"

        Try
            isExist = False

            ' A null or empty table leaves isExist False and the function returns True.
            If dttET IsNot Nothing AndAlso
                dttET.Rows.Count > 0 Then

                If dttET.Columns.Contains("et_tipork") Then
                    lancio_da = "et"
                End If
                oDRow = dttET.Rows(0)

                If Not ocldHhNoin.FattElettr_IsExistInConsole(CStr(oDRow("codditt")), _
                                                              oDRow(lancio_da & "_tipork").ToString, _
                                                              NTSCInt(oDRow(lancio_da & "_anno")), _
                                                              oDRow(lancio_da & "_serie").ToString, _
                                                              NTSCInt(oDRow(lancio_da & "_numdoc")), isExist) Then
                    Return False
                End If

            End If


            If isExist Then
                ' Setting read with default "0"; only "S", after trimming and ignoring case,
                ' selects the first branch below.
                Dim bloccaDel As String = NTSCStr(ocldHhNoin.GetSettingBus("BNVEBOLL", "OPZIONI", ".", "VELTADEX_DisabilitaBloccoCanc", "0", " ", "N"))

                ' With the option at "S" the user is told to delete the document in the console
                ' too, and isExist is reset to False so the caller may go on. Otherwise the
                ' message asks to delete it in the console first, and isExist stays True.
                If Not String.IsNullOrEmpty(bloccaDel) And bloccaDel.Trim.ToUpper = "S" Then
                    GestMessaggi("MSG_INFO", "Il documento è presente nella Consolle di Fatturazione elettronica attiva. " + vbNewLine +
                                 "Per l'integrità del sistema occorre procedere con l'eliminazione del documento anche nella Consolle di Fatturazione eletronica attiva!")
                    isExist = False
                Else
                    GestMessaggi("MSG_INFO", "Il documento è presente nella Consolle di Fatturazione elettronica attiva. " + vbNewLine +
                                 "Prima di procedere con l'eliminazione è necessario eseguire la ""Cancellazione documento"" nella Consolle!")
                End If
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Needs Entity to be a CLEVEBOLL; exits quietly when the shared data set or its TESTA table
    ''' has no rows.
    ''' </summary>
    Public Overridable Sub DocMag_Cancellazione(nomeFattElettrPass As String, idSdiFattElettrPass As String)
        Dim oclevebm As CLEVEBOLL = Nothing

        Try
            oclevebm = CType(Entity, CLEVEBOLL)
            If oclevebm.dsShared Is Nothing OrElse
               oclevebm.dsShared.Tables.Count = 0 OrElse
               oclevebm.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Exit Sub
            End If
            ' Document type comes from the first header row only.
            Dim lancio_da As String = NTSCStr(oclevebm.dsShared.Tables("TESTA").Rows(0)("et_tipork"))

            ' Removes the link only for types L or J and a non-empty name; any error text from the
            ' data layer is discarded.
            If (lancio_da = "L" Or lancio_da = "J") AndAlso nomeFattElettrPass <> "" Then
                Dim strErr As String = ""
                ocldHhNoin.DocMag_EliminaLegameConFatturaElettrPassiva(nomeFattElettrPass, idSdiFattElettrPass, strErr)
            End If
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as DocMag_Cancellazione, but it needs a CLEVEFDIN host and reads tm_tipork from
    ''' the TESTMAG table.
    ''' </summary>
    Public Overridable Sub FattDiffInterattiva_Cancellazione(nomeFattElettrPass As String, idSdiFattElettrPass As String)
        Dim oclevefdin As CLEVEFDIN = Nothing

        Try
            oclevefdin = CType(Entity, CLEVEFDIN)
            If oclevefdin.dsShared Is Nothing OrElse
               oclevefdin.dsShared.Tables.Count = 0 OrElse
               oclevefdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then
                Exit Sub
            End If
            Dim lancio_da As String = NTSCStr(oclevefdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork"))

            ' Only types K or ( with a non-empty name remove the link; the error text is
            ' discarded.
            If (lancio_da = "K" Or lancio_da = "(") AndAlso nomeFattElettrPass <> "" Then
                Dim strErr As String = ""
                ocldHhNoin.DocMag_EliminaLegameConFatturaElettrPassiva(nomeFattElettrPass, idSdiFattElettrPass, strErr)
            End If
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same data-layer call as PrimaNota_Cancellazione but with empty name and id, and it returns
    ''' the result and error text to the caller. On an exception GestException runs and the function
    ''' returns False, the Boolean default.
    ''' </summary>
    Public Overridable Function PrimaNota_CancellaLegamiErratiFattEletr(sDitta As String, dDatreg As Date, lNumeroReg As Integer, ByRef sErrore As String) As Boolean
        Try
            Return ocldHhNoin.PrimaNota_LegameConFatturaElettrPassiva(False, sDitta, dDatreg, lNumeroReg, "", "", sErrore)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


#End Region

End Class
