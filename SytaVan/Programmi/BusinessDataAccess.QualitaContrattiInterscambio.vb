' Adds data-access helpers to a business class. Most of them build a SQL string by joining
' CStrSQL/CDataSQL-formatted values, run it with OpenRecordset on the company database (DBAZI) and
' read the first row or column of the result. The existence checks return True to mean the query
' ran, and report the result through a ByRef flag. Most methods wrap errors in NTSException
' through GestError; IsModuloCOGEAttivo, Insert_FE_XML and Get_IDDatiGenerali handle errors
' differently. Insert_FE_XML opens its own connection and transaction and writes one invoice body
' through a fixed sequence of Insert_ calls, each keyed by an idDatiGenerali of the kind
' Get_IDDatiGenerali supplies.
Imports System.Data.Common
Imports System.CodeDom
Imports System.text
Imports System.Xml.XPath

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

#Region "Metodi per gestione Visita Ispettiva"

    ''' <summary>
    ''' Matches on company, conto, anno and progressivo together, so a visit with the same conto and
    ''' anno but another progressivo counts as absent. The function never returns False: it either
    ''' returns True or throws NTSException.
    ''' </summary>
    Public Overridable Function VisitaIspettiva_Esistenza(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer, ByRef bEsistente As Boolean) As Boolean
        Dim Indice As Integer
        Dim strSQL As String = ""

        Try

            ' The flag is cleared before the query, so if the query throws, the caller's variable
            ' is already False rather than holding a stale value.
            bEsistente = False

            strSQL =
                "SELECT COUNT(*) " &
                "FROM HH_VISITE_ISPETTIVE " &
                "WHERE codditt=" & CStrSQL(codditt) &
                       " AND hh_conto=" & conto &
                       " AND hh_anno=" & anno &
                       " AND hh_progr = " & progressivo
            ' COUNT(*) with no GROUP BY always yields exactly one row, even when nothing matches,
            ' so Rows(0) exists. For example, zero matches gives Indice 0 and the flag stays
            ' False, while two duplicate rows give 2 and set it True.
            Indice = NTSCInt(OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows(0).Item(0))
            If Indice > 0 Then bEsistente = True

            Return True
        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

#End Region

#Region "Gestione Certificazioni"

    ''' <summary>
    ''' All five keys must match exactly, including both dates. A certification with the same
    ''' supplier and code but a different datda is reported as not existing.
    ''' </summary>
    Public Overridable Function Certificazione_Esistenza(ByVal codditt As String, ByVal datval As Date, ByVal fornitore As Integer, ByVal codhhct As String, ByVal datda As Date, ByRef bEsistente As Boolean) As Boolean
        Dim Indice As Integer
        Dim strSQL As String = ""

        Try

            bEsistente = False

            strSQL =
                "SELECT COUNT(*) " &
                "FROM HH_CERTIF " &
                "WHERE codditt=" & CStrSQL(codditt) &
                        " AND tb_codhhct=" & CStrSQL(codhhct) &
                        " AND tb_fornitore=" & fornitore &
                        " AND tb_datval=" & CDataSQL(datval) &
                        " AND tb_datda=" & CDataSQL(datda)
            ' As with the other COUNT(*) checks, the single aggregate row is always present, and
            ' any count above zero marks the certification as existing.
            Indice = NTSCInt(OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows(0).Item(0))
            If Indice > 0 Then bEsistente = True

            Return True
        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

#End Region

#Region "Gestione Valutazione Fornitore"

    ''' <summary>
    ''' The DateTime parameter goes through CDataSQL, so the match on va_datval depends on how that
    ''' helper formats the value.
    ''' </summary>
    Public Overridable Function ValutazioneFornitore_Esistenza(ByVal codditt As String, ByVal dat As DateTime, ByVal conto As Integer, ByRef bEsistente As Boolean) As Boolean
        Dim Indice As Integer
        Dim strSQL As String = ""

        Try

            bEsistente = False

            strSQL = "SELECT COUNT(*) " &
                     "FROM VALUTAZ " &
                     "WHERE codditt=" & CStrSQL(codditt) &
                           " AND va_conto=" & conto &
                           " AND va_datval=" & CDataSQL(dat)
            Indice = NTSCInt(OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows(0).Item(0))
            If Indice > 0 Then bEsistente = True

            Return True
        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

#End Region

#Region "Fatture Elettroniche Passive"

    ''' <summary>
    ''' Turns the company option TNET_CausaliPassiveNoControllo into integer codes by splitting on
    ''' ';'. For example, "3;12" becomes {3, 12}.
    ''' </summary>
    Public Overridable Function FattElettr_Passiva_ListaCausaliNoCheck(ByVal codditt As String) As List(Of Integer)

        Dim strLista As String = ""
        Dim vLista As New List(Of Integer)

        Try

            strLista = GetSettingBusDitt(codditt, "BNQQFAEP", "OPZIONI", ".", "TNET_CausaliPassiveNoControllo", "", "", "")
            ' Exit Function returns the default value Nothing, not an empty list, when the option
            ' is blank or only spaces, so callers must handle a null result.
            If strLista.Trim = "" Then Exit Function

            ' Each piece goes through NTSCInt in order, and duplicates are kept as they are.
            For Each cod As String In strLista.Split(";")
                vLista.Add(NTSCInt(cod))
            Next

            Return vLista

        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

#End Region

#Region "Importazione Attachments Exchange"

    ''' <summary>
    ''' The T-SQL IF EXISTS branch always returns one row holding 'S' or 'N', so Rows(0) is present.
    ''' The match is on TABLE_NAME alone, so a table of that name in any schema counts.
    ''' </summary>
    Public Overridable Function IsTabellaEsistente(ByVal nomeTab As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "IF (EXISTS (SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = " & CStrSQL(nomeTab) & ")) SELECT 'S' ELSE SELECT 'N' "

            Return (NTSCStr(OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows(0).Item(0)) = "S")

        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' DISTINCT can still return several codes if a lot has more than one; only the first row is
    ''' used, and "" means no lot was found.
    ''' </summary>
    Public Overridable Function Lotto_GetCodiceAlfanumerico(ByVal codditt As String, ByVal codart As String, ByVal lotto As Integer) As String
        Dim strSQL As String = ""
        Dim rec As DataTable = Nothing

        Try

            strSQL = "SELECT DISTINCT alo_codalf" &
                     " FROM analotti" &
                     " WHERE codditt=" & CStrSQL(codditt) &
                     " AND alo_codart =" & CStrSQL(codart) &
                     " AND alo_lotto =" & lotto
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If rec.Rows.Count > 0 Then
                Return NTSCStr(rec.Rows(0).Item(0)).ToString()
            End If

            Return ""

        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function Lotto_GetAll(ByVal codditt As String) As DataTable

        Dim strSQL As String = ""

        Try
            ' Builds a composite key per lot, joined with underscores: company "01", article "A1"
            ' and lot 5 give "01_A1_5". The key is returned together with the article and lot
            ' columns.
            strSQL = "SELECT codditt + '_' + alo_codart + '_' + CAST(alo_lotto AS varchar) AS cod, alo_codart, alo_lotto" &
                     " FROM analotti WHERE codditt=" & CStrSQL(codditt)
            Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' codLead is reset to 0 first, so 0 means no lead for that account and destination. If several
    ''' rows match, only the first is taken.
    ''' </summary>
    Public Overridable Function ClientiFornitori_GetLeadAssociato(ByVal codditt As String, ByVal codCliForn As Integer, ByVal codDest As Integer, ByRef codLead As Integer) As Boolean
        Dim strSQL As String = ""
        Dim rec As DataTable = Nothing

        Try
            codLead = 0
            strSQL = "SELECT le_codlead FROM leads WHERE codditt=" & CStrSQL(codditt) & " AND le_conto=" & codCliForn & " AND le_coddest=" & codDest
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If rec.Rows.Count > 0 Then
                codLead = NTSCInt(rec.Rows(0)("le_codlead"))
            End If

            Return True

        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' A new list always replaces whatever the caller passed. DISTINCT keeps each lead code once
    ''' across all destinations of the account, and no matches leave the list empty.
    ''' </summary>
    Public Overridable Function ClientiFornitori_GetAllLeads(ByVal codditt As String, ByVal codCliForn As Integer, ByRef ltLead As List(Of Integer)) As Boolean
        Dim strSQL As String = ""
        Dim rec As DataTable = Nothing

        Try
            ltLead = New List(Of Integer)
            strSQL = "SELECT DISTINCT le_codlead FROM leads WHERE codditt=" & CStrSQL(codditt) & " AND le_conto=" & codCliForn
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            For Each row As DataRow In rec.Rows
                ltLead.Add(NTSCInt(row("le_codlead")))
            Next

            Return True

        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

#End Region

#Region "Gestione Service-Contract"

    ''' <summary>
    ''' idRinnovo starts at 0. MAX always returns one aggregate row, so the row check passes even
    ''' for a contract without renewals; the stored value then comes from NTSCInt applied to that
    ''' aggregate.
    ''' </summary>
    Public Overridable Function CS_GesContratti_GetMaxRinnovo(ByVal codditt As String, ByVal codContratto As Integer, ByRef idRinnovo As Integer) As Boolean
        Dim strSQL As String = ""
        Dim rec As DataTable = Nothing

        Try
            idRinnovo = 0
            strSQL = "SELECT max(nnr_rinnid) as nnr_rinnid FROM nnrinnovi WHERE codditt=" & CStrSQL(codditt) & " AND nnr_numcontr=" & codContratto
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If rec.Rows.Count > 0 Then
                idRinnovo = NTSCInt(rec.Rows(0)("nnr_rinnid"))
            End If

            Return True

        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Returns every column of the contract header for one company and contract number, with the
    ''' table passed back as is.
    ''' </summary>
    Public Overridable Function CS_Contratto(ByVal codditt As String, ByVal codContratto As Integer) As DataTable

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM nncontras WHERE codditt=" & CStrSQL(codditt) & " AND nnc_numcontr=" & codContratto
            Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Same filter as CS_Contratto but on the contract row table, which keys the contract number as
    ''' nnr_numcontr.
    ''' </summary>
    Public Overridable Function CS_Righe_Contratto(ByVal codditt As String, ByVal codContratto As Integer) As DataTable

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM nnmovctra WHERE codditt=" & CStrSQL(codditt) & " AND nnr_numcontr=" & codContratto
            Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

