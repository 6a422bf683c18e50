' Backs a document viewer. At start-up it loads a business-file component, then builds category
' and filter lists for the UI, runs category searches, and holds a current document plus the
' ordered list of found documents used for navigation. Init must run first: it wires the data
' layer, creates oCleBusF and only then calls it. Every thumbnail, version and database-update
' call goes through oCleBusF. Searches and filter building set oCategoria, which CaricaDocumenti
' uses to fill lstListaDocumenti. CaricaDocumento and the navigation methods read that list and
' refresh oDocCorrente and the position counters. Most methods catch errors and, depending on
' GestErrorCallThrow, rethrow them as NTSException or raise them as remote events.
Imports System.ComponentModel

Public Class CLEQQVIBF
    Inherits CLE__BASN

    ''' <summary>
    ''' Business-file object loaded in IstanziaObjInterfacciaBF; the version, update, thumbnail and
    ''' session calls below go through it, so they need a successful Init first.
    ''' </summary>
    Public oCleBusF As CLEHHBUSF
    ''' <summary>
    ''' Data-access object built by the base Init under the name set in Init, then initialised with
    ''' the application object.
    ''' </summary>
    Public oCldQQBF As CLDQQVIBF
    ''' <summary>
    ''' When True, GetFiltroBase and GetFiltroAggiuntivoBase add an IN filter built from
    ''' dicListaDocumentiSDK.
    ''' </summary>
    Public bSdk As Boolean
    Public lstFiltriDocCorrente As List(Of Utility.ClsFiltroGenerico)
    Public lstListaDocumenti As List(Of Utility.Documento)
    ''' <summary>
    ''' Maps a category code to the integer values allowed for the "IdCampo" filter; it is read only
    ''' when bSdk is True.
    ''' </summary>
    Public dicListaDocumentiSDK As New Dictionary(Of Integer, List(Of Integer))
    Public oDocCorrente As GestoreFramework.ClsDocumento
    Public oCategoria As GestoreFramework.ClsCategoria
    ''' <summary>
    ''' Count of entries in lstListaDocumenti, taken each time CaricaDocumento runs;
    ''' ScaricaDocumento resets it to zero.
    ''' </summary>
    Public iNumDocTrovati As Integer
    ''' <summary>
    ''' One-based position of the loaded document in lstListaDocumenti, for example 3 for index 2;
    ''' it stays 0 after ScaricaDocumento or a negative index.
    ''' </summary>
    Public iNumDocEdit As Integer
    Public iIDCategoriaCorrente As Integer
    ''' <summary>
    ''' Row count of the unlimited query in AggiornaRicerca, so the UI can show the total even when
    ''' the grid is capped by iTopRecord.
    ''' </summary>
    Public iFiltroNumeroRecordTrovati As Integer

    Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' The name is swapped only while it still holds the base default, so the base Init creates
        ' this viewer's data layer and a name set by a derived class is kept.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQVIBF"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' ocldBase was created by MyBase.Init just above, so this assignment needs that call to
        ' come first.
        oCldQQBF = ocldBase
        oCldQQBF.Init(Me.oApp)
        ' Removing before adding keeps one subscription of the assembly resolver even if Init is
        ' called more than once.
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        ' The business file must exist before IstanziaBusinessFile, which calls a method on it.
        IstanziaObjInterfacciaBF()
        IstanziaBusinessFile()
        Return True
    End Function

    Public Overridable Function IstanziaObjInterfacciaBF() As Boolean
        Dim strErrore As String = ""
        Dim objTemp As Object = Nothing

        Try
            'Se la richiamo più di una volta la classe è già istanziata
            If Not (oCleBusF Is Nothing) Then
                IstanziaObjInterfacciaBF = False
                Exit Function
            End If
            ' Loads the BEHHBUSF component by name from the server and network folders; on failure
            ' the error text is wrapped into the thrown message and handled by the Catch below.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", objTemp, strErrore) Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity BEHHBUSF:" & vbCrLf & "|" & strErrore & "|"))
            End If
            oCleBusF = objTemp
            ' Remove-then-add ensures events from the business file reach GestioneEccezioniBF
            ' once.
            RemoveHandler oCleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
            AddHandler oCleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
            oCleBusF.Init(oApp, oScript, oCleComm, "")
            ' Gives the business file a back reference to this entity.
            oCleBusF.Entity = Me
            IstanziaObjInterfacciaBF = True
        Catch ex As Exception
            ' Shared error pattern: when GestErrorCallThrow is True the formatted error is
            ' rethrown, otherwise it is raised to the UI as a remote event and the method goes on
            ' to its normal end.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Relays events from the business file to this entity's listeners, except events of type
    ''' "IstanziaIntegrBF|", which are dropped without action.
    ''' </summary>
    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)

        Select Case e.TipoEvento

            Case "IstanziaIntegrBF|"

            Case Else
                ThrowRemoteEvent(e)
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when the business file reports itself up to date; after an exception,
    ''' GestErr handles it and the function returns False, the Boolean default.
    ''' </summary>
    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            If Not oCleBusF.IsBusinessFileAggiornato Then
                Init_BusinessFile = False
                Exit Function
            End If
            Init_BusinessFile = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Pass-through to the business file; both release numbers are ByRef, so values it writes reach
    ''' the caller.
    ''' </summary>
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        AggiornaDatabaseBusiness = oCleBusF.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, _
                                                     ByVal strVersioneDll As String, _
                                                     ByRef strNuovaVersioneDll As String, _
                                                     ByRef bEseguiRiavvio As Boolean) As Boolean

        ' Pass-through; the new version string and the restart flag come back through the ByRef
        ' arguments.
        VerificaVersioneDll = oCleBusF.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)


    End Function


