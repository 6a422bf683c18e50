' Reads and updates company data through SQL text built by string concatenation and run with
' OpenRecordset or Execute, almost always against DBAZI. The "Prima Nota" methods link an
' accounting registration (prinot, keyed by codditt, pn_datreg and pn_numreg) to its
' customer/supplier accounts, its leads, its warehouse documents (testmag via
' tm_datregef/tm_numregef) and its row in HHNTSPJ_FEPA_Fatture. They move that row between
' registrations through ie_datreg/ie_numreg. The FattDiff methods start from one invoice, find the
' testmag documents pointing at it through the tm_*fat columns, and then collect distinct
' articles, commesse, centres and order references from those documents' movmag lines. Most
' methods wrap failures in NTSException, while the electronic-invoice writers report them through
' strErrore and a False result.
Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

    Public Overridable Function UsaRamoReportPers(ByVal nomeRamo As String) As Boolean
        Dim sSQL As String = ""
        Try
            ' Queries DBPRC rather than DBAZI, which every other method here uses. The name is
            ' quoted through CStrSQL, not passed as a parameter.
            sSQL = "SELECT COUNT(*) FROM REGPROP WHERE rp_liv1=" & StandardConversions.CStrSQL(nomeRamo)
            ' The first cell of the single COUNT row is converted with NTSCInt, so any matching
            ' REGPROP row gives True and none gives False.
            Return (StandardConversions.NTSCInt(OpenRecordset(sSQL, CLE__APP.DBTIPO.DBPRC, Nothing).Rows(0)(0)) > 0)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