#End Region

#Region "Gestione Call-Center"

    ''' <summary>
    ''' Returns every column of the call with the given op_codchia for the company.
    ''' </summary>
    Public Overridable Function CS_Chiamata(ByVal codditt As String, ByVal codChiamata As Integer) As DataTable

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM nnchiam WHERE codditt=" & CStrSQL(codditt) & " AND op_codchia=" & codChiamata
            Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

#End Region

#Region "Contabilità"

    ''' <summary>
    ''' Reports the accounting module as active only when two checks both give 'S': the first
    ''' character of the registry value Moduli under the profile's ActKey, and then tb_mod_1 in
    ''' tabinsg.
    ''' </summary>
    Public Overridable Function IsModuloCOGEAttivo() As Boolean
        Dim strSQL As String = ""

        Try
            Dim rec As DataTable
            Dim modCogea As String = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "Moduli", ""))
            ' An empty registry value makes Substring(0, 1) throw. The catch below sends such
            ' errors to GestErr instead of wrapping them in NTSException, and the function then
            ' falls through with its default False.
            modCogea = modCogea.Substring(0, 1).ToUpper

            If modCogea = "S" Then
                ' The value is reset to "N" before the table is read, so an empty tabinsg leaves
                ' the result False.
                modCogea = "N"
                strSQL = "SELECT tb_mod_1 FROM tabinsg"
                rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Only the first row of tabinsg is read, and the comparison is made
                ' case-insensitive with ToUpper.
                If rec.Rows.Count > 0 Then modCogea = NTSCStr(rec.Rows(0)("tb_mod_1")).ToUpper
                If modCogea = "S" Then Return True
            End If

            Return False

        Catch excSQL As Exception
            GestErr(excSQL, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Returns True when at least one testmag document of the company resolves to an active
    ''' (hh_stato 'A') extended record with a non-null hh_coddest. EXT2 looks for a record tied to
    ''' the document's non-zero destination; with the COGE module active, hh_conto must also equal
    ''' hh_contotm. EXT falls back to the account's main record (hh_destdiv 0) when EXT2 found
    ''' nothing, and otherwise to the same destination.
    ''' </summary>
    Public Overridable Function ControlloAperturaFattureSemplificata(ByVal strDittaCorrente As String, ByVal docContabDaProceduraAut As Dictionary(Of Integer, String())) As Boolean
        ' NB. Non posso trascurare, perché devo controllare anche se la fattura è stata aperta!!!!

        Dim strSQL As String = ""
        Dim rec As DataTable

        Try
            strSQL = " SELECT EXT.hh_coddest as an_coduffpa" &
            " FROM testmag F " &
            " " &
            " OUTER APPLY dbo.Fnc_HHNTSPJ_FE_Conto(F.codditt, F.tm_tipork, F.tm_anno, F.tm_serie, F.tm_numdoc,'S', 'N') As CONTO " &
            " " &
            "LEFT Join HHNTSPJ_vw_AnagraExt EXT2 " &
            "           On CONTO.codditt = EXT2.codditt " &
            "       And ( " &
            "             ( CONTO.hh_modulocogeattivo = 1 And CONTO.hh_conto = EXT2.hh_conto And CONTO.hh_conto = CONTO.hh_contotm) " &
            "          Or ( CONTO.hh_modulocogeattivo = 0 And CONTO.hh_conto = EXT2.hh_conto) " &
            "      ) " &
            "          And EXT2.hh_destdiv = CONTO.hh_destdiv " &
            "          And CONTO.hh_destdiv <> 0 " &
            "          And EXT2.hh_stato = 'A' " &
            " " &
            "  LEFT Join HHNTSPJ_vw_AnagraExt EXT " &
            "            On CONTO.codditt=EXT.codditt " &
            "            And CONTO.hh_conto=EXT.hh_conto " &
            "      And ( " &
            "          (EXT2.codditt Is NULL And EXT.hh_destdiv = 0) " &
            "          Or (EXT2.codditt Is Not NULL And EXT.hh_destdiv = CONTO.hh_destdiv) " &
            "      ) " &
            "          And EXT.hh_stato = 'A' " &
            "    WHERE(EXT2.hh_coddest Is Not null Or EXT.hh_coddest Is Not null)" &
            "   And F.codditt=" & CStrSQL(strDittaCorrente)

            ' Aggiungo controllo usando il vettore di identificativi docContab recuperati su tabes!
            If Not docContabDaProceduraAut Is Nothing AndAlso docContabDaProceduraAut.Count > 0 Then

                ' Each dictionary value must hold at least four strings, in the order tipork,
                ' anno, serie and numdoc. The dictionary keys are never read.
                Dim strWhere As String = ""

                ' The OR group is wrapped in parentheses so it stays ANDed with the company
                ' filter. Inside it, each document's four conditions bind tighter than OR. Two
                ' entries produce "AND (F.tm_tipork=… AND … F.tm_numdoc=… OR F.tm_tipork=… AND
                ' …)".
                strSQL += " AND ("

                For Each elemDocID As KeyValuePair(Of Integer, String()) In docContabDaProceduraAut
                    Dim docContab As String() = elemDocID.Value
                    strSQL += strWhere & $"F.tm_tipork = {CStrSQL(docContab(0))} AND F.tm_anno = {NTSCInt(docContab(1))} AND F.tm_serie = {CStrSQL(docContab(2))} AND F.tm_numdoc = {NTSCInt(docContab(3))}"
                    ' strWhere is empty for the first term and becomes " OR " afterwards. With a
                    ' single entry it never matters, so it is only set when there is more than
                    ' one.
                    If docContabDaProceduraAut.Count > 1 Then strWhere = " OR "
                Next

                strSQL += ")"
            End If

            ' Only whether any row exists counts; the returned an_coduffpa values are not read.
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If rec.Rows.Count > 0 Then Return True

            Return False

        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

#End Region

#Region "Estendimento librerie BN__BUSF e BNXXMAIL"

    ''' <summary>
    ''' Both outputs start empty and stay empty when no email has that em_id. The lookup is by id
    ''' alone, with no company filter, and it yields the email's company.
    ''' </summary>
    Public Overridable Function ConsoleEmail_GetCoddittMessageIdEmail(idEmail As Integer, ByRef codditt As String, ByRef messageId As String) As Boolean
        Dim strSQL As String = ""
        Dim rec As DataTable = Nothing

        Try
            codditt = ""
            messageId = ""
            strSQL = "SELECT codditt, em_idmsgest FROM emails WHERE em_id=" & idEmail
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If rec.Rows.Count > 0 Then
                codditt = NTSCStr(rec.Rows(0)("codditt"))
                messageId = NTSCStr(rec.Rows(0)("em_idmsgest"))
            End If

            Return True

        Catch excSQL As Exception
            Throw New NTSException(GestError(excSQL, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

#End Region

#Region "Interscambio Fatture Elettroniche"

    ''' <summary>
    ''' Writes one body of the electronic invoice, chosen by bodyIndex, into the staging tables
    ''' inside a single transaction on its own connection. The order is DatiGenerali and header
    ''' first, then the document-level lists, linked documents, SAL, DDT, transport, lines,
    ''' summaries, payments and attachments. The first helper that returns False triggers
    ''' AnnullaTrans and a return of False.
    ''' </summary>
    Public Overridable Function Insert_FE_XML(objFattElettr As FattElettr_1_2.FatturaElettronicaType, idDatiGenerali As Integer, docAcquistoVendita As String, bodyIndex As Integer, ByRef msg As String) As Boolean
        'Inserisce il Body indicato sul SQL; in caso di errore il messaggio viene restituito in msg
        Dim oConn As DbConnection = Nothing
        Dim Errore As String = ""

        Try

            ' A null body array or a bodyIndex past its end returns False before any connection is
            ' opened, leaving msg untouched.
            If objFattElettr.FatturaElettronicaBody IsNot Nothing AndAlso objFattElettr.FatturaElettronicaBody.Length > bodyIndex Then

                oConn = ApriDB(CLE__APP.DBTIPO.DBAZI)

                ' ApriTrans gets the connection, but AnnullaTrans and ChiudiTrans take no
                ' argument; the transaction state lives in the base class, which the catch block
                ' checks through IsInTrans.
                ApriTrans(oConn)

                ' These two inserts run before any child rows. Every helper receives the same
                ' idDatiGenerali, which ties all the rows of this body together.
                If Not Insert_DatiGenerali(objFattElettr, oConn, idDatiGenerali, bodyIndex, docAcquistoVendita, Errore) Then
                    AnnullaTrans()
                    Return False
                End If

                If Not Insert_FE_Header(objFattElettr, oConn, idDatiGenerali, bodyIndex, Errore) Then
                    AnnullaTrans()
                    Return False
                End If

                ' The chosen body is cached here; the cassa previdenziale loop below reaches the
                ' same object through the full path instead.
                Dim objFattElettrBody As FattElettr_1_2.FatturaElettronicaBodyType = objFattElettr.FatturaElettronicaBody(bodyIndex)

                ' DatiGenerali -> DatiGeneraliDocumento
                ' Ciclo per inserire le Causali se più di una e potrebbe essere anche il valore nullo
                If objFattElettrBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale IsNot Nothing Then
                    ' A null array skips the section and an empty array inserts nothing. Each
                    ' element is inserted separately, so an array of three makes three calls.
                    For ixCassaPrevidenziale = 0 To objFattElettr.FatturaElettronicaBody(bodyIndex).DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Length - 1
                        If Not Insert_DatiCassaPrevedenziale(objFattElettr.FatturaElettronicaBody(bodyIndex).DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(ixCassaPrevidenziale), oConn, idDatiGenerali, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If

                ' Document-level discounts and surcharges go through their own helper, which is
                ' separate from the line-level ones.
                If objFattElettrBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione IsNot Nothing Then
                    For i = 0 To objFattElettrBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione.Length - 1
                        If Not Insert_ScontiMaggiorazioneTesta(objFattElettrBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(i), oConn, idDatiGenerali, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If

                If objFattElettrBody.DatiGenerali.DatiGeneraliDocumento.Causale IsNot Nothing Then
                    For ixCausale = 0 To objFattElettrBody.DatiGenerali.DatiGeneraliDocumento.Causale.Length - 1
                        If Not Insert_Causale(objFattElettrBody.DatiGenerali.DatiGeneraliDocumento.Causale(ixCausale), oConn, idDatiGenerali, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If
                ' -----------------------------------------------------

                ' DatiGenerali -> DatiOrdineAcquisto, DatiContratto, DatiConvenzione, DatiRicezione, Datifatturecollegate
                ' Ciclo per Documenti Collegati se più di uno e potrebbe essere anche il valore nullo
                If objFattElettrBody.DatiGenerali.DatiOrdineAcquisto IsNot Nothing Then
                    For ix = 0 To objFattElettrBody.DatiGenerali.DatiOrdineAcquisto.Length - 1
                        ' All five kinds of linked document share Insert_DocumentiCollegati; only
                        ' the NomiTabelle value passed decides which table receives the row.
                        If Not Insert_DocumentiCollegati(objFattElettrBody.DatiGenerali.DatiOrdineAcquisto(ix), oConn, idDatiGenerali, NomiTabelle.Ordini, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If

                If objFattElettrBody.DatiGenerali.DatiContratto IsNot Nothing Then
                    For ix = 0 To objFattElettrBody.DatiGenerali.DatiContratto.Length - 1
                        If Not Insert_DocumentiCollegati(objFattElettrBody.DatiGenerali.DatiContratto(ix), oConn, idDatiGenerali, NomiTabelle.Contratti, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If

                If objFattElettrBody.DatiGenerali.DatiConvenzione IsNot Nothing Then
                    For ix = 0 To objFattElettrBody.DatiGenerali.DatiConvenzione.Length - 1
                        If Not Insert_DocumentiCollegati(objFattElettrBody.DatiGenerali.DatiConvenzione(ix), oConn, idDatiGenerali, NomiTabelle.Convenzioni, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If

                If objFattElettrBody.DatiGenerali.DatiRicezione IsNot Nothing Then
                    For ix = 0 To objFattElettrBody.DatiGenerali.DatiRicezione.Length - 1
                        If Not Insert_DocumentiCollegati(objFattElettrBody.DatiGenerali.DatiRicezione(ix), oConn, idDatiGenerali, NomiTabelle.Ricezione, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If

                If objFattElettrBody.DatiGenerali.DatiFattureCollegate IsNot Nothing Then
                    For ix = 0 To objFattElettrBody.DatiGenerali.DatiFattureCollegate.Length - 1
                        If Not Insert_DocumentiCollegati(objFattElettrBody.DatiGenerali.DatiFattureCollegate(ix), oConn, idDatiGenerali, NomiTabelle.FattureCollegate, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If
                ' -----------------------------------------------------


                ' DatiGenerali -> DatiSAL
                If objFattElettrBody.DatiGenerali.DatiSAL IsNot Nothing Then
                    ' Each SAL entry is inserted with the same idDatiGenerali, and the first
                    ' failure stops the loop and rolls back.
                    For ix = 0 To objFattElettrBody.DatiGenerali.DatiSAL.Length - 1
                        If Not Insert_DatiSAL(objFattElettrBody.DatiGenerali.DatiSAL(ix), oConn, idDatiGenerali, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If


                ' DatiGenerali -> DatiDDT
                If objFattElettrBody.DatiGenerali.DatiDDT IsNot Nothing Then
                    ' Each DDT reference is inserted in array order, with the same rollback on
                    ' failure.
                    For ix = 0 To objFattElettrBody.DatiGenerali.DatiDDT.Length - 1
                        If Not Insert_DatiDDT(objFattElettrBody.DatiGenerali.DatiDDT(ix), oConn, idDatiGenerali, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If


                ' DatiGenerali -> DatiTrasporto
                If objFattElettrBody.DatiGenerali.DatiTrasporto IsNot Nothing AndAlso Not Insert_DatiTrasporto(objFattElettrBody.DatiGenerali.DatiTrasporto, oConn, idDatiGenerali, Errore) Then
                    AnnullaTrans()
                    Return False
                End If


                ' DatiBeniServizi -> DettaglioLinee
                If objFattElettrBody.DatiBeniServizi.DettaglioLinee IsNot Nothing Then
                    ' Invoice lines are written before the summaries and payments, in the order
                    ' they appear in the array.
                    For ixLinee = 0 To objFattElettrBody.DatiBeniServizi.DettaglioLinee.Length - 1
                        If Not Insert_Linea(objFattElettrBody.DatiBeniServizi.DettaglioLinee(ixLinee), oConn, idDatiGenerali, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If

                'DatiBeniServizi-> DatiRiepilogo
                If objFattElettrBody.DatiBeniServizi.DatiRiepilogo IsNot Nothing Then
                    For ixDatiRiep = 0 To objFattElettrBody.DatiBeniServizi.DatiRiepilogo.Length - 1
                        ' Each VAT summary block becomes one call; a failure returns at once,
                        ' before payments and attachments are written.
                        If Not Insert_DatiRiepilogo(objFattElettrBody.DatiBeniServizi.DatiRiepilogo(ixDatiRiep), oConn, idDatiGenerali, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If

                    Next ixDatiRiep
                End If

                'DatiPagamento
                If objFattElettrBody.DatiPagamento IsNot Nothing Then
                    For ixDatiPag = 0 To objFattElettrBody.DatiPagamento.Length - 1
                        ' Every payment block is inserted in turn and can itself hold several
                        ' installments handled inside the helper.
                        If Not Insert_DatiPagamento(objFattElettrBody.DatiPagamento(ixDatiPag), oConn, idDatiGenerali, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next ixDatiPag
                End If

                'Allegati
                If objFattElettrBody.Allegati IsNot Nothing Then
                    For ixAllegato = 0 To objFattElettrBody.Allegati.Length - 1
                        ' Attachments come last, so a failure here still rolls back everything
                        ' inserted above.
                        If Not Insert_Allegati(objFattElettrBody.Allegati(ixAllegato), oConn, idDatiGenerali, Errore) Then
                            AnnullaTrans()
                            Return False
                        End If
                    Next
                End If

                ' ChiudiTrans is reached only when every section has succeeded. Every earlier exit
                ' goes through AnnullaTrans instead.
                ChiudiTrans()
            Else
                ' This path opens no connection and starts no transaction.
                Return False
            End If

            Return True

        Catch excTrans As Exception
            ' The exception text goes into msg. The rollback runs only if a transaction is open,
            ' which is not yet the case when ApriDB itself throws.
            msg = excTrans.Message
            If IsInTrans Then AnnullaTrans()
            Return False
        Finally
            ' Finally runs on every exit, so an Errore reported by an Insert_ helper replaces any
            ' exception message set above.
            If Errore <> "" Then
                msg = Errore
            End If
            ' The connection is closed if still open and then disposed on success and failure
            ' alike, so no call leaves it open.
            If oConn IsNot Nothing Then
                If oConn.State <> ConnectionState.Closed Then oConn.Close()
                oConn.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Gets the next id from a database scalar function. Unlike most methods here, errors are
    ''' returned as False with msg set instead of being thrown.
    ''' </summary>
    Public Overridable Function Get_IDDatiGenerali(ByRef idDatiGenerali As Integer, ByRef msg As String) As Boolean
        'Recupera un nuovo identificativo per DatiGenerali; in caso di errore il messaggio viene restituito in msg

        Dim strSQL As String = ""
        Dim rec As DataTable = Nothing

        Try
            strSQL = "select [dbo].[Fnc_HHNTSPJ_Get_New_DatiGenerali]() as id"
            rec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Rows.Count is used as a Boolean, so any non-zero count is true. With no rows,
            ' idDatiGenerali keeps the value the caller passed in, yet the function still returns
            ' True.
            If rec.Rows.Count Then
                idDatiGenerali = NTSCInt(rec.Rows(0)("id"))
            End If

            Return True

        Catch excSQL As Exception
            msg = excSQL.Message
            Return False
        End Try

    End Function

#End Region

End Class
