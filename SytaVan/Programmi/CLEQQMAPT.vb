' Business entity that edits and saves a set of tables, named by the TabellaInMap enum, all held
' in one shared DataSet, dsShared. Init binds the data layer (oCldMapT), and LoadDati fills
' dsShared, applies default values and hooks the column-change events. BeforeColUpdate and
' AfterColUpdate find per-column handlers by reflection, and SalvaTabella runs TestPreSalvaTabella
' before passing one table to the data layer. A separate business-file object is loaded from a DLL
' the first time ObjBusf is read, and its remote events pass through GestioneEccezioniBF.
' dsShared, bHasChanges and the strPrevCelValue marker string are shared by these steps, so
' LoadDati must run before any edit or save.
Imports System.Data.SqlClient
Imports System.Reflection

Public Class CLEQQMAPT
    Inherits CLE__BASE

    ''' <summary>
    ''' Data layer for loading, saving and table checks; it is the same object as ocldBase, typed as
    ''' CLDQQMAPT, and is set in Init.
    ''' </summary>
    Public oCldMapT As CLDQQMAPT
    ''' <summary>
    ''' Cached business-file instance; Nothing until IstanziaObjInterfacciaBF succeeds, and set back
    ''' to Nothing if its Init fails, so the next read of ObjBusf tries again.
    ''' </summary>
    Public ocleBusF As CLEHHBUSF = Nothing
    ''' <summary>
    ''' Set to True when the business-file DLL cannot be instantiated; no code here sets it back to
    ''' False.
    ''' </summary>
    Public bBusinessFileNonTrovato As Boolean = False

    ''' <summary>
    ''' Returns True only when every step finishes without an exception; on an exception GestErr
    ''' handles it and the function returns False.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean
        Try
            ' Only the base default name is replaced, so a data-layer name already set by a
            ' derived class is kept.
            If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQMAPT"
            ' The base is always called with False and empty strings, not with the caller's filler
            ' arguments.
            MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
            ' The implicit conversion requires the base to have built a CLDQQMAPT; any other type
            ' throws here and is handled by the Catch.
            oCldMapT = ocldBase
            oCldMapT.Init(oApp)

            Init = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Reading ObjBusf triggers the lazy load; the result is True only when the business file
    ''' reports itself up to date, and False otherwise or on error.
    ''' </summary>
    Overridable Function Init_BusinessFile() As Boolean
        Try
            If ObjBusf.IsBusinessFileAggiornato = False Then Exit Function

            Init_BusinessFile = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Both counters are passed ByRef straight to the business file, so whatever it writes reaches
    ''' the caller; returns False when the business file cannot be loaded.
    ''' </summary>
    Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        If ObjBusf Is Nothing Then Return False
        AggiornaDatabaseBusiness = ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    ''' <summary>
    ''' strNuovaVersioneDll and bEseguiRiavvio are outputs filled by the business file; returns
    ''' False when it cannot be loaded.
    ''' </summary>
    Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        If ObjBusf Is Nothing Then Return False
        VerificaVersioneDll = ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function


#Region " Property per gestione BusinessFile Aziendale "

    ''' <summary>
    ''' Every read calls IstanziaObjInterfacciaBF, which returns at once when an instance is already
    ''' cached; the result is Nothing whenever loading or Init failed.
    ''' </summary>
    Overridable ReadOnly Property ObjBusf() As CLEHHBUSF
        Get
            If IstanziaObjInterfacciaBF() = False Then Return Nothing
            Return ocleBusF
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Steps run in a fixed order: return the cached instance, register the assembly resolver,
    ''' create the object, subscribe its events, run Init, then link it back to this entity.
    ''' </summary>
    Overridable Function IstanziaObjInterfacciaBF() As Boolean
        Dim strFileDllToInstance As String = ""
        Dim clsBF As Object = Nothing

        ' Se è gia inizializzato allora esci subito
        If ocleBusF IsNot Nothing Then Return True

        ' Resolve evento di tipo sottoscrizione
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler

        ' Instanzia oggetto CLE
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", clsBF, strFileDllToInstance, False, "", "") = False Then
            bBusinessFileNonTrovato = True
            Return False
        End If
        ocleBusF = clsBF

        ' Sottoscrive eventi per la gestione degli eventi all'interno del CLE (MsgBox, Console.WriteLine...)
        RemoveHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        ' Remove-then-add keeps GestioneEccezioniBF subscribed only once on this instance.
        AddHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF

        ' A failed Init discards the instance, so a partly initialised object is never returned by
        ' ObjBusf.
        If ocleBusF.Init(oApp, oScript, oCleComm, "", False, "", "") = False Then
            ocleBusF = Nothing
            Return False
        End If

        ' Passa il riferimento all'entità
        ocleBusF.Entity = Me

        Return True

    End Function

    ''' <summary>
    ''' Yes/no requests are answered here with a dialog whose default is Yes, and the answer goes
    ''' back through the ByRef argument as "YES" or "NO". "IstanziaIntegrBF|" is ignored, and every
    ''' other event is passed on to this entity's own listeners.
    ''' </summary>
    Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)

        Select Case e.TipoEvento
            Case "MSG_NOYES", "MSG_YESNO"
                If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = Windows.Forms.DialogResult.Yes Then
                    e.RetValue = "YES"
                Else
                    e.RetValue = "NO"
                End If
                Exit Sub
            Case "IstanziaIntegrBF|"
                Exit Sub
        End Select

        ThrowRemoteEvent(e)
    End Sub

    ''' <summary>
    ''' The order is fixed: fill, apply database defaults, apply fixed defaults, publish as
    ''' dsShared, then hook the events. Hooking last means the fill raises no edit events, and
    ''' bHasChanges is reset so loaded data does not count as a change.
    ''' </summary>
    Public Overridable Function LoadDati(ByRef ds As DataSet) As Boolean
        Try
            If oCldMapT.GetData(ds) = False Then Exit Function
            ' Settare i defaultValue
            For Each dt As DataTable In ds.Tables
                ' Database defaults are applied first, so the fixed values in SetDefaultValue
                ' override them for the columns it names.
                oCldMapT.SetTableDefaultValueFromDB(dt.TableName, ds)
            Next
            SetDefaultValue(ds)
            dsShared = ds
            ' Handlers are removed before they are added, so loading again into the same tables
            ' does not attach duplicate handlers.
            For Each dr As DataTable In Me.dsShared.Tables
                RemoveHandler dr.ColumnChanging, AddressOf BeforeColUpdate
                RemoveHandler dr.ColumnChanged, AddressOf AfterColUpdate
                AddHandler dr.ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dr.ColumnChanged, AddressOf AfterColUpdate
            Next
            bHasChanges = False
            LoadDati = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' New rows get 0 in the ID columns and an empty string in the text columns. All three tables
    ''' must exist in ds; if one is missing, the exception stops the remaining assignments and
    ''' GestErr handles it.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        Try
            ds.Tables(TabellaInMap.ModalitaPagamento.ToString).Columns("ID_TipoPagamento").DefaultValue = 0
            ds.Tables(TabellaInMap.ModalitaPagamento.ToString).Columns("ID_CodicePagamento").DefaultValue = 0
            ds.Tables(TabellaInMap.ModalitaPagamento.ToString).Columns("ModalitaPagamento").DefaultValue = ""
            ds.Tables(TabellaInMap.ModalitaPagamentoFP.ToString).Columns("ID_TipoPagamentoFP").DefaultValue = 0
            ds.Tables(TabellaInMap.ModalitaPagamentoFP.ToString).Columns("ID_SottotipoPagamentoFP").DefaultValue = 0
            ds.Tables(TabellaInMap.ModalitaPagamentoFP.ToString).Columns("ModalitaPagamentoFP").DefaultValue = ""
            ds.Tables(TabellaInMap.Natura.ToString).Columns("ID_CodiceIva").DefaultValue = 0
            ds.Tables(TabellaInMap.Natura.ToString).Columns("Natura").DefaultValue = ""
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' An unchanged value is recorded as "COLUMNNAME;" in strPrevCelValue so that AfterColUpdate
    ''' skips it. For example, typing 5 over 5 in ID_CodiceIva appends "ID_CODICEIVA;". A changed
    ''' value is checked by CheckCellaShort and then passed to any public
    ''' BeforeColUpdate_&lt;column&gt; method.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Try
            ' Se il value è uguale al precedente allora non fa nulla
            If ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString()) = True Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
            Else
                ' Controllo campo Stringa
                If CheckCellaShort(e, strErrore) = False Then Throw New NTSException(strErrore)
                ' The column name is lowercased to match the handlers below; for example,
                ' ID_CodicePagamento resolves to BeforeColUpdate_id_codicepagamento.
                Dim strNomeMetodoAdHoc As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
                Dim mi As MethodInfo = Me.GetType().GetMethod(strNomeMetodoAdHoc)

                If mi IsNot Nothing Then
                    ' An exception inside the handler arrives wrapped in a
                    ' TargetInvocationException and is handled by the Catch below.
                    mi.Invoke(Me, New Object() {sender, e})
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' This either consumes the marker left by BeforeColUpdate or treats the value as a real
    ''' change: it sets bHasChanges, raises "GRIAGG" with "table§column", ends the row edit and
    ''' calls any AfterColUpdate_&lt;column&gt; method.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Only the first occurrence is removed, so each skipped Before event cancels exactly
            ' one After event. For example, "NATURA;ID_CODICEIVA;" with column ID_CodiceIva gives
            ' index 7 and removes 12+1=13 characters, leaving "NATURA;".
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Else
                bHasChanges = True

                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
                e.Row.EndEdit()
                e.Row.EndEdit()

                Dim strNomeMetodoAdHoc As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
                Dim mi As MethodInfo = Me.GetType().GetMethod(strNomeMetodoAdHoc)
                If mi IsNot Nothing Then mi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the proposed payment code in TABPAGA. A zero code clears the description. A valid
    ''' code copies tb_tippaga into ID_TipoPagamento and sets the description. An unknown code is
    ''' turned back to 0 and the user is told.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_id_codicepagamento(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""
        Dim dt As DataTable = New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_descrpagamento") = ""
            Else
                If (ocldBase.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABPAGA", "N", strDescr, dt, NTSCStr(e.Row("id_codicepagamento")), "", "")) = False Or dt.Rows.Count = 0 Then
                    ' The row is set to 0 and the proposed value is then replaced with the row's
                    ' value, so the pending change stores 0 instead of the rejected code.
                    e.Row.Item("id_codicepagamento") = 0
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice pagamento non corretto.")))
                    Exit Sub
                End If
                ' Assigning ID_TipoPagamento raises that column's events. When the type differs
                ' from the current one, BeforeColUpdate_id_tipopagamento clears the description,
                ' the code and modalitapagamento; the next line then restores the description, and
                ' the proposed code is still committed afterwards.
                e.Row.Item("ID_TipoPagamento") = NTSCShort(dt.Rows(0).Item("tb_tippaga"))
                e.Row.Item("xx_descrpagamento") = strDescr
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Setting the type to 0, or to a value different from the current one, clears the fields that
    ''' depend on the old type. The same type never reaches this method, because BeforeColUpdate
    ''' treats equal values as unchanged.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_id_tipopagamento(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""
        Dim dt As DataTable = New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_descrpagamento") = ""
                e.Row.Item("id_codicepagamento") = 0
                e.Row.Item("modalitapagamento") = ""
            Else
                If NTSCInt(e.ProposedValue) <> NTSCInt(e.Row.Item("id_tipopagamento")) Then
                    e.Row.Item("xx_descrpagamento") = ""
                    e.Row.Item("id_codicepagamento") = 0
                    e.Row.Item("modalitapagamento") = ""
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the payment code, checked against TABCIVA: a zero code clears the
    ''' description, and an unknown code is reset to 0 with a message.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_id_codiceiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""
        Dim dt As DataTable = New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_descrcodiceiva") = ""
            Else
                If (ocldBase.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCIVA", "N", strDescr, dt, NTSCStr(e.Row("id_codiceiva")), "", "")) = False Or dt.Rows.Count = 0 Then
                    e.Row.Item("id_codiceiva") = 0
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice iva non corretto.")))
                    Exit Sub
                End If
                e.Row.Item("xx_descrcodiceiva") = strDescr
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#Region " Gestione Tabelle "

    ''' <summary>
    ''' Checks only added and modified rows of one table and stops at the first failing row, raising
    ''' a message event and returning False. Each table checks its required fields, then builds a
    ''' key filter for the uniqueness test that follows. An exception also gives False.
    ''' </summary>
    Public Overridable Function TestPreSalvaTabella(ByVal nomeTabella As TabellaInMap) As Boolean
        Dim i As Integer = 0
        Dim dr() As DataRow
        Dim strFiltro As String = ""
        Dim strErrorRec As String = ""
        Dim strCodice As String = ""

        Try
            '
            ' Test per le tabelle delle colonne
            '
            dr = dsShared.Tables(nomeTabella.ToString).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            '
            ' Controllo ogni riga modificata o aggiunta
            '
            For i = 0 To dr.Length - 1
                Select Case nomeTabella
                    Case TabellaInMap.ModalitaPagamento
                        '
                        ' Controlli post digitazione robusta
                        '
                        If NTSCShort(dr(i).Item("ID_TipoPagamento")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo pagamento' è obbligatorio"))
                            Return False
                        End If

                        If dr(i).Item("ModalitaPagamento") Is Nothing Or NTSCStr(dr(i).Item("ModalitaPagamento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Modalità di pagamento' è obbligatorio"))
                            Return False
                        End If

                        ' The key is the pair of type and code; for example, type 2 with code 5
                        ' gives "ID_TipoPagamento = 2 and ID_CodicePagamento = 5".
                        strFiltro = "ID_TipoPagamento = " & NTSCShort(dr(i).Item("ID_TipoPagamento")) & " and ID_CodicePagamento = " & NTSCShort(dr(i).Item("ID_CodicePagamento"))
                        strErrorRec = "E' già presente una riga con il tipo pagamento " & NTSCShort(dr(i).Item("ID_TipoPagamento")) & " e il codice pagamento " & NTSCShort(dr(i).Item("ID_CodicePagamento")) & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.ModalitaPagamentoFP
                        ' Controlli post digitazione robusta
                        If dr(i).Item("ModalitaPagamentoFP") Is Nothing Or NTSCStr(dr(i).Item("ModalitaPagamentoFP")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Modalità di pagamento' è obbligatorio"))
                            Return False
                        End If

                        If NTSCShort(dr(i).Item("ID_TipoPagamentoFP")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo pagamento' è obbligatorio"))
                            Return False
                        End If

                        If NTSCShort(dr(i).Item("ID_SottotipoPagamentoFP")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Sottotipo pagamento' è obbligatorio"))
                            Return False
                        End If

                        ' String keys are quoted with CStrSql before they go into the filter; here
                        ' the payment mode text alone must be unique.
                        strFiltro = "ModalitaPagamentoFP = " & CStrSql(dr(i).Item("ModalitaPagamentoFP"))
                        strErrorRec = "E' già presente una riga con il modalità pagamento " & NTSCStr(dr(i).Item("ModalitaPagamentoFP")) & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.Natura
                        ' Controlli post digitazione robusta
                        If NTSCShort(dr(i).Item("ID_CodiceIva")) = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice Iva' è obbligatorio"))
                            Return False
                        End If

                        If dr(i).Item("Natura") Is Nothing Or NTSCStr(dr(i).Item("Natura")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Naura' è obbligatorio"))
                            Return False
                        End If

                        ' Keyed on ID_CodiceIva alone, so each VAT code can appear in only one
                        ' row.
                        strFiltro = "ID_CodiceIva = " & NTSCShort(dr(i).Item("ID_CodiceIva"))
                        strErrorRec = "E' già presente una riga con il codice iva " & NTSCShort(dr(i).Item("ID_CodiceIva")) & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.CondizionePagamento
                        ' This table and the four below share one shape: a non-empty code, a
                        ' non-blank description, and a code that is unique within the table.
                        strCodice = NTSCStr(dr(i).Item("codice_condpag"))

                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If

                        If dr(i).Item("CondizionePagamento") Is Nothing Or NTSCStr(dr(i).Item("CondizionePagamento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Condizione di Pagamento' è obbligatorio"))
                            Return False
                        End If

                        strFiltro = "codice_condpag = " & CStrSql(strCodice)
                        strErrorRec = "E' già presente una riga con il codice " & strCodice & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.CausalePagamento
                        strCodice = NTSCStr(dr(i).Item("codice_causpag"))

                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If

                        If dr(i).Item("CausalePagamento") Is Nothing Or NTSCStr(dr(i).Item("CausalePagamento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Causale di Pagamento' è obbligatorio"))
                            Return False
                        End If

                        strFiltro = "codice_causpag = " & CStrSql(strCodice)
                        strErrorRec = "E' già presente una riga con il codice " & strCodice & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.TipoCassa
                        strCodice = NTSCStr(dr(i).Item("codice_tipcass"))

                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If

                        If dr(i).Item("TipoCassa") Is Nothing Or NTSCStr(dr(i).Item("TipoCassa")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo cassa' è obbligatorio"))
                            Return False
                        End If

                        strFiltro = "codice_tipcass = " & CStrSql(strCodice)
                        strErrorRec = "E' già presente una riga con il codice " & strCodice & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.TipoDocumento
                        strCodice = NTSCStr(dr(i).Item("codice_tipdoc"))

                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If

                        If dr(i).Item("TipoDocumento") Is Nothing Or NTSCStr(dr(i).Item("TipoDocumento")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo documento' è obbligatorio"))
                            Return False
                        End If

                        strFiltro = "codice_tipdoc = " & CStrSql(strCodice)
                        strErrorRec = "E' già presente una riga con il codice " & strCodice & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.TipoRitenuta
                        strCodice = NTSCStr(dr(i).Item("codice_tiprit"))
                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Codice' è obbligatorio"))
                            Return False
                        End If

                        If dr(i).Item("TipoRitenuta") Is Nothing Or NTSCStr(dr(i).Item("TipoRitenuta")).Trim = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Tipo ritenuta' è obbligatorio"))
                            Return False
                        End If

                        strFiltro = "codice_tiprit = " & CStrSql(strCodice)
                        strErrorRec = "E' già presente una riga con il codice " & strCodice & ", quindi non è possibile salvare il record."

                    Case TabellaInMap.Carattere
                        ' Here the value itself is the key, so only emptiness and uniqueness are
                        ' checked.
                        strCodice = NTSCStr(dr(i).Item("Carattere"))

                        If strCodice = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il campo 'Carattere' è obbligatorio"))
                            Return False
                        End If

                        strFiltro = "Carattere = " & CStrSql(strCodice)
                        strErrorRec = "E' già  presente una riga con il carattere " & strCodice & ", quindi non è possibile salvare il record."

                End Select

                ' Controllo di univocita'
                If dsShared.Tables(nomeTabella.ToString).Select(strFiltro).Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", strErrorRec))
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Deletes skip validation. Success requires the data layer to save the table, after which
    ''' bHasChanges is cleared; any failure returns False.
    ''' </summary>
    Public Overridable Function SalvaTabella(ByVal bDelete As Boolean, ByVal nomeTabella As String) As Boolean
        Dim enumerazione As TabellaInMap
        Dim sAzione As String = "SalvaDati"

        ' The name is parsed outside the Try, and the two-argument Enum.Parse is case-sensitive,
        ' so an unknown table name raises an ArgumentException to the caller instead of reaching
        ' GestErr.
        enumerazione = DirectCast(System.Enum.Parse(GetType(TabellaInMap), nomeTabella), TabellaInMap)
        Try
            If bDelete = False Then
                ' Controllo pre salvataggio
                If TestPreSalvaTabella(enumerazione) = False Then Exit Function
            End If

            If oCldMapT.SalvaDati(Me.dsShared, enumerazione) = False Then Exit Function

            bHasChanges = False
            SalvaTabella = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Passes the check to the data layer; on an exception GestErr handles it and the result is
    ''' False.
    ''' </summary>
    Public Overridable Function Test_TableExist(ByVal sTab As String, ByVal bArcproc As Boolean) As Boolean
        Try
            Test_TableExist = oCldMapT.Test_TableExist(sTab, bArcproc)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' There is no Try here, so exceptions from the data layer reach the caller; drTable is filled
    ''' by oCldMapT.GetData.
    ''' </summary>
    Overridable Function GetData(ByVal tabella As String, ByRef drTable As DataTable) As Boolean
        GetData = oCldMapT.GetData(tabella, drTable)
    End Function

End Class