#Region "Funzioni di caricamento dati - tab dati"
    ''' <summary>
    ''' Builds the category combo source. Visible category headers are fetched ordered by
    ''' description; when lstCategorieAmmesse is non-empty, headers whose code is not in it are
    ''' removed. ControlloCategorie may narrow the list further and turns it into a table. Example:
    ''' allowed {3, 7} with headers 1, 3, 7 keeps 3 and 7, sorted by Codice, with no blank row. With
    ''' an empty allowed list every header passes, a "(Nessuna)" row with code -1 is added, and rows
    ''' are sorted by Descrizione.
    ''' </summary>
    Public Overridable Sub CaricaComboCategorie(ByVal lstCategorieAmmesse As List(Of Integer), ByRef dtReturn As DataTable)
        Try
            Dim lstCategorie As List(Of GestoreFramework.TestaCategoria)
            lstCategorie = GestoreFramework.ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", False, 0)

            Dim iTotRighe As Integer = lstCategorie.Count - 1
            Dim dtTable As DataTable = Nothing

            If lstCategorieAmmesse.Count > 0 Then
                ' The loop runs backwards so removing an item does not shift the indexes still to
                ' be visited.
                For i As Integer = iTotRighe To 0 Step -1
                    If Not lstCategorieAmmesse.Contains(lstCategorie(i).Codice.Value) Then
                        'Rimuovo dalla lista l'elemento che non devo visualizzare
                        lstCategorie.Remove(lstCategorie(i))
                    End If
                Next
            End If


            ControlloCategorie(lstCategorie, dtTable)
            If lstCategorieAmmesse.Count = 0 Then
                ' This row exists only in the unrestricted case; with a restricted list the user
                ' must pick a real category.
                dtTable.Rows.Add("-1", "(Nessuna)")
            End If
            dtTable.AcceptChanges()

            If lstCategorieAmmesse.Count > 0 Then
                dtTable.DefaultView.Sort = "Codice ASC"
            Else
                dtTable.DefaultView.Sort = "Descrizione ASC"
            End If
            ' ToTable copies the rows in the order of the view's sort, so the caller gets an
            ' already ordered table.
            dtReturn = dtTable.DefaultView.ToTable()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The ByRef parameter has the same name as the field and hides it, so the new list goes to the
    ''' caller's variable and the field changes only when the caller passes the field itself.
    ''' </summary>
    Public Overridable Sub ImpostaFiltroDocumenti(ByVal iCodiceCategoria As Integer, ByRef lstFiltriDocCorrente As List(Of Utility.ClsFiltroGenerico))
        Try
            lstFiltriDocCorrente = New List(Of Utility.ClsFiltroGenerico)
            ImpostaFiltriBase(iCodiceCategoria, lstFiltriDocCorrente)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' The caller always gets a fresh filter object; it is filled only when GetFiltroAggiuntivoBase
    ''' finds SDK data for the category, otherwise it stays empty.
    ''' </summary>
    Public Overridable Sub ImpostaFiltroAggiuntivoDocumenti(ByVal iCodiceCategoria As Integer, ByRef oFiltroAggiuntivo As Utility.ClsFiltroGenerico)
        Try
            oFiltroAggiuntivo = New Utility.ClsFiltroGenerico()
            ImpostaFiltriAggiuntiviBase(iCodiceCategoria, oFiltroAggiuntivo)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lstListaDocumenti from the IDs that match the filters in oCategoria's category, so
    ''' oCategoria must already be loaded by AggiornaRicerca or GetFiltroBase. Each entry pairs a
    ''' document ID with that category code. No match leaves an empty list, not Nothing, and raises
    ''' a message naming the category.
    ''' </summary>
    Public Overridable Sub CaricaDocumenti(ByVal lstFiltri As List(Of Utility.ClsFiltroGenerico), Optional ByVal indexDoc As Integer? = Nothing)
        Try
            If (indexDoc.HasValue) Then
                Dim indexSel As Integer = indexDoc.Value
            End If

            ' The list is replaced before the query, so a failed or empty search clears the
            ' previous results for the navigation methods.
            lstListaDocumenti = New List(Of Utility.Documento)

            Dim lstIdDocumento As List(Of Integer) = GestoreFramework.ClsDocumento.GetListaDocumenti(Convert.ToInt32(oCategoria.TestataCAT.Codice), lstFiltri)

            If Not lstIdDocumento Is Nothing AndAlso lstIdDocumento.Count > 0 Then

                Dim oDocumento As Utility.Documento

                For iIndex = 0 To lstIdDocumento.Count - 1
                    oDocumento = New Utility.Documento
                    oDocumento.idDocumento = lstIdDocumento(iIndex)
                    oDocumento.idCategoria = oCategoria.TestataCAT.Codice.Value
                    lstListaDocumenti.Add(oDocumento)
                    oDocumento = Nothing

                Next

            Else

                Dim oEventArgs As NTSEventArgs = New NTSEventArgs("", String.Format("Non ci sono documenti da visualizzare per la categoria '{0}' selezionata", oCategoria.TestataCAT.Descrizione))
                ThrowRemoteEvent(oEventArgs)

            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Loads one document as the current one. It first clears the previous state, then reads the
    ''' record by category and ID, refreshes the counters from lstListaDocumenti, and loads the
    ''' file's content from its full path. iIndex is the zero-based position in the list and becomes
    ''' the one-based iNumDocEdit.
    ''' </summary>
    Public Overridable Sub CaricaDocumento(ByVal iIDCategoria As Integer, ByVal iIDDocumento As Integer, Optional ByVal iIndex As Integer = 0)
        Try

            'Provo a rilasciare eventuali documenti già caricati
            ScaricaDocumento()

            oDocCorrente = New GestoreFramework.ClsDocumento(Nothing)
            oDocCorrente = GestoreFramework.ClsDocumento.GetDocumentoById(iIDCategoria, iIDDocumento)

            If Not lstListaDocumenti Is Nothing Then
                iNumDocTrovati = lstListaDocumenti.Count
                ' A negative index leaves iNumDocEdit at the zero set by ScaricaDocumento.
                If iIndex > -1 Then
                    iNumDocEdit = iIndex + 1
                End If
            End If

            If Not oDocCorrente Is Nothing Then
                ' Only done when a record was found; without a record the current document stays
                ' Nothing.
                oDocCorrente.LoadStreamFromfile(oDocCorrente.PathCompletoFile, True)
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Resets the current-document state: the document, both counters and the stored filter list.
    ''' The result list lstListaDocumenti is kept, so navigation can restart from it.
    ''' </summary>
    Public Overridable Sub ScaricaDocumento()
        Try

            oDocCorrente = Nothing
            iNumDocTrovati = 0
            iNumDocEdit = 0

            lstFiltriDocCorrente = Nothing

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Records which category the displayed data belongs to; the values list is not read here.
    ''' </summary>
    Public Overridable Sub VisualizzaDati(ByVal lstValoriCorpo As List(Of GestoreFramework.ValoriCorpoDocumento), ByVal iIDCategoria As Integer)
        Try
            iIDCategoriaCorrente = iIDCategoria


        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' Asks the business file for a preview image of the given page of the stream, capped at the
    ''' given width and height; the total page count comes back in iTotPagine. The error text the
    ''' business file writes into strErr is not returned. The result is Nothing if the business file
    ''' sets no stream or an exception is handled.
    ''' </summary>
    Public Overridable Function GeneraThunbnail(ByVal stream As System.IO.Stream, ByVal strEstensioneFile As String, ByVal iNumPagPdf As Int16, _
                                                ByVal iMaxWidth As Integer, ByVal iMaxHeight As Integer, ByRef iTotPagine As Integer) As System.IO.Stream

        Dim strErr As String = ""
        Dim streamReturn As System.IO.Stream = Nothing
        Try

            oCleBusF.GeneraThumbnail(stream, streamReturn, strEstensioneFile, iNumPagPdf, iMaxWidth, iMaxHeight, iTotPagine, strErr)
            Return streamReturn

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
        Return streamReturn
    End Function

    ''' <summary>
    ''' Builds through the business file a placeholder preview for a file type that cannot be shown,
    ''' chosen by extension and sized within the given bounds.
    ''' </summary>
    Public Overridable Function GeneraThumbDocNonVisualizzabile(strEstensioneFile As String, _
                                                                ByVal iMaxWidth As Integer, ByVal iMaxHeight As Integer) As System.IO.Stream
        Dim streamReturn As System.IO.Stream = Nothing
        Dim strErr As String = ""

        Try
            oCleBusF.GeneraThumbDocNonVisualizzabile(streamReturn, strEstensioneFile, iMaxWidth, iMaxHeight, strErr)
            Return streamReturn

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

        Return streamReturn
    End Function

    ''' <summary>
    ''' Picks the control name for a category field. A primary-key field with a nonzero CodCampo
    ''' gets a combo name; types A, N and V get a text box; type D gets a date control. For example
    ''' a key field with CodCampo 4, category 5 and field 2 gives "cmb5_2". Any other type leaves
    ''' strNomeControllo unchanged but still returns True. After a handled exception the result is
    ''' False.
    ''' </summary>
    Public Overridable Function GetNomeControllo(ByVal corpoCategoria As GestoreFramework.CorpoCategoria, ByRef strNomeControllo As String) As Boolean

        Try


            ' PER ORA PREDISPOSTA PER LA CATEGORIA, CON FILTRI DA PASSARE !!!
            If Convert.ToInt32(corpoCategoria.CodCampo) <> 0 And corpoCategoria.ChiavePrimaria Then
                strNomeControllo = GetNome("cmb", corpoCategoria)

            ElseIf corpoCategoria.Tipo.Equals("A") Or corpoCategoria.Tipo.Equals("N") Or corpoCategoria.Tipo.Equals("V") Then
                strNomeControllo = GetNome("txt", corpoCategoria)
            ElseIf corpoCategoria.Tipo.Equals("D") Then
                strNomeControllo = GetNome("dt", corpoCategoria)
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Joins prefix, category code and field number; with prefix "txt", CodCategoria 5 and NumCampo
    ''' 3 the name is "txt5_3". An unlisted prefix gives an empty string.
    ''' </summary>
    Public Overridable Function GetNome(ByVal prefisso As String, ByVal corpoCategoria As GestoreFramework.CorpoCategoria) As String

        Try

            If prefisso.Equals("txt") Or prefisso.Equals("btn") Or prefisso.Equals("cmb") Or prefisso.Equals("dt") Or prefisso.Equals("lbl") Then
                Return prefisso & corpoCategoria.CodCategoria.ToString() & "_" & corpoCategoria.NumCampo.ToString()
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds a filter control name from table code, field name, category code and field code;
    ''' prefix "flt", CodTabella 2, Nome "Data", CodCategoria 5 and CodCampo 7 give
    ''' "flt_2_Data_5_7". The fields are joined as they are, so underscores inside Nome also appear
    ''' in the result.
    ''' </summary>
    Public Overridable Function GetNomeFiltro(ByVal prefisso As String, ByVal corpoCategoria As GestoreFramework.CorpoCategoria) As String

        Try

            Return prefisso & "_" & corpoCategoria.CodTabella.ToString() & "_" & corpoCategoria.Nome & "_" & corpoCategoria.CodCategoria.ToString() & "_" & corpoCategoria.CodCampo.ToString()

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

        Return String.Empty
    End Function


    ''' <summary>
    ''' Overload for table fields: same pattern, but with the category description in place of the
    ''' category code, for example "flt_2_Data_Fatture_7".
    ''' </summary>
    Public Overridable Function GetNomeFiltro(ByVal prefisso As String, ByVal corpoTabella As GestoreFramework.CorpoTabellaBase) As String

        Try

            Return prefisso & "_" & corpoTabella.CodTabella.ToString() & "_" & corpoTabella.Nome & "_" & corpoTabella.DescrizioneCategoria & "_" & corpoTabella.CodCampo.ToString()

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Estimates a label width at 5 units per character, capped when maxConsentito is positive.
    ''' "Descrizione" (11 characters) gives 55; with maxConsentito 40 it gives 40; with 0 the cap is
    ''' off. A Nothing description ends in the Catch and the function returns 0.
    ''' </summary>
    Public Overridable Function GetLunghezzaLabel(ByVal descrizione As String, ByVal maxConsentito As Integer) As Integer
        Try
            Dim iLabelWidth As Integer = (descrizione.Length * 5)
            If maxConsentito > 0 AndAlso iLabelWidth > maxConsentito Then iLabelWidth = maxConsentito
            Return iLabelWidth
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Reads the configured grid row limit; 0 comes back when the parameter has no value or its
    ''' text is not a valid integer.
    ''' </summary>
    Public Overridable Function GetTopGriglia() As Integer


        Try
            Dim iTopConfigurato As Integer = 0

            If GestoreFramework.ClsParametri.GetTopGriglia().HasValue Then
                Integer.TryParse(GestoreFramework.ClsParametri.GetTopGriglia().Value.ToString(), iTopConfigurato)
            End If

            Return iTopConfigurato

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Function

    ''' <summary>
    ''' Moves to the previous entry of lstListaDocumenti, with the index computed by the shared
    ''' helper from the current document's category and ID. It does nothing without a list, without
    ''' a current document, or when the list is empty.
    ''' </summary>
    Public Overridable Sub VisualizzaDocPrecedente()

        ' And and AndAlso share one precedence level and group left to right, so Count is read
        ' only after both Nothing checks have passed.
        If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing AndAlso lstListaDocumenti.Count > 0 Then
            Dim indexPrec As Integer = Utility.ClsFunzioni.GetIndexPrecedente(lstListaDocumenti, oDocCorrente.IdCategoria.Value, Convert.ToInt32(oDocCorrente.IdDocumento), False)
            CaricaDocumento(lstListaDocumenti(indexPrec).idCategoria, lstListaDocumenti(indexPrec).idDocumento, indexPrec)
        End If

    End Sub

    ''' <summary>
    ''' Same as VisualizzaDocPrecedente, but moves to the next entry; the index passed on keeps
    ''' iNumDocEdit in step.
    ''' </summary>
    Public Overridable Sub VisualizzaDocSuccessivo()

        If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing AndAlso lstListaDocumenti.Count > 0 Then
            Dim indexSucc As Integer = Utility.ClsFunzioni.GetIndexSuccessivo(lstListaDocumenti, oDocCorrente.IdCategoria.Value, Convert.ToInt32(oDocCorrente.IdDocumento), False)
            CaricaDocumento(lstListaDocumenti(indexSucc).idCategoria, lstListaDocumenti(indexSucc).idDocumento, indexSucc)
        End If

    End Sub


    ''' <summary>
    ''' Jumps to the first entry of the list; the same guards as the other navigation methods apply.
    ''' </summary>
    Public Overridable Sub VisualizzaPrimoDoc()
        If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing AndAlso lstListaDocumenti.Count > 0 Then
            Dim i As Integer = Utility.ClsFunzioni.GetIndexPrimo(lstListaDocumenti, oDocCorrente.IdCategoria.Value, Convert.ToInt32(oDocCorrente.IdDocumento), False)
            CaricaDocumento(lstListaDocumenti(i).idCategoria, lstListaDocumenti(i).idDocumento, i)
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the last entry of the list; the same guards apply.
    ''' </summary>
    Public Overridable Sub VisualizzaUltimoDoc()
        If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing AndAlso lstListaDocumenti.Count > 0 Then
            Dim i As Integer = Utility.ClsFunzioni.GetIndexUltimo(lstListaDocumenti, oDocCorrente.IdCategoria.Value, Convert.ToInt32(oDocCorrente.IdDocumento), False)
            CaricaDocumento(lstListaDocumenti(i).idCategoria, lstListaDocumenti(i).idDocumento, i)
        End If
    End Sub

    ''' <summary>
    ''' Loads the entry for the given document ID in oCategoria's category. Comparing with Nothing
    ''' tests for 0, so ID 0 does nothing. Unlike the other navigation methods, this one needs no
    ''' current document.
    ''' </summary>
    Public Overridable Sub VisualizzaDocFiltrato(ByVal iIDDocumento As Integer)
        If Not lstListaDocumenti Is Nothing And Not iIDDocumento = Nothing AndAlso lstListaDocumenti.Count > 0 Then
            Dim i As Integer = Utility.ClsFunzioni.GetIndex(lstListaDocumenti, Convert.ToInt32(oCategoria.TestataCAT.Codice), iIDDocumento)
            CaricaDocumento(lstListaDocumenti(i).idCategoria, lstListaDocumenti(i).idDocumento, i)
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the one-based position typed by the user. Non-numeric text does nothing; 0 or less
    ''' goes to the first entry. With 5 documents, "3" loads index 2, and "5" or "9" goes to the
    ''' last entry through VisualizzaUltimoDoc.
    ''' </summary>
    Public Overridable Sub VisualizzaDocDaText(ByVal iValoreEd As String)
        Dim iIndex As Integer = 0
        If Integer.TryParse(iValoreEd, iIndex) Then
            If iIndex <= 0 Then
                VisualizzaPrimoDoc()
            Else
                If Not lstListaDocumenti Is Nothing And Not oDocCorrente Is Nothing Then
                    If iIndex >= lstListaDocumenti.Count Then
                        VisualizzaUltimoDoc()
                    Else
                        CaricaDocumento(lstListaDocumenti(iIndex - 1).idCategoria, lstListaDocumenti(iIndex - 1).idDocumento, iIndex - 1)
                    End If
                End If
            End If
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Must run after IstanziaObjInterfacciaBF, because it calls oCleBusF.
    ''' </summary>
    Public Overridable Sub IstanziaBusinessFile()
        Try
            'chiamo il BF per settare alcune proprietà di sessione
            oCleBusF.Visualizzatore_BNQQVIBF()


        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub


#Region "Gestione ricerche"
    ''' <summary>
    ''' Runs a category search into dtReturn. It loads the category into a new oCategoria, appends
    ''' the base filters and a "last revision = S" filter to lstFiltriImpostati, and joins the
    ''' requested fields with commas. It queries once with a top value of 0 to get the total count,
    ''' then again with iTopRecord for the rows. The three Boolean flags are not read here. The
    ''' filters are added to the caller's list object itself, so they are still there after the
    ''' call.
    ''' </summary>
    Public Overridable Sub AggiornaRicerca(ByVal iIDCategoria As Integer, _
                                            ByVal lstFiltriImpostati As List(Of Utility.ClsFiltroGenerico), _
                                            ByVal lstFiltriBase As List(Of Utility.ClsFiltroGenerico), _
                                            ByVal lstElencoCampi As List(Of String), _
                                            ByVal IsVisualizzaVersioni As Boolean, _
                                            ByVal IsFiltraFirmati As Boolean, _
                                            ByVal IsFiltraNonFirmati As Boolean, _
                                            ByVal iTopRecord As Integer, _
                                            ByRef dtReturn As DataTable)

        Dim corpoFiltroUltimaRevisione As Utility.ClsFiltroGenerico
        Dim corpoCatFiltro As GestoreFramework.CorpoCategoria
        Dim strCampiFiltro As String

        Try

            ' Replacing oCategoria here also changes the category that CaricaDocumenti and
            ' VisualizzaDocFiltrato use afterwards.
            oCategoria = New GestoreFramework.ClsCategoria(Me)

            iFiltroNumeroRecordTrovati = 0

            ' The result is not checked, so the queries below run even if the category fails to
            ' load.
            Dim bOk As Boolean = oCategoria.ValorizzaClasseCategoriaByCodice(iIDCategoria)


            'Carico i filtri base
            For Each filtro As Utility.ClsFiltroGenerico In lstFiltriBase
                lstFiltriImpostati.Add(filtro)
            Next


            'AGGIUNGO SEMPRE IL FILTRO SUL CORPO ULTIMA REVISIONE = SI
            corpoFiltroUltimaRevisione = New Utility.ClsFiltroGenerico
            ' The filter is added only when the category has a field named exactly "Ultima
            ' Revisione"; otherwise every revision matches.
            corpoCatFiltro = oCategoria.CorpoCAT.Find(Function(c) c.Nome = "Ultima Revisione")

            If Not corpoCatFiltro Is Nothing Then
                corpoFiltroUltimaRevisione.NomeFiltro = corpoCatFiltro.Nome
                corpoFiltroUltimaRevisione.Tipo = Utility.Tipo.GetTipoGenericByLettera(corpoCatFiltro.Tipo)
                corpoFiltroUltimaRevisione.Operatore = "="
                corpoFiltroUltimaRevisione.Valore = "S"

                lstFiltriImpostati.Add(corpoFiltroUltimaRevisione)
            End If

            ' For example {"Codice","Data"} becomes "Codice,Data".
            strCampiFiltro = String.Join(",", lstElencoCampi.ToArray())

            'Conto i record restituiti dalla ricerca, poi li ricarico limitati al numero richiesto
            dtReturn = oCategoria.GetRecordCategoria(False, 0, lstFiltriImpostati, " AND ", Nothing, strCampiFiltro)

            If Not dtReturn Is Nothing Then
                iFiltroNumeroRecordTrovati = dtReturn.Rows.Count
            End If

            dtReturn = oCategoria.GetRecordCategoria(False, iTopRecord, lstFiltriImpostati, " AND ", Nothing, strCampiFiltro)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Builds the operator list for a filter combo from the field type letter, trimmed and
    ''' case-insensitive. "A" gets equality and text-matching operators; "D" gets comparisons plus
    ''' "da", with a blank row first and last; any other letter gets the same comparisons with only
    ''' a trailing blank. A Nothing type ends in the Catch and returns the table with columns but no
    ''' rows.
    ''' </summary>
    Public Overridable Function CaricaComboFiltri(ByVal strTipo As String) As DataTable
        Dim dataTable As DataTable = New DataTable("Filtro")
        Try
            dataTable.Columns.Add("cod", Type.[GetType]("System.String"))
            dataTable.Columns.Add("val", Type.[GetType]("System.String"))
            If strTipo.Trim().ToUpper() = "A" Then
                dataTable.Rows.Add("=", "=")
                dataTable.Rows.Add("<>", "<>")
                dataTable.Rows.Add("contiene", "contiene")
                dataTable.Rows.Add("non contiene", "non contiene")
                dataTable.Rows.Add("inizia per", "inizia per")
                dataTable.Rows.Add("finisce per", "finisce per")
                dataTable.Rows.Add("", "")
            ElseIf strTipo.Trim().ToUpper() = "D" Then
                dataTable.Rows.Add("", "")
                dataTable.Rows.Add("=", "=")
                dataTable.Rows.Add("<", "<")
                dataTable.Rows.Add("<=", "<=")
                dataTable.Rows.Add(">", ">")
                dataTable.Rows.Add(">=", ">=")
                dataTable.Rows.Add("<>", "<>")
                dataTable.Rows.Add("da", "da")
                dataTable.Rows.Add("", "")
            Else
                dataTable.Rows.Add("=", "=")
                dataTable.Rows.Add("<", "<")
                dataTable.Rows.Add("<=", "<=")
                dataTable.Rows.Add(">", ">")
                dataTable.Rows.Add(">=", ">=")
                dataTable.Rows.Add("<>", "<>")
                dataTable.Rows.Add("da", "da")
                dataTable.Rows.Add("", "")
            End If
            dataTable.AcceptChanges()
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
        Return dataTable
    End Function

    ''' <summary>
    ''' One-row operator list ("a") with the same cod/val columns as CaricaComboFiltri.
    ''' </summary>
    Public Overridable Function CaricaComboFiltriA() As DataTable
        Dim dataTable As DataTable = New DataTable("Filtro")
        Try
            dataTable.Columns.Add("cod", Type.[GetType]("System.String"))
            dataTable.Columns.Add("val", Type.[GetType]("System.String"))
            dataTable.Rows.Add("a", "a")
            dataTable.AcceptChanges()
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
        Return dataTable
    End Function

#End Region


#Region "Funzioni di visualizzazione documenti"

    ''' <summary>
    ''' Category-only overload: loads document ID 0 at index 0 of that category.
    ''' </summary>
    Public Overridable Sub CaricaDocumento(ByVal iIDCategoria As Integer)
        Try

            CaricaDocumento(iIDCategoria, 0, 0)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Reads the text-width setting of the document filters for the current company and login into
    ''' strValore; the Boolean result comes from the parameter lookup. After a handled exception it
    ''' is False.
    ''' </summary>
    Public Overridable Function GetValoreParametro_FiltroDocumentiLarghezzatext(ByRef strValore As String) As Boolean
        Try
            Return GestoreFramework.ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.FiltriDocumenti_larghezzatext, GestoreFramework.ClsFramework.CodiceDitta, GestoreFramework.ClsFramework.Login, strValore)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "Funzioni private"

    ''' <summary>
    ''' Turns a list into a DataTable with one column per public property of T, and copies property
    ''' values row by row. An empty list gives a table with columns and no rows.
    ''' </summary>
    Private Function ConvertObjectToDataTable(Of T)(data As IList(Of T)) As DataTable

        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(T))
        Dim dataTable As New DataTable()
        Try

            For i As Integer = 0 To props.Count - 1

                Dim referencedSourceColumn As PropertyDescriptor = props(i)
                ' A DataColumn cannot have a Nullable type, so nullable integer properties get a
                ' plain Int32 column; other nullable types are passed as they are.
                If referencedSourceColumn.PropertyType.ToString().Contains("Nullable") AndAlso referencedSourceColumn.PropertyType.ToString().Contains("Int32") Then
                    dataTable.Columns.Add(referencedSourceColumn.Name, Type.[GetType]("System.Int32"))
                Else
                    dataTable.Columns.Add(referencedSourceColumn.Name, referencedSourceColumn.PropertyType)
                End If

            Next
            ' One values array is reused for every row; Rows.Add copies the values into the new
            ' row, so this is sound.
            Dim values As Object() = New Object(props.Count - 1) {}
            For Each item As T In data
                For i As Integer = 0 To values.Length - 1
                    values(i) = props(i).GetValue(item)
                Next
                dataTable.Rows.Add(values)
            Next

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
        Return dataTable

    End Function

    ''' <summary>
    ''' Narrows the category list when the computer has neither the notifications module nor the
    ''' attachments module. Only the secondary categories are kept: every category code of the FE
    ''' document-type entries, plus the attachments and notifications categories from the parameters
    ''' when set. If either module is enabled the list is kept whole. The list passed in is changed
    ''' in place, then converted to dtReturn.
    ''' </summary>
    Private Sub ControlloCategorie(ByVal lstCategorie As List(Of GestoreFramework.TestaCategoria), ByRef dtReturn As DataTable)
        Dim lstCategorieVis As GestoreFramework.ClsFE_Entity_Collection
        Dim oSecurity As GestoreFramework.ClsSecurity
        Dim oParametri As GestoreFramework.ClsParametri

        Try

            oSecurity = New GestoreFramework.ClsSecurity(Nothing)
            If (Not oSecurity.IsComputerAbilitatoModuloB(Utility.ClsStrutture.enumModuli._bNotifiche) And Not oSecurity.IsComputerAbilitatoModuloB(Utility.ClsStrutture.enumModuli._bAllegati)) Then


                Dim lstCatSecondaria As New List(Of Integer)
                oParametri = Nothing

                lstCategorieVis = GestoreFramework.ClsFE_Entity.GetAllCollection(GestoreFramework.FE_TabellaDecodifica.FE_TipoDocumento)
                If Not lstCategorieVis Is Nothing AndAlso lstCategorieVis.Count > 0 Then
                    For Each oCatVis As GestoreFramework.ClsFE_Entity In lstCategorieVis
                        lstCatSecondaria.Add(oCatVis.CodCategoria)
                    Next
                End If

                ' The parameter record is read without a Nothing check, so a missing record ends
                ' in the Catch and leaves dtReturn unassigned.
                oParametri = GestoreFramework.ClsParametri.GetRecordParametri()
                If oParametri.idCategoriaAllegati.HasValue Then
                    lstCatSecondaria.Add(oParametri.idCategoriaAllegati.Value)
                End If
                If oParametri.idCategoriaNotifiche.HasValue Then
                    lstCatSecondaria.Add(oParametri.idCategoriaNotifiche.Value)
                End If

                Dim idCategoria As Integer = 0
                ' Reverse loop for the same reason as in CaricaComboCategorie: removal must not
                ' skip elements.
                For i As Integer = lstCategorie.Count - 1 To 0 Step -1
                    idCategoria = lstCategorie(i).Codice.Value

                    If Not lstCatSecondaria.Contains(idCategoria) Then
                        'Rimuovo dalla lista l'elemento che non devo visualizzare
                        lstCategorie.Remove(lstCategorie(i))
                    End If

                Next
            End If

            dtReturn = ConvertObjectToDataTable(lstCategorie)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the first document of the given category, with the index found by the shared helper
    ''' with its flag set to True. It does nothing without a list, without a current document, or
    ''' when the helper returns -1. Errors are only logged to the error file, never rethrown or
    ''' raised as events.
    ''' </summary>
    Private Sub CaricaPrimoDocumentoCategoria(ByVal iCodCategoria As Integer)
        Try
            If Not lstListaDocumenti Is Nothing Then

                'Prelevo l'indice 
                Dim iIDDocumentoCorrente As Integer = 0

                If Not oDocCorrente Is Nothing Then
                    If oDocCorrente.IdDocumento.HasValue Then
                        ' A current document without an ID is looked up with ID 0.
                        iIDDocumentoCorrente = Convert.ToInt32(oDocCorrente.IdDocumento.Value)
                    End If
                    Dim iIndex As Integer = Utility.ClsFunzioni.GetIndexPrimo(lstListaDocumenti, iCodCategoria, iIDDocumentoCorrente, True)

                    If iIndex > -1 Then
                        CaricaDocumento(lstListaDocumenti(iIndex).idCategoria, lstListaDocumenti(iIndex).idDocumento, iIndex)
                    End If
                End If

            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Thin wrapper that gives the base filters their own error handling.
    ''' </summary>
    Private Sub ImpostaFiltriBase(ByVal iCodiceCategoria As Integer, ByRef lstFiltri As List(Of Utility.ClsFiltroGenerico))

        Try
            GetFiltroBase(iCodiceCategoria, lstFiltri)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Sub

    Private Sub ImpostaFiltriAggiuntiviBase(ByVal iCodiceCategoria As Integer, ByRef oFiltroAggiuntivo As Utility.ClsFiltroGenerico)

        Try
            GetFiltroAggiuntivoBase(iCodiceCategoria, oFiltroAggiuntivo)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Fills lstFiltri with the mandatory filters, only when the category loads by code. These are
    ''' the current company code, the "Ultima Revisione" = "S" filter when the category has that
    ''' field, and, in SDK mode, an IdCampo IN filter. oCategoria is created only when missing, so
    ''' an existing instance is reused and reloaded with this category.
    ''' </summary>
    Private Sub GetFiltroBase(ByVal iCodiceCategoria As Integer, ByRef lstFiltri As List(Of Utility.ClsFiltroGenerico))
        Try

            If oCategoria Is Nothing Then
                oCategoria = New GestoreFramework.ClsCategoria(Me)
            End If

            If oCategoria.ValorizzaClasseCategoriaByCodice(iCodiceCategoria) Then

                Dim oFiltro As New Utility.ClsFiltroGenerico
                oFiltro.NomeFiltro = "CodiceDitta"
                oFiltro.Operatore = "="
                oFiltro.Valore = GestoreFramework.ClsFramework.CodiceDitta
                oFiltro.Tipo = Utility.Tipo.GetTipoGenericByLettera("A")
                lstFiltri.Add(oFiltro)


                Dim oFiltroUltimaRev As New Utility.ClsFiltroGenerico
                ' The new CorpoCategoria is replaced by the Find result on the next line; Find
                ' returns Nothing when no field matches.
                Dim corpoCatFiltro As New GestoreFramework.CorpoCategoria

                corpoCatFiltro = oCategoria.CorpoCAT.Find(AddressOf CampoUltimaRevisione)

                If Not corpoCatFiltro Is Nothing Then
                    oFiltroUltimaRev.NomeFiltro = corpoCatFiltro.Nome
                    oFiltroUltimaRev.Tipo = Utility.Tipo.GetTipoGenericByLettera(corpoCatFiltro.Tipo)
                    oFiltroUltimaRev.Operatore = "="
                    oFiltroUltimaRev.Valore = "S"
                    lstFiltri.Add(oFiltroUltimaRev)
                End If


                '*** GESTIONE FILTRO SDK OBBLIGATORIO ***

                If bSdk And Not dicListaDocumentiSDK Is Nothing Then
                    ' A category with no entry in the dictionary makes the indexer throw
                    ' KeyNotFoundException. The filters already added stay in the list, and the
                    ' error takes the shared path.
                    Dim lstStr As List(Of String) = dicListaDocumentiSDK(iCodiceCategoria).ConvertAll(AddressOf ConvertiList)
                    ' Values {4, 9} become "(4 , 9)", the value used with the " IN " operator.
                    Dim strStrComposta As String = "(" & String.Join(" , ", lstStr.ToArray()) & ")"
                    Dim oFiltroSDK As New Utility.ClsFiltroGenerico
                    oFiltroSDK.NomeFiltro = "IdCampo"
                    oFiltroSDK.Operatore = " IN "
                    oFiltroSDK.Valore = strStrComposta


                    oFiltroSDK.Tipo = Utility.Tipo.GetTipoGenericByLettera("N")
                    lstFiltri.Add(oFiltroSDK)

                End If

            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Builds only the SDK IdCampo IN filter, in the same "(4 , 9)" form as GetFiltroBase, and
    ''' replaces oFiltro with it. A category code of 0 (Nothing), SDK mode off, or no dictionary
    ''' leaves oFiltro as the caller passed it.
    ''' </summary>
    Private Sub GetFiltroAggiuntivoBase(ByVal iCodiceCategoria As Integer, ByRef oFiltro As Utility.ClsFiltroGenerico)

        Try

            If iCodiceCategoria <> Nothing AndAlso (bSdk And Not dicListaDocumentiSDK Is Nothing) Then
                Dim lstStr As List(Of String) = dicListaDocumentiSDK(iCodiceCategoria).ConvertAll(AddressOf ConvertiList)
                Dim strStrComposta As String = "(" & String.Join(" , ", lstStr.ToArray()) & ")"
                Dim oFiltroSDK As New Utility.ClsFiltroGenerico
                oFiltroSDK.NomeFiltro = "IdCampo"
                oFiltroSDK.Operatore = " IN "
                oFiltroSDK.Valore = strStrComposta

                oFiltroSDK.Tipo = Utility.Tipo.GetTipoGenericByLettera("N")
                oFiltro = oFiltroSDK
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Predicate for List.Find that matches the field named exactly "Ultima Revisione"; the
    ''' comparison is case-sensitive.
    ''' </summary>
    Private Function CampoUltimaRevisione(ByVal c As GestoreFramework.CorpoCategoria) As Boolean
        Return c.Nome = "Ultima Revisione"
    End Function

    ''' <summary>
    ''' Converter for List.ConvertAll, used to turn SDK ID lists into text before joining.
    ''' </summary>
    Private Function ConvertiList(ByVal c As Integer) As String
        Return Convert.ToString(c)
    End Function


#End Region

End Class
