' Entity class that loads a DataSet of mapping tables through its data-access object, reacts to
' column edits, validates rows and saves one table at a time. Init sets the data-access name to
' "BDQQMAPT" before the base Init runs, then keeps ocldBase as oCldMapT, which all later calls
' use. LoadDati fills the DataSet, sets defaults, stores it in dsShared and hooks
' ColumnChanging/ColumnChanged to BeforeColUpdate/AfterColUpdate. Those two find per-column
' handlers such as BeforeColUpdate_id_codicepagamento by reflection. SalvaTabella runs
' TestPreSalvaTabella (required fields and duplicate keys) before oCldMapT persists the table,
' while a business-file entity, loaded from a DLL on each ObjBusf access, handles version checks
' and sends its events back through GestioneEccezioniBF.
#Region "Imports"
Imports SytaVan.CLN__STD
Imports System.Xml.Serialization
Imports System.IO
Imports SytaVan.CLForm
Imports System.Reflection
Imports SytaVan.CLReport
#End Region

Public Class CLEQQMAPT
    Inherits CLE__BASE
    ''' <summary>
    ''' Typed reference to the same object as ocldBase, assigned in Init; Shadows hides any base
    ''' member with this name.
    ''' </summary>
    Public Shadows oCldMapT As CLDQQMAPT
    ''' <summary>
    ''' Filled by IstanziaObjBusf and replaced with a new instance each time that method runs.
    ''' </summary>
    Public Shadows ocleBusF As CLEHHBUSF = Nothing

    ''' <summary>
    ''' The three filler parameters are ignored: the base Init always receives False and empty
    ''' strings.
    ''' </summary>
    Public Overloads Overrides Function Init(ByRef App As CLE__APP _
                                             , ByRef oScriptEngine As INT__SCRIPT _
                                             , ByRef oCleLbmenu As Object _
                                             , ByVal strTabella As String _
                                             , ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean

        Try
            ' Only the base default name is replaced, so a name already set by a subclass or
            ' caller is kept; it must be set before MyBase.Init so the base call sees it.
            If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQMAPT"
            MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
            ' Requires the object built by the base Init to convert to CLDQQMAPT; otherwise the
            ' conversion throws and the catch below handles it.
            oCldMapT = ocldBase
            oCldMapT.Init(oApp)
            Return True
        Catch ex As Exception
            ' Shared error pattern: GestErrorCallThrow decides between rethrowing as NTSException
            ' and raising a RemoteEvent; on the second path the function ends without Return, so
            ' its Boolean result is False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

#Region " Gestione interfaccia con Bus File "

    ''' <summary>
    ''' Asks a freshly instantiated business-file entity (via ObjBusf) whether the business file is
    ''' up to date; False means an update is needed.
    ''' </summary>
    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            If ObjBusf.IsBusinessFileAggiornato() = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Pure delegation; both release counters are ByRef so the business-file entity can write
    ''' values back to the caller.
    ''' </summary>
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer _
                                                         , ByRef lProgReleaseDll As Integer) As Boolean
        Return ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    ''' <summary>
    ''' Pure delegation; strNuovaVersioneDll and bEseguiRiavvio are outputs filled by the
    ''' business-file entity.
    ''' </summary>
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String _
                                                    , ByVal strVersioneDll As String _
                                                    , ByRef strNuovaVersioneDll As String _
                                                    , ByRef bEseguiRiavvio As Boolean) As Boolean
        Return ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

    ''' <summary>
    ''' Each Get calls IstanziaObjBusf, so every access loads and initializes a new entity; Nothing
    ''' is returned only if an override of IstanziaObjBusf returns False, since the version here
    ''' returns True or throws.
    ''' </summary>
    Public Overridable ReadOnly Property ObjBusf() As CLEHHBUSF
        Get
            If IstanziaObjBusf() = False Then
                Return Nothing
            Else
                Return ocleBusF
            End If
        End Get
    End Property

    Public Overridable Function IstanziaObjBusf() As Boolean
        Dim strRetMsg As String = ""
        Dim oCle As Object = Nothing

        ' Loads "BEHHBUSF" from the server/net directories into oCle; on failure strRetMsg carries
        ' the reason, embedded between pipes in the translated error text.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", oCle, strRetMsg, False, "", "") = False Then
            Throw New NTSException(oApp.Tr(Me, 128607611686875000, _
                         "ERRORE in fase di creazione Entity BEHHBUSF:" & vbCrLf & "|" & _
                         strRetMsg & "|"))
        End If
        ocleBusF = CType(oCle, CLEHHBUSF)
        ' Removing before adding leaves exactly one subscription; RemoveHandler on a handler that
        ' is not attached does nothing.
        RemoveHandler ocleBusF.RemoteEvent, AddressOf Me.GestioneEccezioniBF
        AddHandler ocleBusF.RemoteEvent, AddressOf Me.GestioneEccezioniBF

        '--- Inizializzazione Entity (devo fare alla veccia maniera
        ocleBusF.Init(oApp, oScript, oCleComm, "", False, "", "")
        ' Gives the business-file entity a back reference to this entity, set after its own Init
        ' has run.
        ocleBusF.Entity = Me
        Return True
    End Function

    ''' <summary>
    ''' Events from the business-file entity arrive here: type "IstanziaIntegrBF|" is swallowed,
    ''' every other type is re-raised from this entity so its own listeners receive it.
    ''' </summary>
    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
        Select Case e.TipoEvento

            Case "IstanziaIntegrBF|"
                '--- Come condotta generale passo in alto tutte le eccezioni
            Case Else
                Me.ThrowRemoteEvent(e)
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Load order matters: data first, then database defaults, then SetDefaultValue overrides, and
    ''' handlers are attached last so none of this setup counts as a user edit.
    ''' </summary>
    Public Overridable Function LoadDati(ByRef ds As DataSet) As Boolean
        Try
            ' On a failed read the method returns False before dsShared or the handlers are
            ' touched.
            If oCldMapT.GetData(ds) = False Then Return False

            For Each dtTable As DataTable In ds.Tables
                ' Database-derived defaults are applied per table first; SetDefaultValue then
                ' overwrites specific columns.
                oCldMapT.SetTableDefaultValueFromDB(dtTable.TableName, ds)
            Next
            SetDefaultValue(ds)
            ' dsShared refers to the caller's DataSet object, so edits made on ds fire the
            ' handlers below and are what SalvaTabella later saves.
            dsShared = ds
            For Each dtTable As DataTable In dsShared.Tables
                ' Remove-then-add keeps one handler per event when LoadDati is called again on the
                ' same DataSet.
                RemoveHandler dtTable.ColumnChanging, AddressOf BeforeColUpdate
                RemoveHandler dtTable.ColumnChanged, AddressOf AfterColUpdate
                AddHandler dtTable.ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dtTable.ColumnChanged, AddressOf AfterColUpdate
            Next
            ' Starts clean after a load; AfterColUpdate sets it on real edits and SalvaTabella
            ' clears it after a save.
            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' New rows in these three tables start with zero IDs and empty strings, which are the very
    ''' values TestPreSalvaTabella rejects as missing, so the user must fill them before saving. A
    ''' missing table or column makes the indexer return Nothing and the assignment throws into the
    ''' catch.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Try
            ''---TabellaInMap.TabPagDocum
            ds.Tables(TabellaInMap.TabPagDocum.ToString).Columns("ID_TipoPagamento").DefaultValue = 0
            ds.Tables(TabellaInMap.TabPagDocum.ToString).Columns("ID_CodicePagamento").DefaultValue = 0
            ds.Tables(TabellaInMap.TabPagDocum.ToString).Columns("ModalitaPagamento").DefaultValue = ""

            ''---TabellaInMap.TabDescPagamFP
            ds.Tables(TabellaInMap.TabDescPagamFP.ToString).Columns("ID_TipoPagamentoFP").DefaultValue = 0
            ds.Tables(TabellaInMap.TabDescPagamFP.ToString).Columns("ID_SottotipoPagamentoFP").DefaultValue = 0
            ds.Tables(TabellaInMap.TabDescPagamFP.ToString).Columns("ModalitaPagamentoFP").DefaultValue = ""


            ''---TabellaInMap.TabCoImpo
            ds.Tables(TabellaInMap.TabCoImpo.ToString).Columns("ID_CodiceIva").DefaultValue = 0
            ds.Tables(TabellaInMap.TabCoImpo.ToString).Columns("Natura").DefaultValue = ""

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        'Fine funzione
    End Sub

    ''' <summary>
    ''' ColumnChanging entry point. An unchanged value is recorded in strPrevCelValue so
    ''' AfterColUpdate skips it: setting ID_CodiceIva from 5 to 5 appends "ID_CODICEIVA;" and exits,
    ''' with no validation and no change flag.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strUpperColName As String = ""
        Try
            If ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString) = True Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ''---CheckCellaShort ritorna Falso quando trova una stringa su una colonna numerica/data/ora/valuta
            If CheckCellaShort(e, strUpperColName) = False Then
                Throw New NTSException(strUpperColName)
            End If

            ' Handler names use the lowercased column name: "ID_CodicePagamento" resolves to
            ' "BeforeColUpdate_id_codicepagamento". GetMethod is case-sensitive by default and
            ' finds public instance methods, so handlers must be public and spelled in lowercase.
            Dim strCall As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower

            '---prendo il metodo tramite Reflection e lo invoco
            Dim oMethod As MethodInfo = MyBase.GetType.GetMethod(strCall)
            ' GetType returns the runtime type, so handlers declared in subclasses are found too;
            ' a handler may change e.ProposedValue to alter what is stored.
            If oMethod IsNot Nothing Then oMethod.Invoke(Me, New Object() {sender, e})
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ColumnChanged entry point; runs after the value is in the row.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Removes exactly the marker BeforeColUpdate added: for "ID_CODICEIVA;" it removes 12
            ' + 1 = 13 characters at the found position, then exits so an unchanged value raises
            ' no event.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), _
                                                         e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True
            ' Tells listeners which cell changed, as "table§column".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            ' Commits the row's pending edit before any per-column follow-up runs.
            e.Row.EndEdit()

            e.Row.EndEdit()

            ' Same reflection lookup as in BeforeColUpdate, with the "AfterColUpdate_" prefix.
            Dim strCall As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            '---prendo il metodo tramite Reflection e lo invoco
            Dim oMethod As MethodInfo = MyBase.GetType.GetMethod(strCall)
            If oMethod IsNot Nothing Then
                oMethod.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Zero means no code and only clears the description. For a code unknown in TABPAGA, writing 0
    ''' to the column fires a nested change that clears the description, and ProposedValue is then
    ''' set to that 0, so entering 99 unknown stores 0 and raises a message.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_id_codicepagamento(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMsg As String = ""
        Dim dt As New DataTable

        Try
            If NTSCInt(e.ProposedValue) = 0 Then '---Codice vuoto
                e.Row("xx_descrpagamento") = ""
                Exit Sub
            End If

            ' Both a False return and an empty result table count as invalid; on success strMsg
            ' holds the text used as description and dt the matching row.
            If ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABPAGA", "N", strMsg, dt, NTSCStr(e.Row("id_codicepagamento")), "", "") = False Or dt.Rows.Count = 0 Then
                e.Row("id_codicepagamento") = 0
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice pagamento non corretto.")))
                Exit Sub
            End If

            ' Writing the type fires BeforeColUpdate_id_tipopagamento, which clears description
            ' and modality when the type differs; the description is therefore written after this
            ' line, or it would be wiped.
            e.Row("ID_TipoPagamento") = NTSCShort(dt.Rows(0)("tb_tippaga"))
            e.Row("xx_descrpagamento") = strMsg

        Catch ex As Exception
            '---Questo giro serve a gestire l'errore generico o quello specifico prodotto dal NTSThrow()
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        'Fine funzione
    End Sub

    ''' <summary>
    ''' Same flow as the payment code, checked against TABCIVA and filling only the VAT description.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_id_codiceiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strMsg As String = ""
        Dim dt As New DataTable

        Try
            If NTSCInt(e.ProposedValue) = 0 Then '---Codice vuoto
                e.Row("xx_descrcodiceiva") = ""
                Exit Sub
            End If

            ' A failed lookup resets the column to 0 the same way as the payment code, so an
            ' invalid VAT code is never kept.
            If ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCIVA", "N", strMsg, dt, NTSCStr(e.Row("id_codiceiva")), "", "") = False Or dt.Rows.Count = 0 Then
                e.Row("id_codiceiva") = 0
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice iva non corretto.")))
                Exit Sub
            End If

            e.Row("xx_descrcodiceiva") = strMsg

        Catch ex As Exception
            '---Questo giro serve a gestire l'errore generico o quello specifico prodotto dal NTSThrow()
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        'Fine funzione
    End Sub

    ''' <summary>
    ''' Both branches clear the dependent code, description and modality: type 2 to 5 clears them,
    ''' type 5 to 0 clears them, while 2 to 2 never gets here because BeforeColUpdate exits on equal
    ''' values.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_id_tipopagamento(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dt As New DataTable

        Try
            If NTSCInt(e.ProposedValue) = 0 Then '---Codice vuoto
                e.Row("xx_descrpagamento") = ""
                e.Row("id_codicepagamento") = 0
                e.Row("modalitapagamento") = ""

            ElseIf NTSCInt(e.ProposedValue) <> NTSCInt(e.Row("id_tipopagamento")) Then
                e.Row("xx_descrpagamento") = ""
                e.Row("id_codicepagamento") = 0
                e.Row("modalitapagamento") = ""

            End If

        Catch ex As Exception
            '---Questo giro serve a gestire l'errore generico o quello specifico prodotto dal NTSThrow()
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        'Fine funzione
    End Sub

    ''' <summary>
    ''' Checks only added and modified rows of one table; the first failing row raises a message and
    ''' returns False, and a True result lets SalvaTabella save.
    ''' </summary>
    Public Overridable Function TestPreSalvaTabella(ByVal nomeTabella As TabellaInMap) As Boolean
        Dim nVolte As Integer = 0
        Dim dr() As DataRow
        Dim strRisultatoSelect As String = ""
        Dim strMsg As String = ""
        Dim strChiave As String = ""
        Try
            ' No filter and no sort; the row-state flags exclude unchanged and deleted rows from
            ' the checks.
            dr = dsShared.Tables(nomeTabella.ToString).Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)

            For nVolte = 0 To dr.Length - 1
                Select Case nomeTabella
                    Case TabellaInMap.TabPagDocum

                        If NTSCShort(dr(nVolte)("ID_TipoPagamento")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo pagamento' è obbligatorio"))
                            Return False
                        End If
                        ' An empty or whitespace-only modality counts as missing.
                        If dr(nVolte)("ModalitaPagamento") Is Nothing Or NTSCStr(dr(nVolte)("ModalitaPagamento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Modalità di pagamento' è obbligatorio"))
                            Return False
                        End If

                        ' The duplicate key is the type+code pair; the code is not required, so
                        ' two rows with type 1 and code 0 count as duplicates.
                        strRisultatoSelect = "ID_TipoPagamento = " & NTSCShort(dr(nVolte)("ID_TipoPagamento")) & " and ID_CodicePagamento = " & NTSCShort(dr(nVolte)("ID_CodicePagamento"))
                        strMsg = "E' già presente una riga con il tipo pagamento " & NTSCShort(dr(nVolte)("ID_TipoPagamento")) & " e il codice pagamento " & NTSCShort(dr(nVolte)("ID_CodicePagamento")) & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.TabDescPagamFP

                        If dr(nVolte)("ModalitaPagamentoFP") Is Nothing Or NTSCStr(dr(nVolte)("ModalitaPagamentoFP")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Modalità di pagamento' è obbligatorio"))
                            Return False
                        End If
                        If NTSCShort(dr(nVolte)("ID_TipoPagamentoFP")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo pagamento' è obbligatorio"))
                            Return False
                        End If
                        If NTSCShort(dr(nVolte)("ID_SottotipoPagamentoFP")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Sottotipo pagamento' è obbligatorio"))
                            Return False
                        End If

                        ' Only the modality string is the key here; CStrSQL builds the string
                        ' literal for the filter expression.
                        strRisultatoSelect = "ModalitaPagamentoFP = " & CStrSQL(dr(nVolte)("ModalitaPagamentoFP"))
                        strMsg = "E' già presente una riga con il modalità pagamento " & NTSCStr(dr(nVolte)("ModalitaPagamentoFP")) & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.TabCoImpo
                        If NTSCShort(dr(nVolte)("ID_CodiceIva")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice Iva' è obbligatorio"))
                            Return False
                        End If
                        If dr(nVolte)("Natura") Is Nothing Or NTSCStr(dr(nVolte)("Natura")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Natura' è obbligatorio"))
                            Return False
                        End If

                        strRisultatoSelect = "ID_CodiceIva = " & NTSCShort(dr(nVolte)("ID_CodiceIva"))
                        strMsg = "E' già presente una riga con il codice iva " & NTSCShort(dr(nVolte)("ID_CodiceIva")) & ", quindi non è possibile salvare il record."

                    ' Code tables from here on follow one pattern: a required string key, a
                    ' required description column, and the key alone for the duplicate check.
                    Case TabellaInMap.TabCondPaga
                        strChiave = NTSCStr(dr(nVolte)("codice_condpag"))
                        If strChiave = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If
                        If dr(nVolte)("CondizionePagamento") Is Nothing Or NTSCStr(dr(nVolte)("CondizionePagamento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Condizione di Pagamento' è obbligatorio"))
                            Return False
                        End If

                        strRisultatoSelect = "codice_condpag = " & CStrSQL(strChiave)
                        strMsg = "E' già presente una riga con il codice " & strChiave & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.TabCausPaga
                        strChiave = NTSCStr(dr(nVolte)("codice_causpag"))
                        If strChiave = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If
                        If dr(nVolte)("CausalePagamento") Is Nothing Or NTSCStr(dr(nVolte)("CausalePagamento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Causale di Pagamento' è obbligatorio"))
                            Return False
                        End If

                        strRisultatoSelect = "codice_causpag = " & CStrSQL(strChiave)
                        strMsg = "E' già presente una riga con il codice " & strChiave & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.TabTipoCass
                        strChiave = NTSCStr(dr(nVolte)("codice_tipcass"))
                        If strChiave = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If
                        If dr(nVolte)("TipoCassa") Is Nothing Or NTSCStr(dr(nVolte)("TipoCassa")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo cassa' è obbligatorio"))
                            Return False
                        End If

                        strRisultatoSelect = "codice_tipcass = " & CStrSQL(strChiave)
                        strMsg = "E' già presente una riga con il codice " & strChiave & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.TabTipoDocum
                        strChiave = NTSCStr(dr(nVolte)("codice_tipdoc"))
                        If strChiave = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If
                        If dr(nVolte)("TipoDocumento") Is Nothing Or NTSCStr(dr(nVolte)("TipoDocumento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo documento' è obbligatorio"))
                            Return False
                        End If

                        strRisultatoSelect = "codice_tipdoc = " & CStrSQL(strChiave)
                        strMsg = "E' già presente una riga con il codice " & strChiave & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.TabTipoRitenu
                        strChiave = NTSCStr(dr(nVolte)("codice_tiprit"))
                        If strChiave = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If
                        If dr(nVolte)("TipoRitenuta") Is Nothing Or NTSCStr(dr(nVolte)("TipoRitenuta")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo ritenuta' è obbligatorio"))
                            Return False
                        End If

                        strRisultatoSelect = "codice_tiprit = " & CStrSQL(strChiave)
                        strMsg = "E' già presente una riga con il codice " & strChiave & ", quindi non è possibile salvare il record."

                    ' Only the key itself is required for this table.
                    Case TabellaInMap.TabMaCarat
                        strChiave = NTSCStr(dr(nVolte)("Carattere"))
                        If strChiave = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Carattere' è obbligatorio"))
                            Return False
                        End If

                        strRisultatoSelect = "Carattere = " & CStrSQL(strChiave)
                        strMsg = "E' già presente una riga con il carattere " & strChiave & ", quindi non è possibile salvare il record."

                    Case Else

                End Select
                ' Select with a filter scans the table's current rows, which include the row being
                ' checked, so a count above 1 means another row shares its key; two rows with
                ' codice_condpag 'A' give 2 and block the save.
                If dsShared.Tables(nomeTabella.ToString).Select(strRisultatoSelect).Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                    Return False
                End If

            Next nVolte
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' The table name must match a TabellaInMap member exactly; Enum.Parse runs outside the Try, so
    ''' an unknown name throws straight to the caller. Deletions skip validation and go straight to
    ''' SalvaDati.
    ''' </summary>
    Public Overridable Function SalvaTabella(ByVal bDelete As Boolean, ByVal nomeTabella As String) As Boolean

        Dim nomeTabellaEnum As TabellaInMap = DirectCast([Enum].Parse(GetType(TabellaInMap), nomeTabella), TabellaInMap)
        Try
            If bDelete = False Then
                If TestPreSalvaTabella(nomeTabellaEnum) = False Then Return False
            End If

            If oCldMapT.SalvaDati(dsShared, nomeTabellaEnum) = False Then Return False
            ' Cleared only after a successful save; a False from SalvaDati leaves the flag as it
            ' was.
            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Delegates the existence check to the data-access object; bArcproc is passed through
    ''' unchanged.
    ''' </summary>
    Public Overridable Function Test_TableExist(ByVal sTab As String, ByVal bArcproc As Boolean) As Boolean
        Try
            Return oCldMapT.Test_TableExist(sTab, bArcproc)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads a single named table into drTable; without a Try, any exception goes straight to the
    ''' caller.
    ''' </summary>
    Public Overridable Function GetData(ByVal tabella As String, ByRef drTable As DataTable) As Boolean
        Return oCldMapT.GetData(tabella, drTable)
    End Function

End Class