#Region "Associazione Prima Nota"

    ''' <summary>
    ''' Returns one an_conto row per distinct customer ('C') or supplier ('F') account among the
    ''' registration's lines. Lines on other account types are dropped by the an_tipo filter.
    ''' </summary>
    Public Overridable Function PrimaNota_GetClientiFornitori(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer) As DataTable
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT DISTINCT A.an_conto FROM prinot P " _
                & "JOIN anagra A " _
                & "ON P.pn_conto = A.an_conto " _
                & "AND P.codditt = A.codditt " _
                & "WHERE P.codditt=" & StandardConversions.CStrSQL(codditt) _
                & " AND P.pn_datreg=" & StandardConversions.CDataSQL(datReg) _
                & " AND P.pn_numreg=" & numReg _
                & " AND (A.an_tipo='C' OR A.an_tipo='F')"

            Return OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' ltLeads is always replaced by a new list before anything else, so callers never see leftover
    ''' entries. A False result is returned only when the account-based lead lookup fails.
    ''' </summary>
    Public Overridable Function PrimaNota_GetLeads(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, ByRef ltLeads As List(Of Integer)) As Boolean
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing
        Dim contoTestMag As Integer = 0
        Dim destTestMag As Integer = 0
        Dim contoIvaPrimaRigaPrinot As Integer = 0
        Dim bRet As Boolean = True
        Dim idLead As Integer = 0
        Try
            ltLeads = New List(Of Integer)

            ' Looks for warehouse documents whose effective registration date and number equal
            ' this registration. Only the first returned row is used below, and the query has no
            ' ORDER BY, so with several distinct account/destination pairs it is not fixed which
            ' one is taken.
            sSQL = "SELECT DISTINCT T.tm_conto, T.tm_coddest " _
                    & "FROM prinot P " _
                    & "JOIN testmag T " _
                    & "ON P.codditt=T.codditt " _
                    & "AND P.pn_datreg=T.tm_datregef " _
                    & "AND P.pn_numreg=T.tm_numregef " _
                    & "WHERE P.codditt=" & StandardConversions.CStrSQL(codditt) _
                    & " AND P.pn_datreg=" & StandardConversions.CDataSQL(datReg) _
                    & " AND P.pn_numreg=" & numReg
            dt = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dt.Rows.Count > 0 Then

                contoTestMag = StandardConversions.NTSCInt(dt.Rows(0)("tm_conto"))
                destTestMag = StandardConversions.NTSCInt(dt.Rows(0)("tm_coddest"))

                sSQL = "SELECT pn_conto FROM prinot WHERE codditt=" & StandardConversions.CStrSQL(codditt) _
                    & " AND pn_datreg=" & StandardConversions.CDataSQL(datReg) _
                    & " AND pn_numreg=" & numReg _
                    & " AND pn_riga=1"
                dt = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                If dt.Rows.Count > 0 Then
                    contoIvaPrimaRigaPrinot = StandardConversions.NTSCInt(dt.Rows(0)("pn_conto"))

                    If contoTestMag <> contoIvaPrimaRigaPrinot Then
                        bRet = False
                    End If
                End If

                If bRet Then
                    ' The outcome of ClientiFornitori_GetLeadAssociato decides the whole result:
                    ' on False the list stays empty, and on True exactly one lead is returned
                    ' without running the generic query.
                    If Not ClientiFornitori_GetLeadAssociato(codditt, contoTestMag, destTestMag, idLead) Then
                        Return False
                    Else
                        ltLeads.Add(idLead)
                        Return True
                    End If
                End If

            End If

            sSQL = "SELECT DISTINCT L.le_codlead FROM prinot P JOIN anagra A ON P.pn_conto = A.an_conto AND P.codditt = A.codditt" _
                & " JOIN leads L ON A.codditt=L.codditt AND A.an_conto=L.le_conto" _
                & " WHERE P.codditt=" & StandardConversions.CStrSQL(codditt) _
                & " AND P.pn_datreg=" & StandardConversions.CDataSQL(datReg) _
                & " AND P.pn_numreg=" & numReg _
                & " AND (A.an_tipo='C' OR A.an_tipo='F')" _
                & " AND L.le_codlead<>0" _
                & " AND L.le_coddest=0"

            dt = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            For Each dr As DataRow In dt.Rows
                ltLeads.Add(StandardConversions.NTSCInt(dr("le_codlead")))
            Next
            Return (True)

        Catch ex As Exception
            ' Unlike most methods here, it passes the last SQL text to GestError, so the error
            ' details show which of the three statements was running.
            Throw New NTSException(StandardConversions.GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Lists distinct document keys (type, year, series, number) of the warehouse documents
    ''' registered under this registration. It can return an empty table.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDocumentoDiMagazzino(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer) As DataTable
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT DISTINCT tm_tipork, tm_anno, tm_serie, tm_numdoc FROM testmag" _
                & " WHERE codditt=" & StandardConversions.CStrSQL(codditt) _
                & " AND tm_datregef=" & StandardConversions.CDataSQL(datReg) _
                & " AND tm_numregef=" & numReg
            Return OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' When bSalvataggio is True it binds the invoice identified by name plus SDI id to the
    ''' registration and sets ie_legataMano to 'N'. Otherwise it detaches every invoice row of this
    ''' codditt that points at the registration. Exceptions are not rethrown: strErrore gets the
    ''' full text and the function ends without a Return, so it yields False.
    ''' </summary>
    Public Overridable Function PrimaNota_LegameConFatturaElettrPassiva(ByVal bSalvataggio As Boolean, ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, ByVal nomeFatturaElettr As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        Dim sSQL As String = ""
        Try
            If bSalvataggio Then
                sSQL = "UPDATE HHNTSPJ_FEPA_Fatture SET ie_legataMano= 'N', ie_datreg = " & StandardConversions.CDataSQL(datReg) & ", ie_numreg = " & numReg & " WHERE ie_nome_fattura = " & StandardConversions.CStrSQL(nomeFatturaElettr) & " and ie_id_sdi = " & StandardConversions.CStrSQL(idSdi)
                Execute(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Else
                ' Detached rows get 1900-01-01 and number 0 rather than NULL, so any lookup by
                ' registration date and number no longer matches them.
                Dim dataInizioNumeriAttribuitiAlreaper As Date = New Date(1900, 1, 1)

                sSQL = "UPDATE HHNTSPJ_FEPA_Fatture SET ie_datreg = " & StandardConversions.CDataSQL(dataInizioNumeriAttribuitiAlreaper) & ", ie_numreg = 0" _
                    & " WHERE ie_datreg = " & StandardConversions.CDataSQL(datReg) & " and ie_numreg = " & numReg & " and codditt = " & StandardConversions.CStrSQL(codditt)
                Execute(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            Return (True)
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Used to move the link when a registration changes date or number. As with unlinking, an
    ''' exception leaves strErrore filled and the result False by default.
    ''' </summary>
    Public Overridable Function PrimaNota_AggiornaLegameConFatturaElettrPassiva(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, ByVal datRegNew As Date, ByVal numRegNew As Integer, ByRef strErrore As String) As Boolean
        Dim sSQL As String = ""
        Try
            ' Matches on date and number within this codditt, as unlinking does.
            sSQL = "UPDATE HHNTSPJ_FEPA_Fatture SET ie_datreg = " & StandardConversions.CDataSQL(datRegNew) & ", ie_numreg = " & numRegNew _
                & " WHERE ie_datreg = " & StandardConversions.CDataSQL(datReg) & " and ie_numreg = " & numReg & " and codditt = " & StandardConversions.CStrSQL(codditt)
            Execute(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return (True)
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload: the Nothing passed for the ByRef dataScarico only receives a temporary
    ''' value that is thrown away.
    ''' </summary>
    Public Overridable Function PrimaNota_IsLegataConFattElettrPassiva(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, ByRef bLegata As Boolean, ByRef nomeFattElettr As String, ByRef idSdi As String) As Boolean
        Return PrimaNota_IsLegataConFattElettrPassiva(codditt, datReg, numReg, bLegata, nomeFattElettr, idSdi, Nothing)
    End Function

    ''' <summary>
    ''' Outputs are cleared first, except idSdi, which keeps the caller's value when no row matches.
    ''' Only the first matching row is read. The True result means only that the query ran, and
    ''' bLegata carries the actual answer.
    ''' </summary>
    Public Overridable Function PrimaNota_IsLegataConFattElettrPassiva(ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer, ByRef bLegata As Boolean, ByRef nomeFattElettr As String, ByRef idSdi As String, ByRef dataScarico As Nullable(Of Date)) As Boolean
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing
        Try
            bLegata = False
            nomeFattElettr = ""
            dataScarico = Nothing
            sSQL = "SELECT ie_nome_fattura, ie_id_sdi, ie_dataScarico FROM HHNTSPJ_FEPA_Fatture " _
                & " WHERE codditt=" & StandardConversions.CStrSQL(codditt) _
                & "    AND ie_datreg=" & StandardConversions.CDataSQL(datReg) _
                & "    AND ie_numreg=" & numReg
            dt = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                bLegata = True
                nomeFattElettr = StandardConversions.NTSCStr(dt.Rows(0)("ie_nome_fattura"))
                idSdi = StandardConversions.NTSCStr(dt.Rows(0)("ie_id_sdi"))
                ' A NULL ie_dataScarico leaves dataScarico as Nothing instead of converting it, so
                ' callers can tell "not downloaded" from a real date.
                If Not IsDBNull(dt.Rows(0)("ie_dataScarico")) Then
                    dataScarico = StandardConversions.NTSCDate(dt.Rows(0)("ie_dataScarico"))
                End If
            End If

            Return (True)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Looks the invoice up by name and SDI id with no codditt filter. dataScarico stays Nothing
    ''' when the row is missing or its date is NULL.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDataScarico(ByVal nomeFattElettr As String, ByVal idSdi As String, ByRef dataScarico As Nullable(Of Date)) As Boolean
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing
        Try
            dataScarico = Nothing
            sSQL = "SELECT ie_dataScarico FROM HHNTSPJ_FEPA_Fatture " _
                & " WHERE ie_nome_fattura=" & StandardConversions.CStrSQL(nomeFattElettr) _
                & "    AND ie_id_sdi=" & StandardConversions.CStrSQL(idSdi)
            dt = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                If Not IsDBNull(dt.Rows(0)("ie_dataScarico")) Then
                    dataScarico = StandardConversions.NTSCDate(dt.Rows(0)("ie_dataScarico"))
                End If
            End If

            Return (True)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Writes only the references that carry a value. Zero numbers and blank series are left
    ''' untouched in the table rather than overwritten. A Nothing serieDoc or seriePar makes Trim
    ''' throw, which is caught and turned into False with strErrore set.
    ''' </summary>
    Public Overridable Function PrimaNota_AggiornaFRiferimentiDoc(ByVal numDoc As Integer, ByVal serieDoc As String, ByVal numPar As Integer, ByVal seriePar As String, ByVal nomeFatturaElettr As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        Dim sSQL As String = ""
        Dim sUpdate As String = ""
        Try
            sSQL = "UPDATE HHNTSPJ_FEPA_Fatture SET "

            If numDoc <> 0 Then
                sUpdate = "ie_numDocBus = " & numDoc
            End If

            If serieDoc.Trim <> "" Then
                ' The comma is added only after a previous assignment. Example: numDoc 0, serieDoc
                ' "A", numPar 7, seriePar blank gives "ie_serieBus = <quoted A>, ie_numParBus =
                ' 7".
                sUpdate = sUpdate & IIf(sUpdate.Length > 0, ", ", "").ToString
                sUpdate = sUpdate & "ie_serieBus = " & StandardConversions.CStrSQL(serieDoc)
            End If

            If numPar <> 0 Then
                sUpdate = sUpdate & IIf(sUpdate.Length > 0, ", ", "").ToString
                sUpdate = sUpdate & "ie_numParBus = " & numPar
            End If

            If seriePar.Trim <> "" Then
                sUpdate = sUpdate & IIf(sUpdate.Length > 0, ", ", "").ToString
                sUpdate = sUpdate & "ie_serieParBus = " & StandardConversions.CStrSQL(seriePar)
            End If

            ' With nothing to set, no statement is run and the method still returns True.
            If sUpdate.Length > 0 Then
                sSQL = sSQL & sUpdate & " WHERE ie_nome_fattura = " & StandardConversions.CStrSQL(nomeFatturaElettr) & " And ie_id_sdi = " & StandardConversions.CStrSQL(idSdi)
                Execute(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            Return (True)
        Catch ex As Exception
            strErrore = ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' conto is left at whatever the caller passed when no row matches. Every exception is
    ''' swallowed and reported only as False, without an error text.
    ''' </summary>
    Public Overridable Function FattElettrPassive_GetConto(ByVal nomeFattura As String, ByVal idSdi As String, ByRef conto As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing
        Try
            sSQL = "SELECT ie_contoBus FROM HHNTSPJ_FEPA_Fatture " _
                & " WHERE ie_nome_fattura=" & StandardConversions.CStrSQL(nomeFattura) _
                & "    AND ie_id_sdi=" & StandardConversions.CStrSQL(idSdi)
            dt = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dt.Rows.Count > 0 Then
                conto = StandardConversions.NTSCInt(dt.Rows(0)("ie_contoBus"))
            End If

            Return (True)
        Catch ex As Exception
            Return (False)
        End Try
    End Function

#End Region

#Region "solo chiamate a fattdiff"
    ''' <summary>
    ''' Returns full testmag rows for the listed document numbers of one type, year and series.
    ''' </summary>
    Public Overridable Function FattDiff_GetListaFatture(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal listaNumDoc As String) As DataTable
        Dim sSQL As String = ""
        Dim listaNumDocSicura As String = ""
        Try
            If listaNumDoc IsNot Nothing Then
                ' Only digits, commas and spaces are kept from the list before it goes into IN
                ' (...). Example: "12, 15;x" becomes "12, 15".
                For Each ch As Char In listaNumDoc
                    If "0123456789, ".IndexOf(ch) >= 0 Then listaNumDocSicura &= ch
                Next
            End If

            sSQL = "SELECT * FROM testmag WHERE codditt=" & StandardConversions.CStrSQL(codditt) _
                & " AND tm_anno=" & anno _
                & " AND tm_tipork=" & StandardConversions.CStrSQL(tipork) _
                & " AND tm_serie=" & StandardConversions.CStrSQL(serie) _
                & " AND tm_numdoc IN (" & listaNumDocSicura & ")"

            Return OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Self-join of testmag: BOLLE rows are the documents whose invoice reference fields
    ''' (tm_annfat, tm_tiporkfat, tm_alffat, tm_numfat) point at the given F_DIFF document. Only
    ''' BOLLE columns are returned.
    ''' </summary>
    Public Overridable Function FattDiff_GetListaDdtCollegati(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer) As DataTable
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT BOLLE.* FROM testmag BOLLE" _
                & " JOIN testmag F_DIFF" _
                & " ON BOLLE.codditt = F_DIFF.codditt" _
                & " AND BOLLE.tm_annfat = F_DIFF.tm_anno" _
                & " AND BOLLE.tm_tiporkfat = F_DIFF.tm_tipork" _
                & " AND BOLLE.tm_alffat = F_DIFF.tm_serie" _
                & " AND BOLLE.tm_numfat = F_DIFF.tm_numdoc" _
                & " WHERE F_DIFF.codditt=" & StandardConversions.CStrSQL(codditt) _
                & " AND F_DIFF.tm_anno=" & anno _
                & " AND F_DIFF.tm_tipork=" & StandardConversions.CStrSQL(tipork) _
                & " AND F_DIFF.tm_serie=" & StandardConversions.CStrSQL(serie) _
                & " AND F_DIFF.tm_numdoc=" & numdoc

            Return OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Same chain as FattDiff_GetListaDdtCollegati, extended to the movmag lines of each linked
    ''' document, matched on codditt, type, year, series and number. Returns the lines, not the
    ''' headers.
    ''' </summary>
    Public Overridable Function FattDiff_GetListaDdtCollegati_Righe(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer) As DataTable
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT BOLLE_RIGHE.* FROM testmag BOLLE" _
                & " JOIN testmag F_DIFF" _
                & " ON BOLLE.codditt = F_DIFF.codditt" _
                & " AND BOLLE.tm_annfat = F_DIFF.tm_anno" _
                & " AND BOLLE.tm_tiporkfat = F_DIFF.tm_tipork" _
                & " AND BOLLE.tm_alffat = F_DIFF.tm_serie" _
                & " AND BOLLE.tm_numfat = F_DIFF.tm_numdoc" _
                & " JOIN movmag BOLLE_RIGHE" _
                & " ON BOLLE.tm_numdoc = BOLLE_RIGHE.mm_numdoc" _
                & " AND BOLLE.tm_anno = BOLLE_RIGHE.mm_anno" _
                & " AND BOLLE.tm_serie = BOLLE_RIGHE.mm_serie" _
                & " AND BOLLE.tm_tipork = BOLLE_RIGHE.mm_tipork" _
                & " AND BOLLE.codditt = BOLLE_RIGHE.codditt" _
                & " WHERE F_DIFF.codditt=" & StandardConversions.CStrSQL(codditt) _
                & " AND F_DIFF.tm_anno=" & anno _
                & " AND F_DIFF.tm_tipork=" & StandardConversions.CStrSQL(tipork) _
                & " AND F_DIFF.tm_serie=" & StandardConversions.CStrSQL(serie) _
                & " AND F_DIFF.tm_numdoc=" & numdoc

            Return OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' dtDdt must expose tm_tipork, tm_serie, tm_anno and tm_numdoc, as the rows from
    ''' FattDiff_GetListaDdtCollegati do. An empty table returns Nothing instead of an empty result,
    ''' and a Nothing table throws and is wrapped in NTSException.
    ''' </summary>
    Public Overridable Function FattDiff_GetArticoli(ByVal dtDdt As DataTable) As DataTable
        Dim sSQL As String = ""
        Dim dr As DataRow = Nothing
        Dim sWhere As String = ""
        Try
            If dtDdt.Rows.Count = 0 Then
                Return Nothing
            End If

            For Each dr In dtDdt.Rows
                If sWhere <> "" Then
                    sWhere = sWhere & "OR "
                End If
                ' Each document becomes one parenthesised key test, joined by OR. Two documents
                ' give "(…doc1…) OR (…doc2…)". No codditt condition is added to the movmag filter.
                sWhere = sWhere & "(mm_tipork=" & StandardConversions.CStrSQL(dr("tm_tipork")) & " AND mm_serie=" & StandardConversions.CStrSQL(dr("tm_serie")) & " AND mm_anno=" & StandardConversions.NTSCInt(dr("tm_anno")) & " AND mm_numdoc=" & StandardConversions.NTSCInt(dr("tm_numdoc")) & ") "
            Next

            ' No other condition is added here, so the OR chain needs no outer parentheses.
            sSQL = "SELECT DISTINCT mm_codart FROM movmag WHERE " & sWhere
            Return OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function FattDiff_GetCommesse(ByVal dtDdt As DataTable) As DataTable
        Dim sSQL As String = ""
        Dim dr As DataRow = Nothing
        Dim sWhere As String = ""
        Try
            If dtDdt.Rows.Count = 0 Then
                Return Nothing
            End If

            For Each dr In dtDdt.Rows
                If sWhere <> "" Then
                    sWhere = sWhere & "OR "
                End If
                sWhere = sWhere & "(mm_tipork=" & StandardConversions.CStrSQL(dr("tm_tipork")) & " AND mm_serie=" & StandardConversions.CStrSQL(dr("tm_serie")) & " AND mm_anno=" & StandardConversions.NTSCInt(dr("tm_anno")) & " AND mm_numdoc=" & StandardConversions.NTSCInt(dr("tm_numdoc")) & ") "
            Next

            ' The OR chain is wrapped in parentheses so that AND mm_commeca<>0 applies to every
            ' document, not just the last one. Lines without a commessa are excluded.
            sSQL = "SELECT DISTINCT mm_commeca FROM movmag WHERE (" & sWhere & ") AND mm_commeca<>0"
            Return OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function FattDiff_GetCentri(ByVal dtDdt As DataTable) As DataTable
        Dim sSQL As String = ""
        Dim dr As DataRow = Nothing
        Dim sWhere As String = ""
        Try
            If dtDdt.Rows.Count = 0 Then
                Return Nothing
            End If

            For Each dr In dtDdt.Rows
                If sWhere <> "" Then
                    sWhere = sWhere & "OR "
                End If
                sWhere = sWhere & "(mm_tipork=" & StandardConversions.CStrSQL(dr("tm_tipork")) & " AND mm_serie=" & StandardConversions.CStrSQL(dr("tm_serie")) & " AND mm_anno=" & StandardConversions.NTSCInt(dr("tm_anno")) & " AND mm_numdoc=" & StandardConversions.NTSCInt(dr("tm_numdoc")) & ") "
            Next

            ' Same filter pattern as FattDiff_GetCommesse: distinct non-zero mm_codcena values
            ' from the given documents' lines.
            sSQL = "SELECT DISTINCT mm_codcena FROM movmag WHERE (" & sWhere & ") AND mm_codcena<>0"
            Return OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function FattDiff_GetOrdini(ByVal dtDdt As DataTable) As DataTable
        Dim sSQL As String = ""
        Dim dr As DataRow = Nothing
        Dim sWhere As String = ""
        Try
            If dtDdt.Rows.Count = 0 Then
                Return Nothing
            End If

            For Each dr In dtDdt.Rows
                If sWhere <> "" Then
                    sWhere = sWhere & "OR "
                End If
                sWhere = sWhere & "(mm_tipork=" & StandardConversions.CStrSQL(dr("tm_tipork")) & " AND mm_serie=" & StandardConversions.CStrSQL(dr("tm_serie")) & " AND mm_anno=" & StandardConversions.NTSCInt(dr("tm_anno")) & " AND mm_numdoc=" & StandardConversions.NTSCInt(dr("tm_numdoc")) & ") "
            Next

            ' Returns each distinct order-line reference (company, type, year, series, number,
            ' row) found on the documents' lines. Lines with mm_ornum 0 are treated as not coming
            ' from an order.
            sSQL = "SELECT DISTINCT codditt, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga FROM movmag WHERE (" & sWhere & ") AND mm_ornum<>0"
            Return OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch ex As Exception
            Throw New NTSException(StandardConversions.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

#End Region


End Class
