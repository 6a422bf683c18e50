''' <summary>
''' Keeps the editing state for the model table (strTabModelli) and its three child grids
''' (strTabContropartite, strTabFornitori and strTabIva), and routes every cell edit through
''' column-change handlers. ApriModelli loads the model rows. ApriGriglie then loads the grids for
''' one model code, so new grid rows pick up that code, the next free row numbers and the column
''' defaults; both methods point dsShared at the loaded DataSet and attach the handlers. Each
''' generic Before/After handler skips edits that leave the value unchanged, then invokes by
''' reflection a public method named after its prefix and the lower-case column, where codes are
''' checked through oCldMrfp and description columns are filled. The Salva methods pass each table
''' to oCldMrfp and clear bHasChanges only when it reports success, and every member sends errors to
''' GestError, which either rethrows them or raises them as a remote event depending on
''' GestErrorCallThrow.
''' </summary>
Public Class CLEQQMRFP
    Inherits CLE__BASE

    ''' <summary>
    ''' Data-layer object that every load, lookup, save, delete and duplicate call goes through. It
    ''' is assigned only in Init, from the base's ocldBase, so it is Nothing until Init has run.
    ''' </summary>
    Public oCldMrfp As CLDQQMRFP

    Public bNewValutaz As Boolean = False
    Public bApriNuovoAnnullato As Boolean = False
    Public nStato As Integer = 0
    ''' <summary>
    ''' Model code the grids work on. ApriModelli sets it from the first loaded model row and
    ''' ApriGriglie from pCodModello. The SetDefault methods copy it into the codmodello column
    ''' defaults, and the grid Before handlers write it into any row whose model code is 0 or blank.
    ''' </summary>
    Public intApriNuovoModello As Integer = 0

    ''' <summary>
    ''' Keys of the four tables inside the DataSet passed to ApriModelli and ApriGriglie; the same
    ''' strings are handed to oCldMrfp with each load, save, delete and duplicate call. They are
    ''' public, so a caller can change them, but it must do so before the open calls for both sides
    ''' to agree.
    ''' </summary>
    Public strTabModelli As String = "HHNTSPJ_FEPA_ModelliRegistrazione"
    Public strTabContropartite As String = "HHNTSPJ_FEPA_MODELLI_CONTROP"
    Public strTabFornitori As String = "HHNTSPJ_FEPA_ModelliFornitori"
    Public strTabIva As String = "HHNTSPJ_FEPA_MODELLI_IVA"
    ''' <summary>
    ''' Captured once when the object is built, as a short date string in the current culture's
    ''' format.
    ''' </summary>
    Public strNvafDatval As String = Now.ToShortDateString()

    Public dttValu As DataTable
    Public dsSharedCorpo As DataSet
    ''' <summary>
    ''' Highest row number per grid, read from the loaded rows in ApriGriglie; each grid's Before
    ''' handler adds one and writes it into a new row's riga column. Example: strTabIva rows loaded
    ''' with mi_riga 2, 5 and 9 give nRigaIva = 9, so the next new row gets 10.
    ''' </summary>
    Public nRigaIva As Integer = 0
    Public nRigaContro As Integer = 0
    Public nRigaForn As Integer = 0

    ''' <summary>
    ''' Filled by ValCodiceDb with the match for a TABCAUC code, both when the grids are opened and
    ''' in BeforeColUpdate_tb_causale, whose validity test is this table's row count; each call
    ''' overwrites the previous contents.
    ''' </summary>
    Public dttCauc As DataTable = New DataTable

    ''' <summary>
    ''' Module counts exposed read-only. The private backing fields are set only by their
    ''' initializers in this class, so Moduli reports 4 and the others 0.
    ''' </summary>
    Private Moduli_P As Integer = 4
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Private ModuliExt_P As Integer = 0
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Private ModuliSup_P As Integer = 0
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Private ModuliSupExt_P As Integer = 0
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Private ModuliPtn_P As Integer = 0
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Private ModuliPtnExt_P As Integer = 0
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' strNomeDal is assigned before MyBase.Init, so it is already in place when the base call
    ''' runs. After that call, ocldBase is taken as the CLDQQMRFP and initialised with oApp. The
    ''' base call's result is not checked, and True is returned.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As SytaVan.INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        strNomeDal = "BDQQMRFP"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldMrfp = ocldBase
        oCldMrfp.Init(oApp)
        Return True
    End Function


    ''' <summary>
    ''' Loads the model rows for strDittaCorrente into dsOut, sets the column defaults, makes dsOut
    ''' the shared DataSet and hooks the generic column handlers to the model table. A failed load
    ''' only turns the result to False, and the remaining steps still run on whatever dsOut holds.
    ''' </summary>
    Public Overridable Function ApriModelli(ByVal bNewStato0 As Boolean, ByRef dsOut As DataSet) As Boolean
        Dim bRet As Boolean = True
        Try
            If Not oCldMrfp.ApriModelli(strDittaCorrente, dsOut, strTabModelli) Then
                bRet = False
            End If
            ' Defaults are set before intApriNuovoModello is refreshed from the first row. So
            ' tb_codmodello's default is the value left by an earlier call (0 on the first call),
            ' not the code of the first loaded row.
            SetDefaultValueModelli(dsOut)
            dsShared = dsOut

            ' ColumnChanging reaches BeforeColUpdate before the value is stored, and ColumnChanged
            ' reaches AfterColUpdate after it is stored; the two handlers cooperate through tokens
            ' in strPrevCelValue.
            AddHandler dsShared.Tables(strTabModelli).ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables(strTabModelli).ColumnChanged, AddressOf AfterColUpdate

            ' With no model rows loaded, intApriNuovoModello keeps its previous value.
            If dsShared.Tables(strTabModelli).Rows.Count > 0 Then
                intApriNuovoModello = CLN__STD.NTSCInt(dsShared.Tables(strTabModelli).Rows(0)("tb_codmodello"))
            End If
            ' Reset so the load itself is not reported as a pending change.
            bHasChanges = False

            Return bRet

        Catch ex As Exception
            ' GestErrorCallThrow picks the path: either the error is rethrown wrapped in
            ' NTSException, or it is reported as a remote event and the function falls through. A
            ' Function that ends without Return yields False, so the caller sees a failure in both
            ' cases.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Loads the three grids for one model code, after refreshing dttCauc for pCausale. Order
    ''' matters here. intApriNuovoModello is set before the SetDefault calls so new-row defaults
    ''' carry pCodModello. The row counters are also read from the loaded rows before any handler is
    ''' attached, so no new row number can be handed out first.
    ''' </summary>
    Public Overridable Function ApriGriglie(ByRef dsOut As DataSet, ByVal pCodModello As Integer, ByVal pCausale As Integer) As Boolean
        Dim bRet As Boolean = True
        Try

            ' Only dttCauc is kept from this lookup; the call's own result is not used here.
            oCldMrfp.ValCodiceDb(pCausale.ToString, strDittaCorrente, "TABCAUC", "N", "", dttCauc, "", "", "")

            intApriNuovoModello = pCodModello
            oCldMrfp.ApriContropartite(strDittaCorrente, dsOut, strTabContropartite, pCodModello)
            oCldMrfp.ApriFornitori(strDittaCorrente, dsOut, strTabFornitori, pCodModello)
            oCldMrfp.ApriIva(strDittaCorrente, dsOut, strTabIva, pCodModello)

            Dim dr() As DataRow
            nRigaIva = 0
            ' Sorting descending puts the highest mi_riga first, so row 0 holds the maximum. An
            ' empty grid leaves the counter at 0, and the first new row gets 1. The same reasoning
            ' applies to the two counters below.
            dr = dsOut.Tables(strTabIva).Select(Nothing, "mi_riga DESC")
            If dr.Length > 0 Then
                nRigaIva = CLN__STD.NTSCInt(dr(0)("mi_riga"))
            End If
            nRigaForn = 0
            dr = dsOut.Tables(strTabFornitori).Select(Nothing, "mf_riga DESC")
            If dr.Length > 0 Then
                nRigaForn = CLN__STD.NTSCInt(dr(0)("mf_riga"))
            End If
            nRigaContro = 0
            dr = dsOut.Tables(strTabContropartite).Select(Nothing, "mc_riga DESC")
            If dr.Length > 0 Then
                nRigaContro = CLN__STD.NTSCInt(dr(0)("mc_riga"))
            End If

            SetDefaultContropartite(dsOut)
            SetDefaultFornitori(dsOut)
            SetDefaultIva(dsOut)

            ' From here on, the handlers and saves reach every table through dsShared. So dsOut
            ' must also hold the model table when BeforeColUpdate_tb_tipodocumento or
            ' BeforeColUpdateFornitori_mf_default run, since both read across tables.
            dsShared = dsOut

            ' Each grid gets its own Before/After pair; each pair dispatches to methods whose
            ' names start with its own prefix: Contro, Iva or Fornitori.
            AddHandler dsShared.Tables(strTabContropartite).ColumnChanging, AddressOf BeforeColUpdateContro
            AddHandler dsShared.Tables(strTabContropartite).ColumnChanged, AddressOf AfterColUpdateContro

            AddHandler dsShared.Tables(strTabIva).ColumnChanging, AddressOf BeforeColUpdateIva
            AddHandler dsShared.Tables(strTabIva).ColumnChanged, AddressOf AfterColUpdateIva

            AddHandler dsShared.Tables(strTabFornitori).ColumnChanging, AddressOf BeforeColUpdateFornitori
            AddHandler dsShared.Tables(strTabFornitori).ColumnChanged, AddressOf AfterColUpdateFornitori

            bHasChanges = False

            Return bRet

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Reads the TABTACQ table into dsOut through the data layer and returns that call's result.
    ''' </summary>
    Public Overridable Function GetTipacq(ByRef dsOut As DataSet) As Boolean
        Try
            Return oCldMrfp.LeggiTabellaSemplice(strDittaCorrente, "TABTACQ", dsOut)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Forwards to the data layer for strDittaCorrente. pModello is ByRef both here and in the
    ''' forwarded call, so a model number set by the data layer reaches the caller.
    ''' </summary>
    Public Overridable Function CheckFornitoreDefaultPresente(ByVal pConto As Integer, ByRef pModello As Integer, ByVal pDataInizio As Date, ByVal pDataFine As Date, ByVal pTipodocumento As String) As Boolean
        Try
            Return oCldMrfp.CheckFornitoreDefaultPresente(strDittaCorrente, pConto, pModello, pDataInizio, pDataFine, pTipodocumento)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the data layer's answer for pCodModello within strDittaCorrente.
    ''' </summary>
    Public Overridable Function CheckPresenzaModello(ByVal pCodModello As Integer) As Boolean
        Try
            Return oCldMrfp.CheckPresenzaModello(strDittaCorrente, pCodModello)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the data layer's answer for pContoContro within strDittaCorrente.
    ''' </summary>
    Public Overridable Function CheckContropartitaNonValida(ByVal pContoContro As Integer) As Boolean
        Try
            Return oCldMrfp.CheckContropartitaNonValida(strDittaCorrente, pContoContro)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adding a row raises no column events, so bHasChanges is not set. The new row takes its
    ''' values from the defaults set in SetDefaultValueModelli.
    ''' </summary>
    Public Overridable Sub NuovoModello()
        Try
            dsShared.Tables(strTabModelli).Rows.Add(dsShared.Tables(strTabModelli).NewRow)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub


    ''' <summary>
    ''' With bDelete True the pre-save test is skipped, so a deletion reaches the data layer even
    ''' when TestPreSalva would refuse the rows.
    ''' </summary>
    Public Overridable Function SalvaModello(ByVal bDelete As Boolean) As Boolean
        Try

            If Not bDelete Then
                If Not TestPreSalva() Then
                    Return False
                End If
            End If

            ' bHasChanges is cleared only when the data layer reports success, and its result is
            ' returned, so a failed save is not taken for a stored model.
            If oCldMrfp.SalvaModello(dsShared.Tables(strTabModelli), strTabModelli) Then
                bHasChanges = False
                Return True
            End If

            Return False

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' After a successful save the rows are accepted, so their state becomes Unchanged and a later
    ''' save sends only new edits. On failure the row states stay as they were and the save can be
    ''' repeated. bHasChanges is one flag for all tables, so saving one grid clears it even while
    ''' another grid still holds edits.
    ''' </summary>
    Public Overridable Function SalvaContropartite() As Boolean
        Try
            Dim bRet As Boolean = oCldMrfp.SalvaContropartite(dsShared.Tables(strTabContropartite), strTabContropartite)
            If bRet Then
                dsShared.Tables(strTabContropartite).AcceptChanges()
                bHasChanges = False
            End If
            Return bRet
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same steps as SalvaContropartite, applied to strTabIva.
    ''' </summary>
    Public Overridable Function SalvaIva() As Boolean
        Try
            Dim bRet As Boolean = oCldMrfp.SalvaIva(dsShared.Tables(strTabIva), strTabIva)
            If bRet Then
                dsShared.Tables(strTabIva).AcceptChanges()
                bHasChanges = False
            End If
            Return bRet
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same steps as SalvaContropartite, applied to strTabFornitori.
    ''' </summary>
    Public Overridable Function SalvaFornitori() As Boolean
        Try
            Dim bRet As Boolean = oCldMrfp.SalvaFornitori(dsShared.Tables(strTabFornitori), strTabFornitori)
            If bRet Then
                dsShared.Tables(strTabFornitori).AcceptChanges()
                bHasChanges = False
            End If
            Return bRet
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Deletes the three grids of pCodModello through the data layer; only table names are passed,
    ''' so the tables in dsShared are left as they are.
    ''' </summary>
    Public Overridable Function CancellaGriglie(ByVal pCodModello As Integer) As Boolean
        Try
            Return oCldMrfp.CancellaGriglie(strDittaCorrente, pCodModello, strTabFornitori, strTabIva, strTabContropartite)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies a model and its grids from one code to another through the data layer, passing all
    ''' four table names; nothing in dsShared changes.
    ''' </summary>
    Public Overridable Function DuplicaModello(ByVal pCodModelloOrigine As Integer, ByVal pCodModelloDestinazione As Integer) As Boolean
        Try
            Return oCldMrfp.DuplicaModello(strDittaCorrente, pCodModelloOrigine, strTabModelli, strTabFornitori, strTabIva, strTabContropartite, pCodModelloDestinazione)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Empty, but public and overridable. BeforeColUpdate finds it by name, so a derived class can
    ''' react to tb_regauto here; the same holds for the tb_tipocontrop hook below.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_regauto(sender As Object, e As DataColumnChangeEventArgs)
    End Sub
    Public Overridable Sub BeforeColUpdate_tb_tipocontrop(sender As Object, e As DataColumnChangeEventArgs)
    End Sub
    ''' <summary>
    ''' Runs after tb_tipocontrop is stored. A value of 3 forces tb_regauto to "N", while 1, 2 and
    ''' any other value leave it untouched. Writing tb_regauto raises its own change events, which
    ''' pass through BeforeColUpdate to the empty BeforeColUpdate_tb_regauto.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_tb_tipocontrop(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim pTipoCont As Integer = CLN__STD.NTSCInt(e.Row("tb_tipocontrop"))
            Select Case pTipoCont
                Case 1, 2
                Case 3
                    e.Row("tb_regauto") = "N"
            End Select
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the proposed code against TABCAUC before it is stored. With no match, the proposed
    ''' value is set back to the current one, so the edit has no effect, and a message is raised.
    ''' With a match, xx_causale receives strDescrizione as ValCodiceDb left it.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_causale(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strDescrizione As String = ""
            ' Cleared first so that a stale description cannot survive a failed lookup.
            e.Row("xx_causale") = ""

            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAUC", "N", strDescrizione, dttCauc, "", "", "")
            If dttCauc.Rows.Count = 0 Then
                e.ProposedValue = e.Row("tb_causale")
                e.Row("xx_causale") = ""
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice causale non valido")))
                Exit Sub
            End If
            e.Row("xx_causale") = strDescrizione
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Before a new tipodocumento is stored, every strTabFornitori row with mf_default='S' is
    ''' checked against it through CheckFornitoreDefaultPresente. Each hit adds a line to
    ''' strMessErr; any hit reverts the edit and raises the combined text. Only when nothing is
    ''' found is xx_tipork filled from the first row of dttTipo.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_tipodocumento(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strMessErr As String = ""
            Dim dttTipo As New DataTable
            Dim nModello As Integer = 0
            e.Row("xx_tipork") = ""

            Dim ris() As DataRow
            ris = dsShared.Tables(strTabFornitori).Select("mf_default='S'")
            If ris.Length > 0 Then
                For Each drRis As DataRow In ris
                    nModello = CLN__STD.NTSCInt(drRis("mf_codmodello"))
                    ' nModello is passed ByRef, so the message line shows the model number as the
                    ' check left it, not necessarily the row's own mf_codmodello.
                    If CheckFornitoreDefaultPresente(CLN__STD.NTSCInt(drRis("mf_codconto")), nModello, CLN__STD.NTSCDate(drRis("mf_dtinival")), CLN__STD.NTSCDate(drRis("mf_dtfinval")), e.ProposedValue.ToString) Then
                        strMessErr &= "Fornitore Conto: " & CLN__STD.NTSCInt(drRis("mf_codconto")).ToString & " - Modello: " & nModello.ToString & vbCrLf
                    End If
                Next

                ' Example: of two flagged rows, only the second is reported by the check, so
                ' strMessErr gets one line, with that row's mf_codconto and model, and the edit is
                ' reverted.
                If strMessErr.Trim <> "" Then
                    strMessErr = "Impossibile modificare il tipo documento! Esistono modelli con lo stesso fornitore, date di validità sovrapposte e flag default valorizzato" & vbCrLf & strMessErr
                    e.ProposedValue = e.Row("tb_tipodocumento")
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, strMessErr)))
                    Exit Sub
                End If
            End If

            ' xx_tipork stays empty, having been cleared at the start, unless GetTipodocumento
            ' returns True; only then is row 0 of dttTipo read.
            If oCldMrfp.GetTipodocumento(strDittaCorrente, CLN__STD.NTSCStr(e.ProposedValue), dttTipo) Then
                e.Row("xx_tipork") = CLN__STD.NTSCStr(dttTipo.Rows(0)("descrizione"))
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After-handler for strTabFornitori. If the Before handler left a token for this column in
    ''' strPrevCelValue, the value did not change: the token is removed and nothing else runs.
    ''' Otherwise the edit sets bHasChanges, a GRIAGG event carries the table and column names
    ''' joined by §, and AfterColUpdateFornitori_&lt;column&gt; is invoked if it exists.
    ''' </summary>
    Public Overridable Sub AfterColUpdateFornitori(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim sName As String
            Dim m As System.Reflection.MethodInfo

            ' Example: an unchanged edit of mf_codconto leaves "MF_CODCONTO;" in strPrevCelValue.
            ' Remove then deletes the 11 letters plus the semicolon, 12 characters, starting at
            ' the index that IndexOf found.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            ' GetMethod searches the runtime type for a public method, so overrides and methods
            ' added in a derived class are found. The lookup is case-sensitive and the name is
            ' built from the lower-case column, so handler names must use the column name in lower
            ' case.
            sName = "AfterColUpdateFornitori_" & e.Column.ColumnName.ToLower
            m = Me.GetType.GetMethod(sName)
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Before-handler for strTabFornitori. For any column other than the two key columns, it first
    ''' fills a missing model code from intApriNuovoModello and a missing row number from the next
    ''' nRigaForn, so a new row gets its keys on its first edit. It then marks unchanged values for
    ''' the After handler, runs CheckCellaShort and dispatches to
    ''' BeforeColUpdateFornitori_&lt;column&gt;.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateFornitori(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMessErr As String = ""
        Try
            ' Leaving out the key columns means the nested change event raised by writing a key
            ' below skips this block for that key's own column.
            If e.Column.ColumnName <> "mf_codmodello" And e.Column.ColumnName <> "mf_riga" Then
                If e.Row("mf_codmodello").ToString = "0" Or Trim(e.Row("mf_codmodello").ToString) = "" Then
                    e.Row("mf_codmodello") = intApriNuovoModello
                End If
                ' Example: nRigaForn is 4 after loading. The first edit on a new row, whose
                ' mf_riga is 0 or blank, makes nRigaForn 5 and writes 5 into mf_riga.
                If e.Row("mf_riga").ToString = "0" Or Trim(e.Row("mf_riga").ToString) = "" Then
                    nRigaForn += 1
                    e.Row("mf_riga") = nRigaForn
                End If
            End If

            ' An unchanged value leaves the column's token in strPrevCelValue and returns before
            ' validation. The matching After call removes the token, so no-op edits neither set
            ' bHasChanges nor raise GRIAGG.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' A cell that fails CheckCellaShort throws NTSException with the check's message, and
            ' the Catch below passes it to GestError like any other error.
            If Not CLN__STD.CheckCellaShort(e, strMessErr) Then
                Throw New NTSException(strMessErr)
            End If

            Dim sName As String
            Dim m As System.Reflection.MethodInfo

            sName = "BeforeColUpdateFornitori_" & e.Column.ColumnName.ToLower
            m = Me.GetType.GetMethod(sName)
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs once mf_codconto is stored. A value of 0 only clears xx_conto. A code with no ANAGRAF
    ''' match is written back as 0 through the row, which runs the column handlers again, and a
    ''' message is raised. A match fills xx_conto with strDescrizione.
    ''' </summary>
    Public Overridable Sub AfterColUpdateFornitori_mf_codconto(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strDescrizione As String = ""
            Dim ris As New DataTable

            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_conto") = ""
                Exit Sub
            End If

            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRAF", "N", strDescrizione, ris, "", "", "")
            If ris.Rows.Count = 0 Then
                e.Row("mf_codconto") = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice Fornitore non valido")))
                Exit Sub
            End If

            e.Row("xx_conto") = strDescrizione

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs before mf_default is stored. Asking for "S" while mf_codconto is 0 forces "N" and
    ''' raises a message. Otherwise, for "S", the data layer is asked about this conto, model and
    ''' the row's mf_dtinival and mf_dtfinval, using the model's tb_tipodocumento; a hit forces "N".
    ''' Replacing ProposedValue still stores a value, just the replaced one.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateFornitori_mf_default(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim nModello As Integer = 0
            If CLN__STD.NTSCInt(e.Row("mf_codconto")) = 0 And e.ProposedValue.ToString = "S" Then
                e.ProposedValue = "N"
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Valorizzare prima il fornitore")))
                Exit Sub
            End If

            If e.ProposedValue.ToString = "S" Then
                nModello = CLN__STD.NTSCInt(e.Row("mf_codmodello"))
                ' Indexing with (0) requires the model row for nModello to be in dsShared. With no
                ' such row the index throws: on the rethrow path the edit is aborted, and on the
                ' remote-event path the proposed value stands.
                Dim strTipoDoc As String = dsShared.Tables(strTabModelli).Select("tb_codmodello=" & nModello.ToString)(0)("tb_tipodocumento").ToString
                If oCldMrfp.CheckFornitoreDefaultPresente(strDittaCorrente, CLN__STD.NTSCInt(e.Row("mf_codconto")), nModello, CLN__STD.NTSCDate(e.Row("mf_dtinival")), CLN__STD.NTSCDate(e.Row("mf_dtfinval")), strTipoDoc) Then
                    e.ProposedValue = "N"
                    ThrowRemoteEvent(New NTSEventArgs("", "Impossibile impostare questo fornitore col check di default perchè ha già un default sul modello : " & nModello))
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When the proposed code has no ANAGRAF match, it silently reverts to the stored code and
    ''' clears xx_conto. No message is raised here; the user only sees the old value return.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateFornitori_mf_codconto(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strDescrizione As String = ""
            Dim ris As New DataTable
            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRAF", "N", strDescrizione, ris, "", "", "")
            If ris.Rows.Count = 0 Then
                e.ProposedValue = e.Row("mf_codconto")
                e.Row("xx_conto") = ""
                Exit Sub
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After-handler for strTabIva. It runs the same token check, change flag, GRIAGG event and
    ''' by-name dispatch as AfterColUpdateFornitori, using the AfterColUpdateIva_ prefix.
    ''' </summary>
    Public Overridable Sub AfterColUpdateIva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim sName As String
            Dim m As System.Reflection.MethodInfo

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            sName = "AfterColUpdateIva_" & e.Column.ColumnName.ToLower

            m = Me.GetType.GetMethod(sName)
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Before-handler for strTabIva. It fills keys the same way as the strTabFornitori handler,
    ''' using mi_codmodello, mi_riga and nRigaIva, then marks unchanged values, runs CheckCellaShort
    ''' and dispatches to BeforeColUpdateIva_&lt;column&gt;.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateIva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMessErr As String = ""

        Try

            If e.Column.ColumnName <> "mi_codmodello" And e.Column.ColumnName <> "mi_riga" Then
                If e.Row("mi_codmodello").ToString = "0" Or Trim(e.Row("mi_codmodello").ToString) = "" Then
                    e.Row("mi_codmodello") = intApriNuovoModello
                End If
                If e.Row("mi_riga").ToString = "0" Or Trim(e.Row("mi_riga").ToString) = "" Then
                    nRigaIva += 1
                    e.Row("mi_riga") = nRigaIva
                End If
            End If
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If Not CLN__STD.CheckCellaShort(e, strMessErr) Then
                Throw New NTSException(strMessErr)
            End If

            Dim sName As String = "BeforeColUpdateIva_" & e.Column.ColumnName.ToLower
            Dim m As System.Reflection.MethodInfo = Me.GetType.GetMethod(sName)

            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rejects a proposed mi_codiva that has no tabciva match: the stored code is kept, xx_desciva
    ''' and mi_aliqiva are cleared, and a message is raised. On a match nothing is written here;
    ''' AfterColUpdateIva_mi_codiva fills the dependent columns.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateIva_mi_codiva(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strDescrizione As String = ""
            Dim ris As New DataTable
            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "tabciva", "N", strDescrizione, ris, "", "", "")
            If ris.Rows.Count = 0 Then
                e.ProposedValue = e.Row("mi_codiva")
                e.Row("xx_desciva") = ""
                ' Writing mi_aliqiva here runs the strTabIva column handlers for that column as
                ' well.
                e.Row("mi_aliqiva") = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice IVA non corretto")))
                Exit Sub
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after mi_codiva is stored and rebuilds the dependent columns from the TABCIVA row: the
    ''' description, the rate from tb_aliq, mi_tipacq from tb_tipacq, and mi_flcee from tb_rilanacq.
    ''' The first two are cleared beforehand, so a failed lookup keeps none of their old values; a
    ''' failed lookup also resets the code to 0.
    ''' </summary>
    Public Overridable Sub AfterColUpdateIva_mi_codiva(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strDescrizione As String = ""
            Dim ris As New DataTable
            e.Row("xx_desciva") = ""
            e.Row("mi_aliqiva") = 0
            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCIVA", "N", strDescrizione, ris, "", "", "")
            If ris.Rows.Count = 0 Then
                e.Row("mi_codiva") = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice IVA non corretto")))
                Exit Sub
            End If
            e.Row("xx_desciva") = strDescrizione
            e.Row("mi_aliqiva") = ris.Rows(0)("tb_aliq")
            e.Row("mi_tipacq") = ris.Rows(0)("tb_tipacq")
            ' A single-space tb_tipacq is stored as "N", the same value SetDefaultIva gives
            ' mi_tipacq.
            If e.Row("mi_tipacq").ToString = " " Then
                e.Row("mi_tipacq") = "N"
            End If

            ' The test upper-cases the value but copies it unchanged, so "m" passes and is stored
            ' as "m". Any other value leaves mi_flcee as it was.
            If CLN__STD.NTSCStr(ris.Rows(0)("tb_rilanacq")).ToUpper = "M" Or CLN__STD.NTSCStr(ris.Rows(0)("tb_rilanacq")).ToUpper = "S" Then
                e.Row("mi_flcee") = ris.Rows(0)("tb_rilanacq")
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks mi_natura through GetNatura before it is stored. An empty proposal is accepted, with
    ''' xx_natura cleared. A single space, which is the column default, is not empty and goes to the
    ''' lookup. No match restores the stored value and raises a message; a match fills xx_natura.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateIva_mi_natura(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim ris As New DataTable
            e.Row("xx_natura") = ""
            If e.ProposedValue.ToString = "" Then
                Exit Sub
            End If

            oCldMrfp.GetNatura(strDittaCorrente, ris, e.ProposedValue.ToString)
            If ris.Rows.Count = 0 Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice natura non corretto")))
                Exit Sub
            End If
            e.Row("xx_natura") = CLN__STD.NTSCStr(ris.Rows(0)("descrizione"))

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after mi_natura is stored and rewrites xx_natura from GetNatura, leaving it empty when
    ''' the lookup returns no rows.
    ''' </summary>
    Public Overridable Sub AfterColUpdateIva_mi_natura(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim ris As New DataTable
            oCldMrfp.GetNatura(strDittaCorrente, ris, e.ProposedValue.ToString)
            e.Row("xx_natura") = ""

            If ris.Rows.Count = 0 Then
                Exit Sub
            End If

            e.Row("xx_natura") = CLN__STD.NTSCStr(ris.Rows(0)("descrizione"))

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After-handler for strTabContropartite. It runs the same token check, change flag, GRIAGG
    ''' event and dispatch as the other grids, using the AfterColUpdateContro_ prefix.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim sName As String
            Dim m As System.Reflection.MethodInfo

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            sName = "AfterColUpdateContro_" & e.Column.ColumnName.ToLower

            m = Me.GetType.GetMethod(sName)
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Before-handler for strTabContropartite. Unlike the other grids, the two key checks are
    ''' separate: editing mc_codmodello can still assign mc_riga, and editing mc_riga can still fill
    ''' mc_codmodello. Unchanged-value marking, CheckCellaShort and dispatch to
    ''' BeforeColUpdateContro_&lt;column&gt; follow.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateContro(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMessErr As String = ""

        Try
            If e.Column.ColumnName <> "mc_codmodello" Then
                If e.Row("mc_codmodello").ToString = "0" Or Trim(e.Row("mc_codmodello").ToString) = "" Then
                    e.Row("mc_codmodello") = intApriNuovoModello
                End If
            End If

            If e.Column.ColumnName <> "mc_riga" Then
                If e.Row("mc_riga").ToString = "0" Or Trim(e.Row("mc_riga").ToString) = "" Then
                    ' Example: with nRigaContro at 3 after loading, the first edit of a new row
                    ' whose mc_riga is 0 writes 4.
                    nRigaContro += 1
                    e.Row("mc_riga") = nRigaContro
                End If
            End If

            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            If Not CLN__STD.CheckCellaShort(e, strMessErr) Then
                Throw New NTSException(strMessErr)
            End If

            Dim sName As String = "BeforeColUpdateContro_" & e.Column.ColumnName.ToLower
            Dim m As System.Reflection.MethodInfo = Me.GetType.GetMethod(sName)

            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When the proposed code has no ANAGRAS match, it keeps the stored mc_codcontocontr, clears
    ''' xx_descontrop and raises a message.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateContro_mc_codcontocontr(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strDescrizione As String = ""
            Dim ris As New DataTable
            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRAS", "N", strDescrizione, ris, "", "", "")
            If ris.Rows.Count = 0 Then
                e.ProposedValue = e.Row("mc_codcontocontr")
                e.Row("xx_descontrop") = ""
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice contropartita non valido")))
                Exit Sub
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' An empty mc_codcfam clears xx_descfam and stops. Any other code is checked against TABCFAM;
    ''' with no match, mc_codcfam is set to "" and a message is raised. In both outcomes xx_descfam
    ''' then receives strDescrizione as ValCodiceDb left it.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_codcfam(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strDescrizione As String = ""
            Dim ris As New DataTable
            If CLN__STD.NTSCStr(e.ProposedValue.ToString) = "" Then
                e.Row("xx_descfam") = ""
                Exit Sub
            End If
            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCFAM", "S", strDescrizione, ris, "", "", "")
            If ris.Rows.Count = 0 Then
                e.Row("mc_codcfam") = ""
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice Famiglia non valido")))
            End If
            e.Row("xx_descfam") = strDescrizione
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A value of 0 clears xx_descena and stops. Other values are checked against TABCENA; with no
    ''' match, mc_codcena is reset to 0 and a message is raised. In either outcome xx_descena then
    ''' receives strDescrizione.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_codcena(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strDescrizione As String = ""
            Dim ris As New DataTable
            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_descena") = ""
                Exit Sub
            End If
            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCENA", "N", strDescrizione, ris, "", "", "")
            If ris.Rows.Count = 0 Then
                e.Row("mc_codcena") = 0
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice Centro non valido")))
                End If
            End If
            e.Row("xx_descena") = strDescrizione
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unlike mc_codcena, a 0 is still looked up. With no COMMESS match, the message is raised only
    ''' for a nonzero code, the code is set to 0 and xx_commessa stays empty, so 0 is accepted
    ''' silently as no value.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_commessa(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim rRis As New DataTable
            Dim strDescrizione As String = ""
            e.Row("xx_commessa") = ""
            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "COMMESS", "N", strDescrizione, rRis, "", "", "")
            If rRis.Rows.Count = 0 Then
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice commessa non valido")))
                End If
                e.Row("mc_commessa") = 0
                e.Row("xx_commessa") = ""
                Exit Sub
            Else
                e.Row("xx_commessa") = strDescrizione
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as mc_commessa, applied against ANAGCA: a 0 with no match passes without a message
    ''' and leaves xx_contoana empty.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_contoana(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim rRis As New DataTable
            Dim strDescrizione As String = ""
            e.Row("xx_contoana") = ""
            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGCA", "N", strDescrizione, rRis, "", "", "")
            If rRis.Rows.Count = 0 Then
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice conto non valido")))
                End If
                e.Row("mc_contoana") = 0
                e.Row("xx_contoana") = ""
                Exit Sub
            Else
                e.Row("xx_contoana") = strDescrizione
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A value of 0 clears xx_descontrop and stops. Otherwise, a code with no ANAGRAS match is
    ''' reset to 0 with a message, and a match fills xx_descontrop.
    ''' </summary>
    Public Overridable Sub AfterColUpdateContro_mc_codcontocontr(sender As Object, e As DataColumnChangeEventArgs)
        Try
            Dim strDescrizione As String = ""
            Dim ris As New DataTable

            If CLN__STD.NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_descontrop") = ""
                Exit Sub
            End If

            oCldMrfp.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRAS", "N", strDescrizione, ris, "", "", "")
            If ris.Rows.Count = 0 Then
                e.Row("mc_codcontocontr") = 0
                If CLN__STD.NTSCInt(e.ProposedValue) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127989227666562500, "Codice contropartita non valido")))
                End If
            Else
                e.Row("xx_descontrop") = strDescrizione
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Empty hook, found by name from AfterColUpdate when tb_descrmodello changes; a derived class
    ''' can override it.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_tb_descrmodello(sender As Object, e As DataColumnChangeEventArgs)
    End Sub

    ''' <summary>
    ''' After-handler for the model table. It runs the same token check, change flag, GRIAGG event
    ''' and by-name dispatch as the grid handlers, reaching methods such as
    ''' AfterColUpdate_tb_tipocontrop.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            Dim sName As String
            Dim m As System.Reflection.MethodInfo

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            sName = "AfterColUpdate_" & e.Column.ColumnName.ToLower

            m = Me.GetType.GetMethod(sName)
            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Before-handler for the model table. It fills no key columns, since model rows take
    ''' tb_codmodello from the column default. It marks unchanged values, runs CheckCellaShort and
    ''' dispatches by name, for example to BeforeColUpdate_tb_causale and
    ''' BeforeColUpdate_tb_tipodocumento.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strMessErr As String = ""

        Try
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If Not CLN__STD.CheckCellaShort(e, strMessErr) Then
                Throw New NTSException(strMessErr)
            End If

            Dim sName As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim m As System.Reflection.MethodInfo = Me.GetType.GetMethod(sName)

            If Not m Is Nothing Then
                m.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rejects the changes of the nRow-th row matching strFilter, counted in the order Select
    ''' returns. A modified row gets its original values back, and an added row is removed from the
    ''' table. bHasChanges is cleared even if other rows still hold edits. An nRow out of range
    ''' throws and reaches the Catch.
    ''' </summary>
    Public Overridable Function RipristinaModello(nRow As Integer, strFilter As String) As Boolean
        Try
            dsShared.Tables(strTabModelli).Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Selects the rows added or modified since the last accept and returns True whatever rows are
    ''' found, including none. False comes only from the non-throwing error path.
    ''' </summary>
    Public Overridable Function TestPreSalvaModello() As Boolean
        Try
            Dim dr() As DataRow

            dr = dsShared.Tables(strTabModelli).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            For i As Integer = 0 To dr.Length - 1
            Next
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Column defaults used by every new model row, including those from NuovoModello. tb_operat
    ''' takes the current user's name and tb_ultagg the time when this method runs, not when a row
    ''' is added. The tb_tipocontrop default of 1 is one of the values AfterColUpdate_tb_tipocontrop
    ''' leaves alone.
    ''' </summary>
    Public Overridable Sub SetDefaultValueModelli(ByRef ds As DataSet)
        Try
            Dim dt As DataTable

            dt = ds.Tables(strTabModelli)

            dt.Columns("codditt").DefaultValue = strDittaCorrente
            dt.Columns("tb_codmodello").DefaultValue = intApriNuovoModello
            dt.Columns("tb_descrmodello").DefaultValue = ""
            dt.Columns("tb_nota").DefaultValue = ""
            dt.Columns("tb_causale").DefaultValue = 0
            dt.Columns("tb_tipodocumento").DefaultValue = " "
            dt.Columns("tb_regauto").DefaultValue = "N"
            dt.Columns("tb_operat").DefaultValue = oApp.User.Nome
            dt.Columns("tb_ultagg").DefaultValue = Now.ToString
            ' The start date is today as of this call, stored as a short date string; the end date
            ' comes from CLN__STD.IntSetDate.
            dt.Columns("tb_dtinival").DefaultValue = CLN__STD.NTSCDate(Now).ToShortDateString
            dt.Columns("tb_dtfinval").DefaultValue = CLN__STD.IntSetDate("31/12/2099")
            dt.Columns("tb_tipocontrop").DefaultValue = 1
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Defaults for new strTabIva rows. mi_codmodello copies intApriNuovoModello, so ApriGriglie
    ''' must set that field before calling here. mi_riga gets no default; BeforeColUpdateIva assigns
    ''' it.
    ''' </summary>
    Public Overridable Sub SetDefaultIva(ByRef ds As DataSet)
        Try
            Dim dt As DataTable

            dt = ds.Tables(strTabIva)

            dt.Columns("codditt").DefaultValue = strDittaCorrente
            dt.Columns("mi_codmodello").DefaultValue = intApriNuovoModello
            dt.Columns("mi_codiva").DefaultValue = 0
            dt.Columns("mi_aliqiva").DefaultValue = 0
            dt.Columns("mi_tipacq").DefaultValue = "N"
            dt.Columns("xx_desciva").DefaultValue = ""
            dt.Columns("mi_flcee").DefaultValue = ""
            ' mi_natura defaults to a single space, which BeforeColUpdateIva_mi_natura treats as a
            ' non-empty code.
            dt.Columns("mi_natura").DefaultValue = " "
            dt.Columns("xx_natura").DefaultValue = ""
            dt.Columns("mi_rifnormativo").DefaultValue = " "

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Defaults for new strTabContropartite rows: codes start at 0 and descriptions empty, which
    ''' match the zero or empty branches of the AfterColUpdateContro_ handlers.
    ''' </summary>
    Public Overridable Sub SetDefaultContropartite(ByRef ds As DataSet)
        Try
            Dim dt As DataTable

            dt = ds.Tables(strTabContropartite)

            dt.Columns("codditt").DefaultValue = strDittaCorrente
            dt.Columns("mc_codmodello").DefaultValue = intApriNuovoModello
            dt.Columns("mc_codcontocontr").DefaultValue = 0
            dt.Columns("mc_percentuale").DefaultValue = 0
            dt.Columns("xx_descontrop").DefaultValue = ""
            dt.Columns("mc_codcena").DefaultValue = 0
            dt.Columns("xx_descena").DefaultValue = ""
            dt.Columns("mc_codcfam").DefaultValue = 0
            dt.Columns("xx_descfam").DefaultValue = ""
            dt.Columns("mc_contoana").DefaultValue = 0
            dt.Columns("xx_contoana").DefaultValue = ""
            dt.Columns("mc_commessa").DefaultValue = 0
            dt.Columns("xx_commessa").DefaultValue = ""
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Defaults for new strTabFornitori rows. mf_default starts as "N", so a row is flagged only
    ''' after BeforeColUpdateFornitori_mf_default accepts "S". Validity runs from today to the
    ''' result of IntSetDate.
    ''' </summary>
    Public Overridable Sub SetDefaultFornitori(ByRef ds As DataSet)
        Try
            Dim dt As DataTable

            dt = ds.Tables(strTabFornitori)

            dt.Columns("codditt").DefaultValue = strDittaCorrente
            dt.Columns("mf_codmodello").DefaultValue = intApriNuovoModello
            dt.Columns("mf_codconto").DefaultValue = 0
            dt.Columns("mf_dtinival").DefaultValue = CLN__STD.NTSCDate(Now).ToShortDateString
            dt.Columns("mf_dtfinval").DefaultValue = CLN__STD.IntSetDate("31/12/2099")
            dt.Columns("mf_default").DefaultValue = "N"
            dt.Columns("xx_conto").DefaultValue = ""
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub


End Class
