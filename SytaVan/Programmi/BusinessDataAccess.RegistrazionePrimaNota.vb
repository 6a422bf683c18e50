' Routines that prepare an accounting registration from invoice data read from the DBAZI database.
' They find the customer account by VAT number or fiscal code, load a registration model with its
' counterpart and VAT rows, and read the invoice's VAT summary, accrual periods and payment
' details. They also propose a registration date and check the analytic accounting of a
' counterpart account. Each method builds SQL text, runs it through the inherited OpenRecordset
' and returns DataTables or lists through ByRef parameters. Exceptions are caught inside each
' method and turned into a message string, so callers must check the Boolean result or the
' message. Only PrimaNota_CheckContropartita calls another method here, the private
' PrimaNota_GetDescrizioniDefault; the others share no state beyond the inherited database access.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports BEncrypted
Imports BEncryption
Imports BNHHNTSP
Imports BNQQAGDB.CLD__ANAGDB
Imports BNQQBFUT
Imports BusinessFramework
Imports NTSBusinessEntities
Imports NTSBusinessEntitiesValidator
Imports NTSCalcoloFatture
Imports NTSFatturaElettronica
Imports NTSFatturaElettronica.Entities.Fattura
Imports SytaVan.StandardConversions
Imports stdUtility
Imports <xmlns:fp="http://www.fatturapa.gov.it/sdi/fatturapa/v1.2">
Imports SytaVan.BEHHCRAR.CLBEHHCRAR__PREVAL.RispPreval
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__ATTACH
Imports SytaVan.CLN__DOCUMENTALE.DatiPrivacy
Imports NTSFatturaElettronica.Entities
Imports NTSFatturaElettronica.Stack


Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

    ''' <summary>
    ''' Looks up active customer accounts of the company (an_tipo 'C', an_status 'A') by trimmed VAT
    ''' number and, separately, by trimmed fiscal code. A single VAT match is accepted first, then a
    ''' single fiscal-code match. isCliente is only ever set to True, so the caller's value survives
    ''' when no unique match exists. Returns True whenever no exception occurs, even with a warning.
    ''' A Nothing argument makes Trim throw, which gives False and the exception text in strErrore.
    ''' </summary>
    Public Overridable Function FattElettr_Console_IsCliente(dittaCorrente As String, codicefiscale As String, partitaiva As String, ByRef isCliente As Boolean, ByRef warning As String, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        ' Both tables start empty so the row-count tests below still work when a blank key skips
        ' its query.
        Dim dttConto As New DataTable
        Dim dttConto1 As New DataTable
        warning = ""
        Try

            If (partitaiva.Trim <> "") Then
                strSQL = "SELECT an_conto, an_descr1 FROM anagra " &
                    "WHERE codditt = " & CStrSQL(dittaCorrente) & " AND an_tipo = 'C' and an_status = 'A' " &
                    "AND rtrim(ltrim(an_pariva)) = " & CStrSQL(partitaiva.Trim())
                dttConto = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            If (codicefiscale.Trim <> "") Then
                strSQL = "SELECT  an_conto, an_descr1 FROM anagra " &
                    "WHERE codditt = " & CStrSQL(dittaCorrente) & " AND an_tipo = 'C' and an_status = 'A' " &
                    "AND rtrim(ltrim(an_codfis)) = " & CStrSQL(codicefiscale.Trim())
                dttConto1 = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If


            ' Example: the VAT number matches two accounts but the fiscal code matches exactly
            ' one, so the second branch still sets isCliente. A warning is built only when neither
            ' lookup returns exactly one row.
            If dttConto.Rows.Count = 1 Then
                isCliente = True
            ElseIf dttConto1.Rows.Count = 1 Then
                isCliente = True
            Else
                warning = "Non è stato possibile determinare il conto cliente da associare al documento" & vbCrLf
                ' These tests use the untrimmed inputs, so a value made only of spaces, which
                ' skipped its query above, still appears in the message.
                If dttConto.Rows.Count = 0 And dttConto1.Rows.Count = 0 Then
                    If partitaiva <> "" And codicefiscale <> "" Then
                        warning = warning & "Non esistono conti clienti con partita iva uguale a " & partitaiva & " e\o codice fiscale uguale a " & codicefiscale & vbCrLf
                    ElseIf partitaiva <> "" Then
                        warning = warning & "Non esistono conti clienti con partita iva uguale a " & partitaiva & vbCrLf
                    ElseIf codicefiscale <> "" Then
                        warning = warning & "Non esistono conti clienti con codice fiscale uguale a " & codicefiscale & vbCrLf
                    End If
                Else
                    ' When the VAT number is ambiguous, only it is reported: after its accounts
                    ' are listed, the jump to Ret skips the fiscal-code listing. Zero VAT matches
                    ' with several fiscal-code matches reaches the next block instead.
                    If dttConto.Rows.Count > 1 Then
                        warning = warning & "La partita iva " & partitaiva.Trim() & " indicata nel documento risulta associata ai seguenti conti clienti:" & vbCrLf
                        For Each row As DataRow In dttConto.Rows
                            warning = warning & $"{row("an_conto")} - {row("an_descr1")}" & vbCrLf
                        Next
                        GoTo Ret
                    End If
                    If dttConto1.Rows.Count > 1 Then
                        warning = warning & "Il codice fisclare " & codicefiscale.Trim() & " indicato nel documento risulta associato ai seguenti conti clienti:" & vbCrLf
                        For Each row As DataRow In dttConto1.Rows
                            warning = warning & $"{row("an_conto")} - {row("an_descr1")}" & vbCrLf
                        Next
                    End If
                End If
            End If

Ret:
            Return True
        Catch ex As Exception
            strErrore = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads a registration model by code and, if it exists, its counterpart rows and VAT rows into
    ''' the ByRef tables. The Boolean is True only when the model row is found. If it is missing,
    ''' dttModcontrop and dttModIva are left as the caller passed them. result is set before the
    ''' later queries run, so an exception in one of them still returns True, with msg holding the
    ''' error.
    ''' </summary>
    Public Overridable Function PrimaNota_GetModelloRegistrazione(codditt As String, codModello As Integer, nConto As Integer, ByRef dttModello As DataTable, ByRef dttModcontrop As DataTable, ByRef dttModIva As DataTable, ByRef msg As String) As Boolean
        Dim sqlQuery As String
        Dim result As Boolean = False
        Dim dttModellorif As DataTable = Nothing
        Try
            sqlQuery = "select M.* " &
                " from     HHNTSPJ_FEPA_ModelliRegistrazione M " &
                " where M.codditt = " & CStrSQL(codditt) &
                " and tb_codmodello = " & codModello
            dttModello = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttModello.Rows.Count > 0 Then
                result = True

                ' When tb_tipocontrop is 1, there is one counterpart, taken from the customer
                ' account's an_controp. It is given the same column names as the percentage rows
                ' and a fixed 100 percent, so callers read both cases alike.
                If NTSCInt(dttModello.Rows(0)("tb_tipocontrop")) = 1 Then
                    'PErcentual non
                    sqlQuery = "select an_controp as mc_codcontocontr, 100 as mc_percentuale, '' as mc_codcfam, 0 as mc_codcena, 0 as mc_contoana, 0 as mc_commessa, isnull(A.pc_accperi,'') as pc_accperi, isnull(A.pc_tipacq,'') as pc_tipacq, isnull(A.pc_flci, 0) as pc_flci  " &
                        " from     anagra C " &
                        "    inner join     tabanaz Z on C.codditt = Z.codditt " &
                        "    left join     anagpc A ON C.an_controp = A.pc_conto and A.pc_codpcon = Z.tb_azcodpcon" &
                        " where C.codditt = " & CStrSQL(codditt) &
                        " and an_conto = " & nConto

                    ' The join to tabanaz supplies the company's chart code, so the left join to
                    ' anagpc reads the counterpart's flags from that chart. isnull supplies blanks
                    ' or zero when anagpc has no row for the account.
                    dttModcontrop = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

                    ' The model's counterpart row with account 0 supplies the family, cost centre,
                    ' analytic account and job that are copied onto every customer counterpart row
                    ' below.
                    sqlQuery = "select * " &
                                "from HHNTSPJ_FEPA_MODELLI_CONTROP " &
                                "where codditt = " & CStrSQL(codditt) &
                                " and mc_codmodello = " & codModello &
                                " and mc_codcontocontr = 0"
                    dttModellorif = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

                    If dttModellorif.Rows.Count > 0 And dttModcontrop.Rows.Count > 0 Then
                        For Each row As DataRow In dttModcontrop.Rows
                            row("mc_codcfam") = dttModellorif.Rows(0)("mc_codcfam")
                            row("mc_codcena") = dttModellorif.Rows(0)("mc_codcena")
                            row("mc_contoana") = dttModellorif.Rows(0)("mc_contoana")
                            row("mc_commessa") = dttModellorif.Rows(0)("mc_commessa")

                        Next
                        ' Commits the copied values so the table shows no pending modifications to
                        ' later code.
                        dttModcontrop.AcceptChanges()
                    End If


                Else
                    'PErcentual vero
                    sqlQuery = "select C.*, isnull(A.pc_accperi,'') as pc_accperi, isnull(A.pc_tipacq,'') as pc_tipacq, isnull(A.pc_flci, 0) as pc_flci  " &
                        " from     HHNTSPJ_FEPA_MODELLI_CONTROP C " &
                        "    inner join     tabanaz Z on C.codditt = Z.codditt " &
                        "    left join     anagpc A ON C.mc_codcontocontr = A.pc_conto and A.pc_codpcon = Z.tb_azcodpcon" &
                        " where C.codditt = " & CStrSQL(codditt) &
                        " and mc_codmodello = " & codModello &
                        " and mc_percentuale <> 0"
                    ' Otherwise, each model counterpart with a nonzero percentage becomes a row,
                    ' with the same anagpc values added; rows at zero percent are left out.
                    dttModcontrop = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
                End If

                sqlQuery = "select I.* " &
                    " from     HHNTSPJ_FEPA_MODELLI_IVA I " &
                    " where I.codditt = " & CStrSQL(codditt) &
                    " and mi_codmodello = " & codModello

                ' The model's VAT rows are loaded in both cases, filtered only by company and
                ' model.
                dttModIva = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

            End If

        Catch ex As Exception
            msg = ex.Message
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Loads every VAT summary row of the invoice identified by idDatiGenerali. dttIva is assigned
    ''' even when empty. The result is True only when there are rows, and False with msg set on an
    ''' exception.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDatiRiepilogoIva(codditt As String, idDatiGenerali As Integer, ByRef dttIva As DataTable, ByRef msg As String) As Boolean
        Dim sqlQuery As String
        Dim result As Boolean = False
        Try
            sqlQuery = "select * " &
                " from     HHNTSPJ_FE_DatiRiepilogo " &
                " where ID_DatiGenerali = " & idDatiGenerali
            dttIva = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttIva.Rows.Count > 0 Then
                result = True
            End If

        Catch ex As Exception
            msg = ex.Message
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Groups the invoice lines by start and end period and sums PrezzoTotale for each pair.
    ''' Example: lines of 100 and 50 with the same period and one of 30 with another period give two
    ''' rows, 150 and 30. Lines without a period fall into one group with null dates. Returns True
    ''' only when some row comes back.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDettPeriodiCompetenza(codditt As String, idDatiGenerali As Integer, ByRef dttPeriodi As DataTable, ByRef msg As String) As Boolean
        Dim sqlQuery As String
        Dim result As Boolean = False
        Try
            sqlQuery = "select DataInizioPeriodo, DataFinePeriodo, sum(PrezzoTotale) as ImportoPeriodo " &
                " from     HHNTSPJ_FE_DettLinee " &
                " where ID_DatiGenerali = " & idDatiGenerali &
                " group by DataInizioPeriodo, DataFinePeriodo"
            dttPeriodi = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttPeriodi.Rows.Count > 0 Then
                result = True
            End If

        Catch ex As Exception
            msg = ex.Message
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Loads the payment rows of one invoice and fills in extra data in memory. The SQL adds
    ''' placeholder columns (codes as 0, bank fields as '') so they exist to be written. For each
    ''' row, the payment mode is mapped to a type and subtype, the bank name is split into two
    ''' fields, and bank coordinates come from the IBAN or, without one, from customer account
    ''' nConto. Returns True only when rows exist and the loop finishes without an exception.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDettPagamento(codditt As String, nConto As Integer, idDatiGenerali As Integer, ByRef dttPagam As DataTable, ByRef msg As String) As Boolean
        Dim sqlQuery As String
        Dim result As Boolean = False
        Dim dttModPag As DataTable = Nothing
        Dim dtyAnagra As DataTable = Nothing
        Try
            sqlQuery = "select *, 0 as CodicePagamentoBus, 0 as TipoPagamento, 0 as SottotipoPagamento, 0 as TipoPagDefault, 0 as SottotipoPagDefault, " &
                "      '' as PrefIban, '' as Cin, '' as Abi, '' as Cab, '' as ContoCorrente, '' as Banc1, '' as Banc2 " &
                " from     HHNTSPJ_FE_DettPagamento D " &
                " where D.ID_DatiGenerali = " & idDatiGenerali
            dttPagam = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttPagam.Rows.Count > 0 Then
                For Each rowPag As DataRow In dttPagam.Rows
                    sqlQuery = "select * " &
                        " from     HHNTSPJ_FEPA_Map_ModalitaPagamento " &
                        " where ModalitaPagamentoFP = " & CStrSQL(rowPag("ModalitaPagamento").ToString) &
                        " order by ModalitaPagamentoFP"
                    dttModPag = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
                    ' The first mapping row sets both the working type/subtype and the default
                    ' pair. The default pair keeps the mapped value even if the customer's payment
                    ' code later replaces the working pair.
                    If dttModPag.Rows.Count > 0 Then
                        rowPag("TipoPagamento") = dttModPag.Rows(0)("ID_TipoPagamentoFP")
                        rowPag("SottotipoPagamento") = dttModPag.Rows(0)("ID_SottotipoPagamentoFP")
                        rowPag("TipoPagDefault") = dttModPag.Rows(0)("ID_TipoPagamentoFP")
                        rowPag("SottotipoPagDefault") = dttModPag.Rows(0)("ID_SottotipoPagamentoFP")
                    End If
                    ' The bank name is cut into two 40-character fields. Example: 95 characters
                    ' give Banc1 as characters 1–40 and Banc2 as 41–80, and the last 15 are
                    ' dropped. A name of up to 40 characters leaves Banc2 as ''.
                    If rowPag("IstitutoFinanziario").ToString.Length <= 40 Then
                        rowPag("Banc1") = rowPag("IstitutoFinanziario").ToString
                    Else
                        rowPag("Banc1") = rowPag("IstitutoFinanziario").ToString.Substring(0, 40)
                        If rowPag("IstitutoFinanziario").ToString.Length <= 80 Then
                            rowPag("Banc2") = rowPag("IstitutoFinanziario").ToString.Substring(40)
                        Else
                            rowPag("Banc2") = rowPag("IstitutoFinanziario").ToString.Substring(40, 40)
                        End If
                    End If

                    ' Reads the customer record with its payment code. The left join to tabpaga
                    ' still returns the anagra row when the code has no tabpaga entry. The same
                    ' query runs once per payment row.
                    sqlQuery = "select an_prefiban, an_cin, an_abi, an_cab, an_rifriba, an_codpag, tb_tippaga, tb_codstpg, an_banc1 , an_banc2 " &
                               "from     anagra A " &
                               "   left join    tabpaga P on A.an_codpag = P.tb_codpaga " &
                               "where codditt = " & CStrSQL(codditt) & " and an_conto = " & nConto
                    dtyAnagra = OpenRecordset(sqlQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
                    ' The IBAN is cut at fixed offsets: 4 characters of prefix, 1 of CIN, 5 of
                    ' ABI, 5 of CAB and 12 of account number, 27 in all. A non-blank IBAN shorter
                    ' than 27 characters makes Substring throw, which ends the loop through the
                    ' Catch with result False. In this branch, Banc1 and Banc2 keep the values
                    ' split from IstitutoFinanziario.
                    If (rowPag("IBAN").ToString.Trim <> String.Empty) Then
                        With rowPag
                            .Item("PrefIban") = .Item("IBAN").ToString.Substring(0, 4)
                            .Item("Cin") = .Item("IBAN").ToString.Substring(4, 1)
                            .Item("Abi") = .Item("IBAN").ToString.Substring(5, 5)
                            .Item("Cab") = .Item("IBAN").ToString.Substring(10, 5)
                            .Item("ContoCorrente") = .Item("IBAN").ToString.Substring(15, 12)
                        End With
                    Else
                        ' Without an IBAN, the customer's stored coordinates are padded to the
                        ' same widths, and its bank names replace the split ones. If the customer
                        ' has no row, the placeholders and split names stay.
                        If dtyAnagra.Rows.Count > 0 Then
                            With rowPag
                                .Item("PrefIban") = dtyAnagra.Rows(0)("an_prefiban").ToString.PadRight(4)
                                .Item("Cin") = dtyAnagra.Rows(0)("an_cin").ToString.PadRight(1)
                                .Item("Abi") = dtyAnagra.Rows(0)("an_abi").ToString.PadRight(5)
                                .Item("Cab") = dtyAnagra.Rows(0)("an_cab").ToString.PadRight(5)
                                .Item("Banc1") = dtyAnagra.Rows(0)("an_banc1")
                                .Item("Banc2") = dtyAnagra.Rows(0)("an_banc2")
                                .Item("ContoCorrente") = dtyAnagra.Rows(0)("an_rifriba").ToString.PadRight(12)
                                .Item("CodicePagamentoBus") = NTSCInt(dtyAnagra.Rows(0)("an_codpag"))
                                ' A nonzero customer payment code replaces the mapped type and
                                ' subtype with those from tabpaga. Code 0 keeps the values mapped
                                ' from the payment mode.
                                If NTSCInt(dtyAnagra.Rows(0)("an_codpag")) <> 0 Then
                                    .Item("TipoPagamento") = dtyAnagra.Rows(0)("tb_tippaga")
                                    .Item("SottotipoPagamento") = dtyAnagra.Rows(0)("tb_codstpg")
                                End If

                            End With
                        End If
                    End If

                    ' Commits this row's edits by accepting changes on the whole table at each
                    ' pass.
                    dttPagam.AcceptChanges()
                Next
                result = True
            End If

        Catch ex As Exception
            msg = ex.Message
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Proposes a registration date. It starts from the receipt date when one is given, otherwise
    ''' today. It then moves forward to the latest date already registered in the model's IVA
    ''' register in the same year, so the result is never earlier than that date. If the model is
    ''' not found, the starting date is returned unchanged. On an exception, msgError is set and the
    ''' date reached so far is returned.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDataReg(codditt As String, strDataRicezione As String, nCodModello As Integer, ByRef msgError As String) As Date
        Dim dataReg As Date = Date.Today
        Dim dataMaxRegIva As Date = Date.Today
        Try
            If Not String.IsNullOrEmpty(strDataRicezione) Then
                dataReg = NTSCDate(strDataRicezione)
            End If

            ' Joining the model's causale to tabcauc gives the register type and number used by
            ' the next query.
            Dim strSQL = "select tb_causale, tb_tipreg, tb_numregi, tb_segnoiva " &
                            " from  " &
                            "  HHNTSPJ_FEPA_ModelliRegistrazione  " &
                            "  inner join  " &
                            "  tabcauc on tb_causale = tb_codcauc " &
                            String.Format(" where codditt = {0} and tb_codmodello = {1}", CStrSQL(codditt), nCodModello)
            Dim dttMov = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttMov.Rows.Count > 0 Then
                Dim rowmov = dttMov.Rows(0)
                Dim codCausale As Integer
                Dim nNumReg As Integer
                Dim tRegIva As String
                Dim Segnoiva As String
                codCausale = NTSCInt(rowmov("tb_causale"))
                nNumReg = NTSCInt(rowmov("tb_numregi"))
                tRegIva = rowmov("tb_tipreg").ToString
                Segnoiva = rowmov("tb_segnoiva").ToString


                ' The year filter uses the proposed date's year, so registrations from other years
                ' never move the date. An aggregate without grouping returns one row even when
                ' nothing matches, so the row test passes and a null maximum goes through
                ' NTSCDate.
                strSQL = "SELECT max(mi_datreg) as max_datreg FROM moviva WHERE codditt = " & CStrSQL(codditt) & " AND mi_tregiva = " & CStrSQL(tRegIva) & " AND mi_nregiva = " & nNumReg & " AND year(mi_datreg) = " & dataReg.Year
                dttMov = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If dttMov.Rows.Count > 0 Then
                    dataMaxRegIva = NTSCDate(dttMov.Rows(0)("max_datreg"))
                End If


                ' Example: a receipt date earlier in the year than the register's last
                ' registration yields that last date; a later receipt date is kept.
                If dataMaxRegIva.CompareTo(dataReg) > 0 Then
                    dataReg = dataMaxRegIva
                End If
            End If

        Catch ex As Exception
            msgError = ex.Message
        End Try

        Return dataReg

    End Function

    ''' <summary>
    ''' Checks the analytic accounting of general account codControp and builds the RigaCA rows it
    ''' is split into. With flagCA False, it returns True with an empty list. Otherwise it resolves
    ''' the analytic account (the one given, or the one linked through analink), reads its
    ''' requirement flags, then reads the account's distribution in anacent. Problems are appended
    ''' to msg and set the result to False, but the list is still filled. An exception replaces msg
    ''' and keeps only the rows added so far.
    ''' </summary>
    Public Overridable Function PrimaNota_CheckContropartita(codditt As String, codControp As Integer, flagCA As Boolean, RichiestaDateDefault As String, codContoCADefault As Integer, codCommessaDefault As Integer, codCenaDefault As Integer, codFamigliaDefault As String, ByRef righeCA As List(Of RigaCA), ByRef msg As String) As Boolean
        Dim result As Boolean = True
        Dim strSQL As String
        Dim strDescrContoCA As String = ""
        Dim strDescrCena As String = ""
        Dim strDescrCommess As String = ""
        Dim strDescrFamiglia As String = ""
        Dim dttTemp As DataTable = Nothing
        Dim flagRichiestaCena As Boolean = False
        Dim flagRichiestaCommessa As Boolean = False
        Dim flagRichiestaFamiglia As Boolean = False
        Dim richiestaDate As String = RichiestaDateDefault
        Dim rigaCA As RigaCA

        Try

            msg = String.Empty
            righeCA = New List(Of RigaCA)

            'Controllo CA solo se richiesto 
            If flagCA Then
                ' An empty family code becomes a single space before the description lookup; the
                ' later Trim test still treats it as missing.
                If (codFamigliaDefault = String.Empty) Then
                    codFamigliaDefault = " "
                End If
                'Cerco le descrizioni di Conto CA, Centro di Costo e Linea di prodotto/famiglia ed eventuali flag di richiesta 
                PrimaNota_GetDescrizioniDefault(codditt, codContoCADefault, codCenaDefault, codCommessaDefault, codFamigliaDefault, strDescrContoCA, strDescrCena, strDescrCommess, strDescrFamiglia)
                ' Provo a cercare la contropartita su link
                If codContoCADefault = 0 Then
                    ' With no analytic account given, it is found through analink from codControp;
                    ' otherwise the given account is read directly. Only the analink query returns
                    ' the anl_acconto column tested below.
                    strSQL = "select * " &
                        " from analink " &
                        " inner join anagca on analink.codditt = anagca.codditt and anl_acconto = ac_conto " &
                        String.Format(" where analink.codditt = {0} and anl_anconto = {1}", CStrSQL(codditt), codControp)
                Else
                    strSQL = "select * " &
                    " from anagca " &
                    String.Format(" where codditt = {0} and ac_conto = {1}", CStrSQL(codditt), codContoCADefault)
                End If
                dttTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Exactly one analytic account is expected. None or several add a message and fail
                ' the check, but processing continues with the defaults.
                Select Case dttTemp.Rows.Count
                    Case 0
                        msg &= String.Format("Codice contropartita {0} privo del collegamento con la Contabilità Analitica. ", codControp)
                        result = False
                    Case 1
                        If dttTemp.Columns.Contains("anl_acconto") Then
                            codContoCADefault = NTSCInt(dttTemp.Rows(0)("anl_acconto"))
                        End If
                        strDescrContoCA = dttTemp.Rows(0)("ac_descr1").ToString
                        ' ac_flci sets the flags by value: 1 gives cost centre only; 2 gives cost
                        ' centre and flagRichiestaFamiglia; 3 gives cost centre and
                        ' flagRichiestaCommessa; 4 sets all three; values above 4 set only the
                        ' first two.
                        flagRichiestaCena = IIf(NTSCInt(dttTemp.Rows(0)("ac_flci")) >= 1, True, False)
                        flagRichiestaCommessa = IIf(NTSCInt(dttTemp.Rows(0)("ac_flci")) >= 3, True, False)
                        flagRichiestaFamiglia = IIf(NTSCInt(dttTemp.Rows(0)("ac_flci")) = 2 Or NTSCInt(dttTemp.Rows(0)("ac_flci")) = 4, True, False)
                        richiestaDate = NTSCStr(dttTemp.Rows(0)("ac_accperi"))
                        ' This test can fail only on the analink path, when the link points to
                        ' account 0. A directly given account is nonzero here.
                        If codContoCADefault = 0 Then
                            msg &= String.Format("Codice contropartita {0} privo del collegamento con la Contabilità Analitica. ", codControp)
                            result = False
                        End If

                    Case Else
                        msg &= String.Format("Il codice contropartita {0} ha {1} conti Contabilità Analitica collegati. ", codControp, dttTemp.Rows.Count)
                        result = False

                End Select

                'Richiedo/verifico Commessa se richiesta e non se ne e' indicata nessuna
                If flagRichiestaFamiglia Then
                    ' flagRichiestaFamiglia controls the job check: when it is set, a default job
                    ' of 0 fails the check. When it is not set, the job code and description are
                    ' cleared so no row carries one.
                    If codCommessaDefault = 0 Then
                        msg &= String.Format("Il codice contropartita {0} non ha la Commessa di Contabilità Analitica collegata. ", codControp)
                        result = False
                    End If
                Else
                    codCommessaDefault = 0
                    strDescrCommess = String.Empty
                End If


                ' Re-reads ac_accperi for the resolved analytic account, overriding both
                ' RichiestaDateDefault and the value read above. If the account is 0 or not found,
                ' the earlier value stays.
                strSQL = String.Format("select ac_accperi from anagca where codditt = {0} and ac_conto = {1}", CStrSQL(codditt), codContoCADefault)
                dttTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If dttTemp.Rows.Count > 0 Then
                    richiestaDate = dttTemp.Rows(0)("ac_accperi").ToString
                End If

                ' Reads the distribution of codControp over the resolved analytic account from
                ' anacent. Left joins supply the descriptions, so a missing lookup row still
                ' returns the distribution row, with null descriptions.
                strSQL = "select anc_contoca, ac_descr1, ac_accperi, anc_codcena, tb_descena, anc_codcfam, tb_descfam, anc_perc" &
                        " from anacent " &
                        " left join anagca on anacent.codditt=anagca.codditt and anc_contoca=ac_conto " &
                        " left join tabcfam on anacent.codditt=tabcfam.codditt and anc_codcfam=tb_codcfam " &
                        " left join tabcena on anacent.codditt=tabcena.codditt and anc_codcena=tb_codcena " &
                        String.Format(" where anacent.codditt = {0} and anc_conto = {1} and anc_contoca = {2}", CStrSQL(codditt), codControp, codContoCADefault)
                dttTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                Select Case dttTemp.Rows.Count
                    ' With no distribution row, one RigaCA is built at 100 percent from the
                    ' defaults. Cost centre and family are set only when their flags require them.
                    Case 0
                        rigaCA = New RigaCA With {
                                    .ContoCA = codContoCADefault,
                                    .DescrContoCA = strDescrContoCA,
                                    .Commessa = codCommessaDefault,
                                    .DescrCommessa = strDescrCommess,
                                    .Perc = 100,
                                    .RichiestaDate = richiestaDate
                                    }

                        If flagRichiestaCena Then
                            rigaCA.CodCena = codCenaDefault
                            rigaCA.DescrCena = strDescrCena
                            If rigaCA.CodCena = 0 Then
                                msg &= String.Format("Il codice contropartita {0} non ha il Centro di Costo di Contabilità Analitica collegato. ", codControp)
                                result = False
                            End If
                        End If
                        ' flagRichiestaCommessa controls the family fields; a blank or space-only
                        ' family code fails the check.
                        If flagRichiestaCommessa Then
                            rigaCA.CodFamiglia = codFamigliaDefault
                            rigaCA.DescrFamiglia = strDescrFamiglia
                            If String.IsNullOrEmpty(rigaCA.CodFamiglia.Trim()) Then
                                msg &= String.Format("Il codice contropartita {0} non ha la Linea/famiglia di Contabilità Analitica collegata. ", codControp)
                                result = False
                            End If
                        End If

                        'Aggiungo una copia della riga CA di default
                        righeCA.Add(rigaCA)

                    ' With one or more distribution rows, each becomes a RigaCA with its own
                    ' analytic account, percentage, cost centre and family, while the job stays
                    ' the shared default. Example: rows at 60 and 40 percent give two entries with
                    ' Perc 60 and 40.
                    Case Else
                        For Each rowTemp As DataRow In dttTemp.Rows
                            strDescrCena = rowTemp("tb_descena").ToString
                            strDescrFamiglia = rowTemp("tb_descfam").ToString
                            ' Each row's own ac_accperi replaces the date requirement, and the
                            ' description variables are overwritten for each row.
                            richiestaDate = rowTemp("ac_accperi").ToString

                            rigaCA = New RigaCA With {
                                        .ContoCA = NTSCInt(rowTemp("anc_contoca")),
                                        .DescrContoCA = rowTemp("ac_descr1").ToString,
                                        .Commessa = codCommessaDefault,
                                        .DescrCommessa = strDescrCommess,
                                        .Perc = NTSCDec(rowTemp("anc_perc")),
                                        .RichiestaDate = richiestaDate
                                        }

                            If flagRichiestaCena Then
                                rigaCA.CodCena = NTSCInt(rowTemp("anc_codcena"))
                                rigaCA.DescrCena = strDescrCena
                                If rigaCA.CodCena = 0 Then
                                    msg &= String.Format("Il codice contropartita {0} non ha il Centro di Costo di Contabilità Analitica collegato. ", codControp)
                                    result = False
                                End If
                            End If
                            If flagRichiestaCommessa Then
                                rigaCA.CodFamiglia = NTSCStr(rowTemp("anc_codcfam"))
                                rigaCA.DescrFamiglia = strDescrFamiglia
                                If String.IsNullOrEmpty(rigaCA.CodFamiglia.Trim()) Then
                                    msg &= String.Format("Il codice contropartita {0} non ha la Linea/famiglia di Contabilità Analitica collegata. ", codControp)
                                    result = False
                                End If
                            End If

                            'Aggiungo una riga CA 
                            righeCA.Add(rigaCA)

                        Next


                End Select
            End If

        Catch ex As Exception
            msg = ex.Message
            result = False
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Fills the descriptions of the given analytic account, cost centre, job and family codes,
    ''' each by its own lookup. All four are cleared first, so a code with no matching row leaves
    ''' its description empty. The code parameters are ByRef but are not changed. An exception stops
    ''' the remaining lookups without any report and keeps the descriptions already found.
    ''' </summary>
    Private Sub PrimaNota_GetDescrizioniDefault(codditt As String, codContoCA As Integer, ByRef codCena As Integer, ByRef codCommessa As Integer, ByRef codFamiglia As String, ByRef strDescrContoCA As String, ByRef strDescrCena As String, ByRef strDescrCommess As String, ByRef strDescrFamiglia As String)
        Dim strSQL As String
        Dim dttTemp As DataTable
        Try
            strDescrContoCA = String.Empty
            strDescrCena = String.Empty
            strDescrCommess = String.Empty
            strDescrFamiglia = String.Empty
            strSQL = String.Format("select ac_descr1 from anagca where codditt = {0} and ac_conto  = {1}", CStrSQL(codditt), codContoCA)
            dttTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttTemp.Rows.Count > 0 Then
                strDescrContoCA = dttTemp.Rows(0)("ac_descr1").ToString
            End If
            strSQL = String.Format("select tb_descena from tabcena where codditt = {0} and tb_codcena  = {1}", CStrSQL(codditt), codCena)
            dttTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttTemp.Rows.Count > 0 Then
                strDescrCena = dttTemp.Rows(0)("tb_descena").ToString
            End If
            strSQL = String.Format("select co_descr1 from commess where codditt = {0} and co_comme  = {1}", CStrSQL(codditt), codCommessa)
            dttTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttTemp.Rows.Count > 0 Then
                strDescrCommess = dttTemp.Rows(0)("co_descr1").ToString
            End If
            ' Unlike the numeric codes above, the family code is passed through CStrSQL.
            strSQL = String.Format("select tb_descfam from tabcfam where codditt = {0} and tb_codcfam  = {1}", CStrSQL(codditt), CStrSQL(codFamiglia))
            dttTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dttTemp.Rows.Count > 0 Then
                strDescrFamiglia = dttTemp.Rows(0)("tb_descfam").ToString
            End If

        Catch ex As Exception

        End Try

    End Sub

End Class
