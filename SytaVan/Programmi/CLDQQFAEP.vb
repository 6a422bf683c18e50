' Stores and queries received electronic invoices in the company database: invoice rows, lotto
' rows holding the signed file, incoming notifications, logs and numbering tables. Import methods
' write these rows, the Verifica methods detect names already present, and the undo and delete
' methods remove rows, inside a transaction when several tables are touched. The esito cycle runs
' through GetFatturePerInviareEsito, which lists invoices still awaiting one,
' SettaNotificaFatturaPassivaInviata, which records the sent message ids, and
' TrattaNotificaPassiva, which matches later PEC and SDI notifications by those ids. Helpers that
' receive a dbConn never begin or end a transaction themselves.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports ZalvoLia
Imports ZalvoLia.GestorePEC
Imports System.Data.Common
Imports System.Xml
Public Class CLDQQFAEP
    Inherits CLD__BASE

    ''' <summary>
    ''' Table name under which ApriElencoFattElettr loads the invoice list; the SQL text of the
    ''' other methods names the table directly.
    ''' </summary>
    Public Const NOME_TAB = "HHNTSPJ_FEPA_Fatture"

    'Fatture Elettroniche Acquisto/Passive

    '----------------------------------------------------------------------------
    '---------------------------------- DEPRECATED ------------------------------
    '----------------------------------------------------------------------------
    <Obsolete>
    Public Overridable Function ApriElencoFattElettr(ByVal codditt As String, ByVal daConto As Integer, ByVal aConto As Integer, ByVal stato As String, ByVal flagRegInPN As String, ByVal bEscludiLegateAMano As Boolean, ByVal nomeFattSpecifica As String, ByVal idSdiFattSpecifica As String, ByVal bEscludiDocumentiCollegati As Boolean, ByRef ds As DataSet, ByRef strErrore As String) As Boolean
        ' Older overload. Passing -1 disables the stato contabile filter, and Date.MinValue and
        ' Date.MaxValue lie outside the default bounds the main overload tests, so it adds no date
        ' filter either.
        Return ApriElencoFattElettr(codditt, daConto, aConto, stato, flagRegInPN, bEscludiLegateAMano, nomeFattSpecifica, idSdiFattSpecifica, bEscludiDocumentiCollegati, -1, ds, strErrore, Date.MinValue, Date.MaxValue, Date.MinValue, Date.MaxValue)
    End Function
    '----------------------------------------------------------------------------
    '----------------------------------------------------------------------------
    '----------------------------------------------------------------------------
    Public Overridable Function ApriElencoFattElettr(ByVal codditt As String, ByVal daConto As Integer, ByVal aConto As Integer, ByVal stato As String, ByVal flagRegInPN As String, ByVal bEscludiLegateAMano As Boolean, ByVal nomeFattSpecifica As String, ByVal idSdiFattSpecifica As String, ByVal bEscludiDocumentiCollegati As Boolean, ByVal idStatoContabile As Integer, ByRef ds As DataSet, ByRef strErrore As String, ByVal daDataRicez As Date, ByVal aDataRicez As Date, ByVal daDataDoc As Date, ByVal aDataDoc As Date) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            ' Lists the company's invoices with derived columns. xx_natura joins the distinct
            ' non-empty Natura values of the invoice's DatiRiepilogo rows: FOR XML PATH yields
            ' text such as ', A, B', and SUBSTRING from position 3 drops the leading separator,
            ' keeping at most 1000 characters. xx_registrata is 'S' when ie_numreg plus
            ' ie_numDocDocMag exceeds zero. When the model or stato contabile join finds no row,
            ' the columns fall back to 'N', 'S', empty text and colour 0.
            Sql = "SELECT 'N' AS xx_sel, I.ie_nome_fattura, I.codditt, I.ie_id_sdi, I.ie_codfisc, I.ie_piva, I.ie_ragSoc, I.ie_nome, I.ie_cognome, I.ie_contoBus, I.ie_tipoDoc, I.ie_tipoDocBus, I.ie_numDoc, " & _
                    "       I.ie_numDocBus, I.ie_serieBus, I.ie_dataDoc, I.ie_numPar, I.ie_numParBus, I.ie_serieParBus, I.ie_dataPar, I.ie_totale, I.ie_dataScarico, I.ie_stato, " & _
                    "       I.ie_accettatoDaSdi, I.ie_versTracciato, I.ie_file_name, I.ie_motivo_rif, I.ie_note, I.ie_notificaInviata, I.ie_msgIdComm, I.ie_uMsgIdPec, I.ie_legataMano, " & _
                    "       I.ie_noteManuali, I.ie_lotto_numFatt, I.ie_lotto_annoFatt, I.ie_lotto_posizFatt, A.an_descr1 + IsNull(A.an_descr2,'') AS xx_contoBus, I.ie_id_provider, I.ie_id_doc_provider, I.ie_anno_protocollo, I.ie_progr_protocollo, " & _
                    "       I.ie_nome_lotto_rif, I.ie_numAllegati, I.ie_esenzioneN6, I.ie_numreg, I.ie_datreg, ie_tiporkDocMag, ie_annoDocMag, ie_serieDocMag, ie_numDocDocMag, ie_Id_DatiGenerali, " & _
                    "       ISNULL(I.ie_statoContabile,0) ie_statoContabile, I.ie_operatoreAssegnato, I.ie_codModelloContabile, I.ie_modelloAutomatico, I.ie_docStampato, N.xx_natura, CASE WHEN ie_numreg + ie_numDocDocMag>0 THEN 'S' ELSE 'N' END xx_registrata, ISNULL(M.tb_regauto,'N') xx_regauto, ISNULL(SC.tb_FatturaRegistrabile,'S') xx_registrabile, ISNULL(M.tb_descrmodello,'') xx_descmodcont, ISNULL(SC.tb_backcolor,0) xx_backcolor " & _
                    " FROM HHNTSPJ_FEPA_Fatture I" & _
                    " LEFT JOIN anagra A ON I.codditt=A.codditt AND I.ie_contoBus=A.an_conto " & _
                    "                            LEFT JOIN (SELECT DISTINCT t1.Id_DatiGenerali, " & _
                    "                                            SUBSTRING( " & _
                    "                                    (                            " & _
                    " SELECT ', ' + Natura AS [text()] " & _
                    "                            " & vbTab & vbTab & "  FROM ( " & _
                    "                            " & vbTab & vbTab & vbTab & vbTab & vbTab & "SELECT DISTINCT ISNULL(st1.Natura,'') Natura " & _
                    "                            " & vbTab & vbTab & vbTab & vbTab & vbTab & "FROM HHNTSPJ_FE_DatiRiepilogo st1 " & _
                    "                            " & vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE ISNULL(st1.Natura,'')<>'' AND st1.Id_DatiGenerali=t1.ID_DatiGenerali " & _
                    "                            " & vbTab & vbTab & vbTab & "   ) st1 " & _
                    "                                             FOR XML PATH ('') " & _
                    "                                    ) " & _
                    "                                , 3, 1000) [xx_natura] " & _
                    "                              FROM HHNTSPJ_FE_DatiRiepilogo t1) N ON I.ie_Id_DatiGenerali=N.ID_DatiGenerali" & _
                    " LEFT JOIN HHNTSPJ_FEPA_ModelliRegistrazione M ON I.codditt=M.codditt AND I.ie_codModelloContabile=M.tb_codModello" & _
                    " LEFT JOIN HHNTSPJ_FE_StatoContabile SC ON (I.ie_statocontabile=SC.tb_idstatocontabile)" & _
                    " LEFT JOIN (SELECT DISTINCT ditta FROM [HHNTSPJ_FE_StatiContabili_Visibilita]) vd On I.codditt = vd.ditta " & _
                    String.Format("LEFT JOIN HHNTSPJ_FE_StatiContabili_Visibilita vt on I.codditt = vt.ditta And vt.utente = {0} And vt.Id_StatoContabile=-1 ", CStrSQL(oApp.User.Nome)) & _
                    String.Format("LEFT JOIN HHNTSPJ_FE_StatiContabili_Visibilita vu on I.codditt = vu.ditta And vu.utente = {0} And I.ie_statoContabile=vu.Id_StatoContabile ", CStrSQL(oApp.User.Nome)) & _
                    String.Format("WHERE I.codditt={0} AND (ISNULL(vd.ditta,'') ='' OR (ISNULL(vd.ditta,'') ={0} AND (ISNULL(vt.ditta,ISNULL(vu.ditta,''))={0} OR ISNULL(I.ie_statocontabile,0)=0))) ", CStrSQL(codditt))

            ' A row passes the base WHERE when the company has no visibility rows at all, when the
            ' current user has a -1 row for the company, when the user has a row for the invoice's
            ' stato contabile, or when that stato is null or 0. Name and idSdi narrow the list to
            ' one invoice only when both are non-blank. The case-sensitive collation keeps apart
            ' names that differ only in letter case.
            If nomeFattSpecifica.Trim <> "" And idSdiFattSpecifica.Trim <> "" Then
                Sql &= " AND ie_nome_fattura=" & CStrSQL(nomeFattSpecifica) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & " AND ie_id_sdi=" & CStrSQL(idSdiFattSpecifica)
            End If

            ' Conto Business
            If Not (daConto = 0 And aConto = 999999999) Then
                ' The filter is skipped only for the exact full range 0 to 999999999. Any other
                ' pair, even a wider one, becomes a BETWEEN on ie_contoBus.
                Sql &= " AND I.ie_contoBus BETWEEN " & daConto & " AND " & aConto
            End If

            ' Stato
            If stato.Trim <> "" Then
                Sql &= " AND I.ie_stato=" & CStrSQL(stato)
            End If

            ' Registrata in prima nota
            If flagRegInPN.Trim.ToUpper = "N" Then
                'escludo anche quelle segnate legate a mano
                Sql &= " AND (I.ie_numreg = 0 and ie_legataMano = 'N')"
            ElseIf flagRegInPN.Trim.ToUpper = "S" Then
                'includo anche quelle segnate legate a mano
                Sql &= " AND (I.ie_numreg <> 0 or ie_legataMano = 'S')"
            ElseIf flagRegInPN.Trim.ToUpper = "L" Then
                ' 'L' keeps only invoices linked by hand. A flag other than N, S or L adds no
                ' condition.
                Sql &= " AND (I.ie_legataMano = 'S')"
            End If

            ' Documenti legati ad altri documenti già in magazzino/prima nota
            If bEscludiDocumentiCollegati Then
                ' Keeps only rows whose ie_tiporkDocMag is blank after trimming on both sides.
                Sql &= " And rtrim(ltrim(ie_tiporkDocMag)) = ''"
            End If

            'stato contabile 
            If idStatoContabile <> -1 Then
                ' -1 means no filter. 0 also matches a null stato contabile through ISNULL, and a
                ' positive id must match exactly. Any other negative value adds nothing.
                If idStatoContabile = 0 Then
                    Sql &= String.Format(" And  ISNULL(I.ie_statoContabile,{0}) = {0}", idStatoContabile.ToString)
                ElseIf idStatoContabile > 0 Then
                    Sql &= String.Format(" And  I.ie_statoContabile = {0}", idStatoContabile.ToString)
                End If
            End If

            ' data ricezione
            If daDataRicez > DateSerial(1900, 1, 1) Or aDataRicez < DateSerial(2099, 12, 31) Then
                ' The filter is added when either bound is narrower than the defaults the If
                ' tests. A null download date is read as the default lower bound, so it matches
                ' only a range that starts there. For example, Date.MinValue and Date.MaxValue add
                ' nothing.
                Sql &= String.Format(" AND ISNULL(I.ie_dataScarico,'1900-01-01') BETWEEN {0} AND {1}", CDataSQL(daDataRicez), CDataSQL(aDataRicez))
            End If
            ' data documento
            If daDataDoc > DateSerial(1900, 1, 1) Or aDataDoc < DateSerial(2099, 12, 31) Then
                ' Same rule for ie_dataDoc. One non-default bound is enough, and the other bound
                ' is then used as passed.
                Sql &= String.Format(" AND ISNULL(I.ie_dataDoc,'1900-01-01') BETWEEN {0} AND {1}", CDataSQL(daDataDoc), CDataSQL(aDataDoc))
            End If

            ds = New DataSet
            ds = OpenRecordset(Sql, DBTIPO.DBAZI, NOME_TAB, Nothing)

            bRet = True

        Catch ex As Exception
            ' If OpenRecordset throws, ds is the empty DataSet created just before. Only the
            ' Boolean result tells success, and strErrore holds the full exception text.
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Fills the operator combo with enabled operators plus a blank-code '(da assegnare)' entry,
    ''' ordered by label. ds must already exist, because its Tables collection is read before the
    ''' query runs.
    ''' </summary>
    Public Overridable Function GetDatiCombo(ByVal codditt As String, ByRef ds As DataSet, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "SELECT OpNome as cod, OpNome as val " & _
                  " FROM operat WHERE OpAbil='S'" & _
                  " UNION " & _
                  "SELECT ' ' cod, '(da assegnare)' val" & _
                  " ORDER BY val"

            ' Removing the old OPERAT table first lets the reload put the fresh table in the same
            ' DataSet.
            If ds.Tables.Contains("OPERAT") Then
                ds.Tables.Remove("OPERAT")
            End If
            ds = OpenRecordset(Sql, DBTIPO.DBPRC, "OPERAT", ds)

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Runs the query built by GetModelliSQL into a MODFORN table and returns False with the
    ''' exception text if that fails.
    ''' </summary>
    Public Overridable Function GetModelliDati(ByVal codditt As String, ByRef ds As DataSet, ByRef strErrore As String, ByRef codconto As Integer, ByVal pTipoDocumentoBus As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = GetModelliSQL(codditt, codconto, pTipoDocumentoBus)

            ds = OpenRecordset(Sql, DBTIPO.DBAZI, "MODFORN", Nothing)

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Returns the SQL for registration models valid today, or an empty string if building it
    ''' throws. codconto chooses the shape: -2 lists every valid model without the supplier link
    ''' table, and -1 joins supplier links without filtering on the supplier. 0 or above also
    ''' restricts the list to links with no supplier, or with supplier 0, or with that supplier.
    ''' </summary>
    Public Overridable Function GetModelliSQL(ByVal codditt As String, ByVal codconto As Integer, ByVal pTipoDocumentoBus As String) As String
        Dim Sql As String = ""

        Try


            If codconto = -2 Then
                ' No link table is joined here, so mf_codconto and mf_default are filled with 0
                ' and 'N'.
                Sql = String.Format("SELECT tb_codmodello," & vbTab & "tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto, 0 mf_codconto, 'N' mf_default " & _
                                " FROM HHNTSPJ_FEPA_ModelliRegistrazione M " & _
                                " WHERE M.codditt={0} " & _
                                "  AND {1} between M.tb_dtinival AND M.tb_dtfinval ", _
                                CStrSQL(codditt), "getdate()")
            Else

                ' Link dates default to one day on either side of getdate(). A model with no link
                ' row, or a link with open dates, therefore passes the date check, while a link
                ' whose explicit dates exclude today removes that row.
                Sql = String.Format("SELECT tb_codmodello," & vbTab & "tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto, ISNULL(mf_codconto,0) mf_codconto, ISNULL(mf_default,'N') mf_default, M.tb_regauto " & _
                                " FROM HHNTSPJ_FEPA_ModelliRegistrazione M " & _
                                "LEFT JOIN HHNTSPJ_FEPA_ModelliFornitori F ON (M.codditt=F.codditt AND M.tb_codmodello=F.mf_codmodello) " & _
                                " WHERE M.codditt={0}  " & _
                                "  AND {1} between M.tb_dtinival AND M.tb_dtfinval  " & _
                                "  AND {1} between ISNULL(F.mf_dtinival, DATEADD(d,-1,{1})) AND ISNULL(F.mf_dtfinval, DATEADD(d,1,{1})) ", _
                                CStrSQL(codditt), "getdate()")
                If codconto > -1 Then
                    ' Example: codconto 1200 keeps generic models (no link, or a link with conto
                    ' 0) and models linked to supplier 1200. Models linked only to other suppliers
                    ' are dropped.
                    Sql &= String.Format(" AND ISNULL(mf_codconto,0) IN (0,{0})", codconto)
                End If
            End If

            ' An empty pTipoDocumentoBus leaves the document type open.
            If pTipoDocumentoBus <> "" Then
                Sql &= String.Format(" AND M.tb_tipodocumento={0} ", CStrSQL(pTipoDocumentoBus))
            End If

            Sql &= " ORDER By tb_codmodello"

            GetModelliSQL = Sql

        Catch ex As Exception
            ' A failure yields an empty string rather than an exception, and GetModelliDati passes
            ' that string on to OpenRecordset.
            GetModelliSQL = ""
        End Try

    End Function

    ''' <summary>
    ''' Returns the code of the supplier's default model (link flagged 'S') for the document type,
    ''' with both model and link valid today, and sets regauto from the model. Errors are rethrown
    ''' as NTSException instead of being reported in a string.
    ''' </summary>
    Public Overridable Function GetModelloDefault(ByVal codditt As String, ByVal codconto As Integer, ByVal pTipoDocumentoBus As String, ByRef regauto As String) As Integer
        Dim Sql As String = ""
        Dim dsMODFORN As DataSet
        Dim iRet As Integer = 0  'default
        regauto = "N"
        Try

            Sql = String.Format("SELECT mf_codmodello, tb_regauto FROM HHNTSPJ_FEPA_ModelliRegistrazione M " & _
                                "INNER JOIN HHNTSPJ_FEPA_ModelliFornitori F ON (M.codditt=F.codditt AND M.tb_codmodello=F.mf_codmodello) " & _
                                " WHERE M.codditt={0} AND mf_codconto={1} AND mf_default='S'" &
                                " AND M.tb_tipodocumento={2} " & _
                                "  AND {3} between M.tb_dtinival AND M.tb_dtfinval  " & _
                                "  AND {3} between F.mf_dtinival AND F.mf_dtfinval ",
                                CStrSQL(codditt), codconto, CStrSQL(pTipoDocumentoBus), "getdate()")

            dsMODFORN = OpenRecordset(Sql, DBTIPO.DBAZI, "MODFORN", Nothing)

            ' Only the first row counts. A Nothing result or an empty table keeps the defaults 0
            ' and 'N'.
            If dsMODFORN IsNot Nothing AndAlso dsMODFORN.Tables("MODFORN").Rows.Count > 0 Then
                iRet = NTSCInt(dsMODFORN.Tables("MODFORN").Rows(0)("mf_codmodello"))
                regauto = NTSCStr(dsMODFORN.Tables("MODFORN").Rows(0)("tb_regauto"))
            End If

            GetModelloDefault = iRet
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function


    ''' <summary>
    ''' bLegata is True when the first invoice matching the case-sensitive name and idSdi has
    ''' ie_numreg above zero. It is False when no invoice matches. The query has no company
    ''' condition. The method returns False only when an exception was handed to GestErr.
    ''' </summary>
    Public Overridable Function IsFatturaLegataInBusiness(ByVal nomeFattura As String, ByVal idSdi As String, ByRef bLegata As Boolean) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing

        Try

            Sql = "SELECT ie_numreg FROM HHNTSPJ_FEPA_Fatture" & _
                  " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                   " AND ie_id_sdi=" & CStrSQL(idSdi)

            dt = OpenRecordset(Sql)
            If dt.Rows.Count > 0 Then
                ' Reads column 0 of the first matching row only.
                bLegata = NTSCInt(dt.Rows(0)(0)) > 0
            Else
                bLegata = False
            End If

            bRet = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Reads the lotto row for idSdi on the caller's connection.
    ''' </summary>
    Public Overridable Function GetDatiLotto(ByRef dbConn As DbConnection, ByVal idSdi As String, ByRef dtLotto As DataTable, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "SELECT lo_nome_fattura, lo_idSdi, lo_versTracciato, lo_file_name, lo_accettatoDaSdi" & _
                  " FROM HHNTSPJ_FEPA_Lotti" & _
                  " WHERE lo_idSdi=" & CStrSQL(idSdi)

            dtLotto = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)

            ' An empty result is reported as failure, so after a True result callers such as
            ' AnnullaEsitoInviato can read dtLotto.Rows(0).
            If dtLotto.Rows.Count = 0 Then
                strErrore = "Lotto con idSdi: " & idSdi & " non trovato"
                Return False
            End If

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Appends one row to HHNTSPJ_FE_Log. Every value, lg_data included, is written as text through
    ''' CStrSQL, so the caller must format the date itself.
    ''' </summary>
    Public Overridable Function ScriviLogFEImportMassivo(ByVal lg_tipo As String, ByVal lg_descrizione_operazione As String, ByVal lg_data As String, ByVal lg_utente As String, ByVal lg_ditta As String, ByVal lg_azienda As String, ByVal lg_FileElaborato As String, ByVal lg_EsitoElaborato As String, ByVal lg_descrizione As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean = False
        Dim strSql As String = ""

        Try
            strSql = " INSERT INTO [HHNTSPJ_FE_Log]" & _
                            "([lg_tipo]," & _
                            " [lg_descrizione_operazione]," & _
                            " [lg_data]," & _
                            " [lg_utente]," & _
                            " [lg_ditta]," & _
                            " [lg_azienda]," & _
                            " [lg_FileElaborato]," & _
                            " [lg_EsitoElaborato] ," & _
                            "[lg_descrizione])" & _
                            "     VALUES (" & _
                            CStrSQL(lg_tipo) & "," & _
                            CStrSQL(lg_descrizione_operazione) & "," & _
                            CStrSQL(lg_data) & "," & _
                            CStrSQL(lg_utente) & "," & _
                            CStrSQL(lg_ditta) & "," & _
                            CStrSQL(lg_azienda) & "," & _
                            CStrSQL(lg_FileElaborato) & "," & _
                            CStrSQL(lg_EsitoElaborato) & "," & _
                            CStrSQL(lg_descrizione) & _
                            ")"
            Execute(strSql)
            bRet = True
        Catch ex As Exception
            strErrore = ex.ToString()
            bRet = False
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Stores a lotto in two steps inside one transaction. The INSERT writes the metadata, then a
    ''' parameterised UPDATE sets lo_fatt_firm to the byte stream on the row just inserted, matched
    ''' by case-sensitive name and idSdi. The insert must come first, because the update changes
    ''' nothing without the row. Any failure rolls back both steps.
    ''' </summary>
    Public Overridable Function ScriviLottoImportato(ByVal nomeFattura As String, ByVal idSdi As String, ByVal streamFatturaFirmata As Byte(), ByVal fileName As String, ByVal idProvider As String, ByVal idDocProvider As String, ByVal versioneTracciato As String, ByRef msgErrore As String) As Boolean
        Dim bRet As Boolean
        Dim strSql As String = ""
        Dim dbConn As DbConnection = Nothing

        Try
            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)

            strSql = "INSERT INTO HHNTSPJ_FEPA_Lotti" & _
                            " (lo_nome_fattura, lo_idSdi, lo_versTracciato, lo_file_name, lo_id_provider, lo_id_doc_provider)" & _
                            " VALUES (" & CStrSQL(nomeFattura) & "," & CStrSQL(idSdi) & "," & CStrSQL(versioneTracciato) & "," & CStrSQL(fileName) & "," & CStrSQL(idProvider) & "," & CStrSQL(idDocProvider) & ")"
            Execute(strSql, DBTIPO.DBAZI, dbConn)

            Dim cmd As New System.Data.SqlClient.SqlCommand("UPDATE HHNTSPJ_FEPA_Lotti" & _
                                                        " SET lo_fatt_firm=@lo_fatt_firm" & _
                                                        " WHERE lo_nome_fattura=@lo_nome_fattura COLLATE SQL_Latin1_General_CP1_CS_AS AND lo_idSdi=@lo_idSdi", dbConn)

            ' ADO.NET refuses to run a SqlCommand on a connection with a pending local transaction
            ' unless the command carries it, so the command takes traDb.
            cmd.Transaction = traDb

            ' The byte array travels as a VarBinary parameter instead of being written into the
            ' SQL text.
            cmd.Parameters.Add("@lo_fatt_firm", SqlDbType.VarBinary).Value = streamFatturaFirmata
            cmd.Parameters.Add("@lo_nome_fattura", SqlDbType.VarChar).Value = nomeFattura
            cmd.Parameters.Add("@lo_idSdi", SqlDbType.VarChar).Value = idSdi

            cmd.ExecuteNonQuery()

            ' Commits the insert and the update together.
            ChiudiTrans()
            bRet = True

        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()
            msgErrore = ex.ToString()
            bRet = False
        End Try

        Return bRet
    End Function
    ''' <summary>
    ''' Undoes a lotto import for a company in one transaction.
    ''' </summary>
    Public Overridable Function AnnullaImportLotto(ByVal codditt As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dbConn As DbConnection = Nothing

        Try
            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)

            Sql = "DELETE N FROM HHNTSPJ_FEPA_Notifiche N JOIN HHNTSPJ_FEPA_Fatture I ON N.fnp_nome_fattura = I.ie_nome_fattura COLLATE SQL_Latin1_General_CP1_CS_AS" & _
                    " WHERE I.ie_id_sdi=" & CStrSQL(idSdi) & _
                    " AND I.codditt=" & CStrSQL(codditt)
            ' Notifications are deleted first because they are found by joining on name, with
            ' case-sensitive collation, to the invoice rows of this idSdi and company, which the
            ' next DELETE removes.
            Execute(Sql, DBTIPO.DBAZI, dbConn)

            Sql = "DELETE HHNTSPJ_FEPA_Fatture" & _
                   " WHERE ie_id_sdi=" & CStrSQL(idSdi) & _
                   " AND codditt=" & CStrSQL(codditt)
            Execute(Sql, DBTIPO.DBAZI, dbConn)

            Sql = "DELETE HHNTSPJ_FEPA_Lotti" & _
                   " WHERE lo_idSdi=" & CStrSQL(idSdi)
            ' The lotto row goes last and is matched by idSdi only, with no company condition.
            Execute(Sql, DBTIPO.DBAZI, dbConn)

            ChiudiTrans()
            bRet = True

        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    <Obsolete>
    Public Overridable Function ScriviFatturaElettrImportata(ByVal codditt As String, ByVal nomeFattura As String, ByVal nomeLottoRif As String, ByVal idSdi As String, ByVal numFatt_perLotto As String, ByVal annoFatt_perLotto As Integer, ByVal posizFatt_perLotto As Integer, ByVal codFisc As String, ByVal partIva As String, ByVal ragSoc As String, ByVal nome As String, ByVal cognome As String, ByVal contoBus As Integer, ByVal tipoDoc As String, ByVal tipoDocBus As String, ByVal numDoc As String, ByVal numDocBus As Integer, ByVal serieBus As String, ByVal dataDoc As Date, ByVal numPar As String, ByVal numParBus As Integer, ByVal serieParBus As String, ByVal dataPar As Date, ByVal totale As Decimal, ByVal dataScarico As Date, ByVal stato As String, ByVal flagAccettatoDaSdi As String, ByVal fileName As String, ByVal versioneTracciato As String, ByVal note As String, ByVal idProvider As String, ByVal idDocProvider As String, ByVal annoProtocollo As Integer, ByVal progrProtocollo As Integer, ByVal notifica As ZalvoLia.DatiNotificheSdi, ByVal numAllegati As Integer, ByVal idDatiGenerali As Integer, ByVal esenzioneN6 As Boolean, ByRef msgErrore As String) As Boolean
        ' Older overload. It forwards with intCodModello 0, so the invoice is stored with no model
        ' and with ie_modelloautomatico 'N'.
        Return ScriviFatturaElettrImportata(codditt, nomeFattura, nomeLottoRif, idSdi, numFatt_perLotto, annoFatt_perLotto, posizFatt_perLotto, codFisc, partIva, ragSoc, nome, cognome, contoBus, tipoDoc, tipoDocBus, numDoc, numDocBus, serieBus, dataDoc, numPar, numParBus, serieParBus, dataPar, totale, dataScarico, stato, flagAccettatoDaSdi, fileName, versioneTracciato, note, idProvider, idDocProvider, annoProtocollo, progrProtocollo, notifica, numAllegati, idDatiGenerali, esenzioneN6, 0, msgErrore)
    End Function

    ''' <summary>
    ''' Inserts one received invoice and its first notification in a single transaction, so a failed
    ''' notification also removes the invoice row. The notification is skipped when idProvider is
    ''' 'MAN' or notifica is Nothing. Optional text goes through CStrSQL_Pers and dates through
    ''' CDataSQL_Pers, which turn blanks and the default date into SQL null. ie_modelloautomatico is
    ''' 'S' exactly when intCodModello is non-zero, and ie_esenzioneN6 is written as 1 or 0.
    ''' </summary>
    Public Overridable Function ScriviFatturaElettrImportata(ByVal codditt As String, ByVal nomeFattura As String, ByVal nomeLottoRif As String, ByVal idSdi As String, ByVal numFatt_perLotto As String, ByVal annoFatt_perLotto As Integer, ByVal posizFatt_perLotto As Integer, ByVal codFisc As String, ByVal partIva As String, ByVal ragSoc As String, ByVal nome As String, ByVal cognome As String, ByVal contoBus As Integer, ByVal tipoDoc As String, ByVal tipoDocBus As String, ByVal numDoc As String, ByVal numDocBus As Integer, ByVal serieBus As String, ByVal dataDoc As Date, ByVal numPar As String, ByVal numParBus As Integer, ByVal serieParBus As String, ByVal dataPar As Date, ByVal totale As Decimal, ByVal dataScarico As Date, ByVal stato As String, ByVal flagAccettatoDaSdi As String, ByVal fileName As String, ByVal versioneTracciato As String, ByVal note As String, ByVal idProvider As String, ByVal idDocProvider As String, ByVal annoProtocollo As Integer, ByVal progrProtocollo As Integer, ByVal notifica As ZalvoLia.DatiNotificheSdi, ByVal numAllegati As Integer, ByVal idDatiGenerali As Integer, ByVal esenzioneN6 As Boolean, ByVal intCodModello As Integer, ByRef msgErrore As String) As Boolean
        Dim bRet As Boolean
        Dim strSql As String = ""
        Dim dbConn As DbConnection = Nothing
        Dim strXml As String = ""

        Try
            ' forzo il fatto che il server non tratta le stringhe vuote
            If serieBus.Trim = "" Then serieBus = " "
            If serieParBus.Trim = "" Then serieParBus = " "

            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)

            strSql = "INSERT INTO HHNTSPJ_FEPA_Fatture" & _
                            " (ie_nome_fattura, ie_lotto_numFatt, ie_lotto_annoFatt, ie_lotto_posizFatt, codditt, ie_id_sdi, ie_codfisc, ie_piva, ie_ragSoc, ie_nome, ie_cognome, ie_contoBus, ie_tipoDoc, ie_tipoDocBus, ie_numDoc, ie_numDocBus, ie_serieBus, ie_dataDoc, ie_numPar, ie_numParBus, ie_serieParBus, ie_dataPar, ie_totale, ie_dataScarico, ie_stato, ie_accettatoDaSdi, ie_file_name, ie_versTracciato, ie_note," & _
                            " ie_id_provider, ie_id_doc_provider, ie_anno_protocollo, ie_progr_protocollo, ie_nome_lotto_rif, ie_numAllegati, ie_Id_DatiGenerali, ie_esenzioneN6, ie_codmodellocontabile, ie_modelloautomatico)" & _
                            " VALUES (" & CStrSQL(nomeFattura) & "," & CStrSQL(numFatt_perLotto) & "," & annoFatt_perLotto & "," & posizFatt_perLotto & "," & CStrSQL(codditt) & "," & CStrSQL(idSdi) & "," & CStrSQL_Pers(codFisc) & "," & CStrSQL_Pers(partIva) & "," & CStrSQL_Pers(ragSoc) & "," & CStrSQL_Pers(nome) & "," & CStrSQL_Pers(cognome) & "," & contoBus & "," & CStrSQL_Pers(tipoDoc) & "," & CStrSQL_Pers(tipoDocBus) & "," & CStrSQL_Pers(numDoc) & "," & numDocBus & "," & CStrSQL(serieBus) & "," & CDataSQL_Pers(dataDoc) & "," & CStrSQL_Pers(numPar) & "," & numParBus & "," & CStrSQL_Pers(serieParBus) & "," & CDataSQL_Pers(dataPar) & "," & CDblSQL(totale) & "," & CDataOraSQL(dataScarico) & "," & CStrSQL(stato) & "," & CStrSQL(flagAccettatoDaSdi) & "," & CStrSQL(fileName) & "," & CStrSQL(versioneTracciato) & "," & CStrSQL_Pers(note) & "," & CStrSQL(idProvider) & "," & CStrSQL(idDocProvider) & "," & annoProtocollo & "," & progrProtocollo & "," & CStrSQL_Pers(nomeLottoRif) & "," & numAllegati & "," & idDatiGenerali & "," & IIf(esenzioneN6, "1", "0").ToString & ", " & intCodModello & ", " & CStrSQL(IIf(intCodModello = 0, "N", "S")) & ")"
            Execute(strSql, DBTIPO.DBAZI, dbConn)

            If idProvider <> "MAN" AndAlso notifica IsNot Nothing Then
                ' Salvo notifica
                If IO.File.Exists(notifica.pathFileXml) Then
                    ' The XML is read only if the file exists; otherwise an empty string is
                    ' stored. XmlResolver Nothing stops the loader from fetching external
                    ' resources such as DTDs.
                    Dim xDoc As New XmlDocument()
                    xDoc.XmlResolver = Nothing
                    xDoc.Load(notifica.pathFileXml)
                    strXml = xDoc.OuterXml
                End If
                ' SalvaNotificaPassiva runs on this connection and refuses a notification that is
                ' already stored. Its failure rolls back the whole insert and returns False with
                ' its message.
                If Not SalvaNotificaPassiva(dbConn, True, nomeFattura, idSdi, NTSCDate(notifica.dataArrivoMail),
                                           strXml, 0, "", NTSCInt(notifica.tipo),
                                           "", NTSCStr(notifica.descrizione), NTSCStr(notifica.uniqueMessageId_EmailNotifica), msgErrore) Then
                    AnnullaTrans()
                    Return False
                End If
            End If

            ' Commits the invoice and its notification together.
            ChiudiTrans()
            bRet = True

        Catch ex As Exception
            ' Rolls back only if a transaction is open, since ApriDB or ApriTrans may be the step
            ' that failed.
            If IsInTrans() Then AnnullaTrans()
            msgErrore = ex.ToString()
            bRet = False
        End Try

        Return bRet
    End Function


    ''' <summary>
    ''' Inserts one notification row after a duplicate check. fnp_tipo is 'S' for SDI notifications
    ''' and 'P' for PEC ones, and both type columns are written as given. The method neither begins
    ''' nor ends a transaction, so the caller commits or rolls back.
    ''' </summary>
    Public Overridable Function SalvaNotificaPassiva(ByRef dbConn As DbConnection, ByVal bNotificaSdi As Boolean, ByVal nomeFattura As String, ByVal idSdi As String, ByVal dataArrivo As Date, ByVal strXml As String, ByVal tipoNotificaPec As Integer, ByVal oggettoNotificaPec As String, ByVal tipoNotificaSdi As Integer, ByVal strErroriNotifica As String, ByVal descrizione As String, ByVal uniqueMessageId_EmailNotifica As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim strSql As String = ""
        Dim bGiaImportata As Boolean = False

        Try

            ' If the check itself fails, the method returns False with the check's message in
            ' strErrore.
            If Not VerificaNotificaPassivaGiaImportata(dbConn, bNotificaSdi, nomeFattura, idSdi, NTSCInt(IIf(bNotificaSdi, tipoNotificaSdi, tipoNotificaPec)), uniqueMessageId_EmailNotifica, bGiaImportata, strErrore) Then
                Return False
            End If

            ' A duplicate is reported here as an error. TrattaNotificaPassiva runs its own
            ' duplicate query beforehand and treats a duplicate as success.
            If bGiaImportata Then
                strErrore = "Notifica già importata"
                Return False
            End If

            strSql = "INSERT INTO HHNTSPJ_FEPA_Notifiche" & _
                            " (fnp_nome_fattura, fnp_idSdi, fnp_tipo, fnp_dataArrivoMail, fnp_xml, fnp_tipoPec, fnp_oggetto," & _
                            " fnp_tipoSDI, fnp_errori, fnp_descrizione, fnp_uIdNotifica)" & _
                            " VALUES (" & CStrSQL(nomeFattura) & "," & CStrSQL(idSdi) & "," & CStrSQL(IIf(bNotificaSdi, "S", "P").ToString) & "," & _
                             CDataOraSQL(dataArrivo) & "," & _
                             CStrSQL_Pers(strXml) & "," & _
                             tipoNotificaPec & "," & CStrSQL_Pers(oggettoNotificaPec) & "," & _
                             tipoNotificaSdi & "," & CStrSQL_Pers(NTSCStr(strErroriNotifica)) & "," & CStrSQL_Pers(NTSCStr(descrizione)) & "," & _
                             CStrSQL(uniqueMessageId_EmailNotifica) & _
                            ")"
            ' A return value of -1 from Execute is treated as a write failure and reported with
            ' the notification's message id.
            If Execute(strSql, DBTIPO.DBAZI, dbConn) = -1 Then
                strErrore = "Errore in scrittura nel db della notifica passiva con id messaggio = " & uniqueMessageId_EmailNotifica
                Return False
            End If

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Counts notifications with the same kind ('S' or 'P'), invoice name, idSdi, fnp_tipoSDI and
    ''' message id. The method returns False only on an exception, with bGiaImportata left False.
    ''' </summary>
    Public Overridable Function VerificaNotificaPassivaGiaImportata(ByRef dbConn As DbConnection, ByVal bNotificaSdi As Boolean, ByVal nomeFattura As String, ByVal idSdi As String, ByVal tipo As Integer, ByVal uniqueMessageId_EmailNotifica As String, ByRef bGiaImportata As Boolean, ByRef strMsg As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing

        Try
            bGiaImportata = False

            Sql = "SELECT COUNT(*) FROM HHNTSPJ_FEPA_Notifiche WHERE fnp_tipo=" & _
                  CStrSQL(IIf(bNotificaSdi, "S", "P").ToString) & _
                  " AND fnp_nome_fattura=" & CStrSQL(nomeFattura) & _
                  " AND fnp_idSdi=" & CStrSQL(idSdi) & _
                  " AND fnp_tipoSDI=" & tipo & _
                  " AND fnp_uIdNotifica=" & CStrSQL(uniqueMessageId_EmailNotifica)
            dt = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)
            ' COUNT always returns one row, so Rows(0) is present.
            bGiaImportata = NTSCInt(dt.Rows(0)(0)) > 0
            bRet = True

        Catch ex As Exception
            strMsg = ex.ToString
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Runs the stored procedure SP_HHNTSPJ_FE_PASSIVE_aggiorna_Pers for one invoice, passing the
    ''' name as a parameter of size 100 and idSdi as a parameter of size 12. On an exception, an
    ''' open connection is closed and the method returns False with the exception text.
    ''' </summary>
    Public Overridable Function CallSpPer(ByVal nomeFattura As String, ByVal idSdi As String, ByRef strError As String) As Boolean
        Dim factory As DbProviderFactory = Nothing
        Dim cmd As DbCommand
        Dim dbConn As DbConnection = Nothing

        Try
            factory = GetFactory(DBTIPO.DBAZI)
            dbConn = ApriDB(DBTIPO.DBAZI)

            cmd = factory.CreateCommand()

            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "SP_HHNTSPJ_FE_PASSIVE_aggiorna_Pers"
            cmd.Parameters.Add(CreateParam(factory, "@ie_nome_fattura", DbType.String, 100, NTSCStr(nomeFattura)))
            cmd.Parameters.Add(CreateParam(factory, "@ie_id_sdi", DbType.String, 12, NTSCStr(idSdi)))

            ExecuteSP(cmd, DBTIPO.DBAZI, dbConn)
            Return True

        Catch ex As Exception
            If dbConn.State = ConnectionState.Open Then
                dbConn.Close()
            End If
            strError = ex.ToString
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the stato contabile choices for a user. Every query adds a synthetic row 0 '(da
    ''' assegnare)' with order -10000, which sorts it first. When bMostraTutti ends up True, the
    ''' full list is replaced by the user's own states. That happens when the company has visibility
    ''' rows and the user has no -1 row.
    ''' </summary>
    Public Overridable Function GetStatiContabiliDisponibili(ByVal codditt As String, ByVal utente As String, ByRef bElementiPresenti As Boolean, ByRef dtStatiContabili As DataTable, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dbConn As DbConnection = Nothing

        Try

            'apro connessione
            dbConn = ApriDB(DBTIPO.DBAZI)

            Sql = "SELECT tb_IdStatoContabile as cod, tb_Descrizione as val, tb_FatturaRegistrabile, tb_OrdineVisualizzazione, ISNULL(tb_backcolor,0) tb_backcolor FROM HHNTSPJ_FE_StatoContabile UNION SELECT 0 cod, '(da assegnare)' val, 'S' tb_FatturaRegistrabile, -10000 tb_OrdineVisualizzazione, 0 tb_backcolor ORDER BY tb_OrdineVisualizzazione, cod "
            dtStatiContabili = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)

            If dtStatiContabili.Rows.Count = 0 Then
                'se non ci sono elementi esco
                bElementiPresenti = False
                Return True
            End If
            bElementiPresenti = True

            Dim bMostraTutti As Boolean = True
            ' Any row for the company, whatever its user, turns visibility on for that company.
            Sql = "Select * From [HHNTSPJ_FE_StatiContabili_Visibilita] Where ditta =" & CStrSQL(codditt)
            Dim dtStatiContabiliVis As DataTable = OpenRecordset(Sql, DBTIPO.DBAZI, Nothing)

            'se non c'è nessun record la visibilita per ditta non è attivata e restano tutti gli stati
            If (dtStatiContabiliVis.Rows.Count = 0) Then
                ' The company has no visibility rows, so the full list loaded above stays.
                bMostraTutti = False
            Else
                'la visibilita è attivata: verifico se l'utente ha un record con Id_StatoContabile = -1 (controller)
                Sql = "Select * From [HHNTSPJ_FE_StatiContabili_Visibilita] Where ditta =" & CStrSQL(codditt) & "  and utente=" & CStrSQL(utente) & " and Id_StatoContabile=-1"
                dtStatiContabiliVis = OpenRecordset(Sql, DBTIPO.DBAZI, Nothing)
                If (dtStatiContabiliVis.Rows.Count > 0) Then
                    ' A -1 row gives the user every state, so the full list also stays.
                    bMostraTutti = False
                End If
            End If

            If bMostraTutti Then
                'Estraggo gli stati visibili per ditta e utente
                Sql = "SELECT distinct  tb_IdStatoContabile AS cod, tb_Descrizione as val, tb_FatturaRegistrabile, tb_OrdineVisualizzazione, ISNULL(tb_backcolor,0) tb_backcolor " & _
                        " FROM  HHNTSPJ_FE_StatiContabili_Visibilita INNER Join " & _
                                "             HHNTSPJ_FE_StatoContabile   On HHNTSPJ_FE_StatiContabili_Visibilita.Id_StatoContabile = HHNTSPJ_FE_StatoContabile.tb_IdStatoContabile " & _
                        " Where (HHNTSPJ_FE_StatiContabili_Visibilita.ditta = " & CStrSQL(codditt) & ") AND (HHNTSPJ_FE_StatiContabili_Visibilita.utente = " & CStrSQL(utente) & ")" & _
                        " UNION SELECT 0 cod, '(da assegnare)' val, 'S' tb_FatturaRegistrabile, -10000 tb_OrdineVisualizzazione, 0 tb_backcolor ORDER BY tb_OrdineVisualizzazione, cod "
                ' Example: a user with rows for states 2 and 5 gets 0, 2 and 5. A user with no
                ' rows gets only the 0 entry.
                dtStatiContabili = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)
            End If

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet

    End Function

    Public Overridable Function UpdateRigaImport(ByRef drRow As DataRow) As Boolean

        ' Same as the two-argument form with isLegata False, which writes all editable fields.
        Return UpdateRigaImport(drRow, False)

    End Function

    ''' <summary>
    ''' Writes an edited grid row back, matched by case-sensitive name, idSdi and company. With
    ''' isLegata, only ie_noteManuali changes. Exceptions go to GestErr, and the method then returns
    ''' False.
    ''' </summary>
    Public Overridable Function UpdateRigaImport(ByRef drRow As DataRow, ByVal isLegata As Boolean) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            If isLegata Then

                Sql = "UPDATE HHNTSPJ_FEPA_Fatture" & _
                                                                " SET ie_noteManuali=" & CStrSQL_Pers(NTSCStr(drRow("ie_noteManuali"))) & _
                                    " WHERE ie_nome_fattura=" & CStrSQL(drRow("ie_nome_fattura")) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                                                                " AND ie_id_sdi=" & CStrSQL(drRow("ie_id_sdi")) & _
                                                                " AND codditt=" & CStrSQL(drRow("codditt"))

            Else


                ' A non-positive stato contabile or model code, and a blank operator, become SQL
                ' null. Protocol year and number are sent as strings through CStrSQL. ie_dataPar
                ' goes through CDataSQL_Pers, so the default date is stored as null.
                Sql = "UPDATE HHNTSPJ_FEPA_Fatture" & _
                                                                " SET ie_contoBus=" & NTSCInt(drRow("ie_contoBus")) & _
                                                                    ",ie_tipoDocBus=" & CStrSQL_Pers(NTSCStr(drRow("ie_tipoDocBus"))) & _
                                                                    ",ie_numDocBus=" & NTSCInt(drRow("ie_numDocBus")) & _
                                                                    ",ie_serieBus=" & CStrSQL_Pers(NTSCStr(drRow("ie_serieBus"))) & _
                                                                    ",ie_numParBus=" & NTSCInt(drRow("ie_numParBus")) & _
                                                                    ",ie_serieParBus=" & CStrSQL_Pers(NTSCStr(drRow("ie_serieParBus"))) & _
                                                                    ",ie_dataPar=" & CDataSQL_Pers(NTSCDate(drRow("ie_dataPar"))) & _
                                                                    ",ie_motivo_rif=" & CStrSQL_Pers(NTSCStr(drRow("ie_motivo_rif"))) & _
                                                                    ",ie_legataMano=" & CStrSQL_Pers(NTSCStr(drRow("ie_legataMano"))) & _
                                                                    ",ie_noteManuali=" & CStrSQL_Pers(NTSCStr(drRow("ie_noteManuali"))) & _
                                                                    ",ie_stato=" & CStrSQL(NTSCStr(drRow("ie_stato"))) & _
                                                                    ",ie_anno_protocollo=" & CStrSQL(NTSCStr(drRow("ie_anno_protocollo"))) & _
                                                                    ",ie_progr_protocollo=" & CStrSQL(NTSCStr(drRow("ie_progr_protocollo"))) & _
                                                                    ", ie_datreg=" & CDataSQL(NTSCDate(drRow("ie_datreg"))) & _
                                                                    ",ie_numreg=" & NTSCInt(drRow("ie_numreg")) & _
                                                                    ", ie_statoContabile=" & IIf(NTSCInt(drRow("ie_statocontabile")) > 0, NTSCInt(drRow("ie_statocontabile")).ToString, "Null").ToString & _
                                                                    ", ie_operatoreAssegnato=" & IIf(NTSCStr(drRow("ie_operatoreAssegnato")) <> "", CStrSQL(NTSCStr(drRow("ie_operatoreAssegnato"))), "Null").ToString & _
                                                                    ", ie_codModelloContabile=" & IIf(NTSCInt(drRow("ie_codModelloContabile")) > 0, NTSCInt(drRow("ie_codModelloContabile")).ToString, "Null").ToString & _
                                                                    ", ie_modelloAutomatico=" & CStrSQL(drRow("ie_modelloAutomatico")) & _
                                                                    ", ie_docStampato=" & CStrSQL(drRow("ie_docStampato")) & _
                                                                " WHERE ie_nome_fattura=" & CStrSQL(drRow("ie_nome_fattura")) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                                                                " AND ie_id_sdi=" & CStrSQL(drRow("ie_id_sdi")) & _
                                                                " AND codditt=" & CStrSQL(drRow("codditt"))
            End If 'end if isLegata

            Execute(Sql)
            bRet = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        Return bRet
    End Function


    ''' <summary>
    ''' Updates only the reason, notes, stato contabile and operator of a registered invoice, with
    ''' the same null rules as UpdateRigaImport. The name match here has no COLLATE clause, so it
    ''' follows the column's own collation.
    ''' </summary>
    Public Overridable Function UpdateRigaRegistrata(ByRef drRow As DataRow) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try


            Sql = "UPDATE HHNTSPJ_FEPA_Fatture" & _
                  " SET ie_motivo_rif=" & CStrSQL_Pers(NTSCStr(drRow("ie_motivo_rif"))) & _
                      ",ie_noteManuali=" & CStrSQL_Pers(NTSCStr(drRow("ie_noteManuali"))) & _
                      ",ie_statoContabile=" & IIf(NTSCInt(drRow("ie_statocontabile")) > 0, NTSCInt(drRow("ie_statocontabile")).ToString, "Null").ToString & _
                      ", ie_operatoreAssegnato=" & IIf(NTSCStr(drRow("ie_operatoreAssegnato")) <> "", CStrSQL(NTSCStr(drRow("ie_operatoreAssegnato"))), "Null").ToString & _
                      " WHERE ie_nome_fattura=" & CStrSQL(drRow("ie_nome_fattura")) & _
                      " AND ie_id_sdi=" & CStrSQL(drRow("ie_id_sdi")) & _
                      " AND codditt=" & CStrSQL(drRow("codditt"))
            Execute(Sql)
            bRet = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' An invoice counts as definitive when ie_accettatoDaSdi or ie_notificaInviata is 'S', in any
    ''' letter case, and stato returns its ie_stato. A missing invoice still returns True, with
    ''' False and an empty stato. Only an exception returns False.
    ''' </summary>
    Public Overridable Function IsStatoFatturaDefinitivo(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef bStatoFatturaDefinitivo As Boolean, ByRef stato As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing

        Try
            bStatoFatturaDefinitivo = False
            stato = ""

            Sql = "SELECT ie_accettatoDaSdi, ie_notificaInviata, ie_stato FROM HHNTSPJ_FEPA_Fatture" & _
                  " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                   " AND ie_id_sdi=" & CStrSQL(idSdi) & _
                   " AND codditt=" & CStrSQL(codditt)

            dt = OpenRecordset(Sql, DBTIPO.DBAZI)
            If dt.Rows.Count > 0 Then
                'se ha valorizzato il flag accettato da sdi
                'O
                'se la notifica è già stata inviata vuol dire che è definitiva 
                bStatoFatturaDefinitivo = NTSCStr(dt.Rows(0)("ie_accettatoDaSdi")).ToUpper = "S" Or NTSCStr(dt.Rows(0)("ie_notificaInviata")).ToUpper = "S"
                stato = NTSCStr(dt.Rows(0)("ie_stato"))
            End If
            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Checks the invoice table for the company first, then the lotto table; the first hit sets
    ''' bImportata and a message. The result is True on every path without an exception, so callers
    ''' must read bImportata.
    ''' </summary>
    Public Overridable Function VerificaGiaImportata(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef bImportata As Boolean, ByRef strMsg As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try
            bImportata = False

            Sql = "SELECT COUNT(1) FROM HHNTSPJ_FEPA_Fatture" & _
                  " WHERE codditt=" & CStrSQL(codditt) & _
                  " AND ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                  " AND ie_id_sdi=" & CStrSQL(idSdi)
            ' COUNT(1) always returns one row, and a positive count ends the check at this table.
            If NTSCInt(OpenRecordset(Sql, DBTIPO.DBAZI).Rows(0)(0)) > 0 Then
                bImportata = True
                strMsg = "Fattura già importata"
                bRet = True
                Return bRet
            End If

            ' The lotto check has no company condition.
            Sql = "SELECT COUNT(1) FROM HHNTSPJ_FEPA_Lotti" & _
                  " WHERE lo_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                  " AND lo_idSdi=" & CStrSQL(idSdi)
            If NTSCInt(OpenRecordset(Sql, DBTIPO.DBAZI).Rows(0)(0)) > 0 Then
                bImportata = True
                strMsg = "E' un lotto ed è stato già importato"
                bRet = True
                Return bRet
            End If

            bRet = True

        Catch ex As Exception
            strMsg = ex.ToString
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Applies one incoming notification. n must be a DatiNotificaPec when tipo is Pec and a
    ''' DatiNotificheSdi when tipo is Sdi. Each branch finds its target, returns True without
    ''' changes when the notification was already handled, and writes inside its own transaction.
    ''' The Finally block deletes the notification's xml and eml files on every exit, duplicates and
    ''' failures included. After the call, the content survives only in a stored fnp_xml.
    ''' </summary>
    Public Overridable Function TrattaNotificaPassiva(ByVal tipo As ZalvoLia.GestorePEC.TipoNotifica, ByVal n As Object, ByRef msgErrore As String) As Boolean
        Dim bRet As Boolean
        Dim nPec As ZalvoLia.DatiNotificaPec = Nothing
        Dim nSdi As ZalvoLia.DatiNotificheSdi = Nothing
        Dim nomeFattura As String = "", idSdi As String = ""
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing
        Dim strXmlNotifica As String = ""
        Dim strErrori As String = ""
        Dim dbConn As DbConnection = Nothing
        Dim numLottoFattRif As String = ""
        Dim annoLottoFattRif As Integer = 0, posLottoFattRif As Integer = 0
        Dim bNotificaRiferitaALotto As Boolean = False

        Try

            msgErrore = ""

            If tipo = TipoNotifica.Pec Then
                nPec = CType(n, ZalvoLia.DatiNotificaPec)

                ' cerco la fattura corrispondente
                Sql = "SELECT ie_nome_fattura AS Nome, ie_id_sdi AS IdSdi FROM HHNTSPJ_FEPA_Fatture WHERE ie_uMsgIdPec=" & _
                       CStrSQL(nPec.uniqueMessageId_EmailFattura)
                ' The invoice is found through the message id that
                ' SettaNotificaFatturaPassivaInviata stored in ie_uMsgIdPec when the esito was
                ' sent. Exactly one invoice must match.
                dt = OpenRecordset(Sql, DBTIPO.DBAZI)
                If dt.Rows.Count = 0 Then
                    msgErrore = "Non è stata trovata nessuna fattura passiva con id messaggio (della notifica esito) = " & nPec.uniqueMessageId_EmailFattura
                    Return False
                ElseIf dt.Rows.Count > 1 Then
                    msgErrore = "E' stata trovata più di una fattura passiva con id messaggio (della notifica esito) = " & nPec.uniqueMessageId_EmailFattura
                    Return False
                End If

                nomeFattura = NTSCStr(dt.Rows(0)("Nome"))
                idSdi = NTSCStr(dt.Rows(0)("IdSdi"))

                ' verifico che non sia già stata memorizzata la stessa notifica
                Sql = "SELECT COUNT(*) FROM HHNTSPJ_FEPA_Notifiche WHERE fnp_tipo='P' " & _
                      " AND fnp_nome_fattura=" & CStrSQL(nomeFattura) & _
                      " AND fnp_tipoPec=" & CInt(nPec.tipo) & _
                      " AND fnp_uIdNotifica=" & CStrSQL(nPec.uniqueMessageId_EmailNotifica) & _
                      " AND fnp_idSdi=" & CStrSQL(idSdi)
                ' A notification already stored counts as success, so the same mail processed
                ' twice adds no second row.
                dt = OpenRecordset(Sql, DBTIPO.DBAZI)
                If NTSCInt(dt.Rows(0)(0)) > 0 Then
                    Return True
                End If

                ' recupero l'xml della notifica
                If IO.File.Exists(nPec.pathFileXml) Then
                    Dim xDoc As New XmlDocument()
                    xDoc.XmlResolver = Nothing
                    xDoc.Load(nPec.pathFileXml)
                    strXmlNotifica = xDoc.OuterXml
                End If

                ' The connection and transaction open only after the lookups, so duplicates and
                ' missing invoices return before any write.
                dbConn = ApriDB(DBTIPO.DBAZI)
                ApriTrans(dbConn)

                ' memorizzo la notifica pec
                If Not SalvaNotificaPassiva(dbConn, False, nomeFattura, idSdi, NTSCDate(nPec.dataArrivoMail), strXmlNotifica, CInt(nPec.tipo), nPec.oggetto, 0, "", "", nPec.uniqueMessageId_EmailNotifica, msgErrore) Then
                    AnnullaTrans()
                    Return False
                End If

                ' se trovo una notifica di accettazione errori o mancata consegna allora annullo eventuale esito positivo inviato precedentemente
                If nPec.tipo = DatiNotificaPec.TipoAvviso.NON_ACCETTAZIONE Or nPec.tipo = DatiNotificaPec.TipoAvviso.NON_CONSEGNA Then
                    ' AnnullaEsitoInviato resets ie_notificaInviata to 'N' and clears the message
                    ' ids. When its other conditions hold, this makes the invoice eligible again
                    ' for GetFatturePerInviareEsito.
                    If Not AnnullaEsitoInviato(dbConn, nomeFattura, idSdi, msgErrore) Then
                        AnnullaTrans()
                        Return False
                    End If
                End If

                ChiudiTrans()

            ElseIf tipo = TipoNotifica.Sdi Then
                nSdi = CType(n, ZalvoLia.DatiNotificheSdi)

                ' recupero l'xml della notifica
                If IO.File.Exists(nSdi.pathFileXml) Then
                    Dim xDoc As New XmlDocument()
                    xDoc.XmlResolver = Nothing
                    xDoc.Load(nSdi.pathFileXml)
                    strXmlNotifica = xDoc.OuterXml
                End If

                ' preparo gli eventuali errori dello scarto
                If nSdi.errori IsNot Nothing Then
                    For Each e As String In nSdi.errori
                        ' Scarto errors are joined one per line. For example, errors a and b give
                        ' 'a', a CrLf, then 'b', with no leading break.
                        strErrori &= IIf(strErrori = "", "", vbCrLf).ToString & e
                    Next
                End If

                ' For a decorrenza termini, the target may be a whole lotto or a single invoice.
                ' The file name carried by the notification decides which.
                If nSdi.tipo = DatiNotificheSdi.TipoNotifica.DECORRENZA_TERMINI Then
                    ' trattamento decorrenza termini
                    ' recupero i dati della fattura per il lotto
                    nomeFattura = IO.Path.GetFileNameWithoutExtension(nSdi.nomeFileFattura)
                    If IO.Path.GetExtension(nomeFattura).ToLower = ".xml" Then
                        nomeFattura = IO.Path.GetFileNameWithoutExtension(nomeFattura)
                    End If
                    idSdi = nSdi.idSdi
                    ' se riguarda un lotto rintraccio il lotto e devo notificare la decorrenza termini a tutte le fatture del lotto
                    If nSdi.bRiferimentiFattura Then
                        ' Number, year and position identify the invoice inside a lotto when the
                        ' notification carries invoice references.
                        numLottoFattRif = nSdi.numeroRiferimFattura
                        annoLottoFattRif = NTSCInt(nSdi.annoRiferimFattura)
                        posLottoFattRif = NTSCInt(nSdi.posizRiferimFattura)
                    End If

                    ' A lotto row with this name and idSdi means the notification concerns the
                    ' whole lotto.
                    Sql = "SELECT lo_nome_fattura as Nome FROM HHNTSPJ_FEPA_Lotti WHERE lo_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                            " AND lo_idSdi=" & CStrSQL(idSdi)
                    dt = OpenRecordset(Sql, DBTIPO.DBAZI)
                    If dt.Rows.Count > 0 Then
                        nomeFattura = NTSCStr(dt.Rows(0)("Nome"))
                        bNotificaRiferitaALotto = True
                    End If

                    ' In the lotto branch, lo_accettatoDaSdi 'S' marks a decorrenza already
                    ' handled, so a repeat returns True.
                    If bNotificaRiferitaALotto Then
                        ' verifico che non sia già stata salvata la notifica
                        Sql = "SELECT COUNT(*) FROM HHNTSPJ_FEPA_Lotti WHERE lo_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                                " AND lo_idSdi=" & CStrSQL(idSdi) & _
                                " AND lo_accettatoDaSdi='S'"
                        dt = OpenRecordset(Sql, DBTIPO.DBAZI)
                        If NTSCInt(dt.Rows(0).Item(0)) > 0 Then
                            Return True
                        Else
                            ' salvo nel db la situazione del lotto dopo la decorrenza termini
                            dbConn = ApriDB(DBTIPO.DBAZI)
                            ApriTrans(dbConn)

                            ' The lotto's invoices are found by case-sensitive name prefix (LIKE
                            ' name%) and idSdi, skipping those whose esito was already sent. Each
                            ' receives its own copy of the notification, and the same set is then
                            ' marked stato 'A' and accepted.
                            Sql = "SELECT ie_nome_fattura, ie_id_sdi FROM HHNTSPJ_FEPA_Fatture" & _
                                  " WHERE ie_nome_fattura LIKE " & CStrSQL(nomeFattura & "%") & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                                  " AND ie_id_sdi=" & CStrSQL(idSdi) & _
                                  " AND ie_notificaInviata='N'"
                            dt = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)

                            For Each r As DataRow In dt.Rows
                                If Not SalvaNotificaPassiva(dbConn, True, NTSCStr(r("ie_nome_fattura")), NTSCStr(r("ie_id_sdi")), NTSCDate(nSdi.dataArrivoMail),
                                                           strXmlNotifica, 0, "", CInt(nSdi.tipo),
                                                           strErrori, nSdi.descrizione, nSdi.uniqueMessageId_EmailNotifica, msgErrore) Then
                                    AnnullaTrans()
                                    Return False
                                End If
                            Next

                            ' salvo che lo stato della fattura è ora di ok
                            Sql = "UPDATE HHNTSPJ_FEPA_Fatture SET ie_stato='A', ie_accettatoDaSdi='S' WHERE ie_nome_fattura LIKE " & CStrSQL(nomeFattura & "%") & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi) & _
                                  " AND ie_notificaInviata='N'"

                            If Execute(Sql, DBTIPO.DBAZI, dbConn) = -1 Then
                                msgErrore = "Errore in scrittura nel db delle fatture con decorrenza termini per lotto: " & nomeFattura & " - id SDI: " & idSdi
                                AnnullaTrans()
                                Return False
                            End If

                            ' salvo che il flag dell'accettazione da sdi è ora a S
                            Sql = "UPDATE HHNTSPJ_FEPA_Lotti SET lo_accettatoDaSdi='S' WHERE lo_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND lo_idSdi=" & CStrSQL(idSdi)
                            ' Marking the lotto accepted is the last write, and it is what the
                            ' duplicate check looks for on the next run.
                            If Execute(Sql, DBTIPO.DBAZI, dbConn) = -1 Then
                                msgErrore = "Errore in aggiornamento notifica decorrenza trattata per lotto con nome: " & nomeFattura & " - id SDI: " & idSdi
                                AnnullaTrans()
                                Return False
                            End If

                            ChiudiTrans()
                        End If
                    Else
                        ' la decorrenza termini riguarda solo la fattura
                        ' recupero i dati della fattura originale
                        Sql = "SELECT ie_nome_fattura AS Nome FROM HHNTSPJ_FEPA_Fatture "
                        ' Without invoice references the name must match exactly. With them, the
                        ' prefix match is narrowed by lotto number, year and position to a single
                        ' invoice.
                        If Not nSdi.bRiferimentiFattura Then
                            Sql &= "WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                                    " AND ie_id_sdi=" & CStrSQL(idSdi)
                        Else
                            Sql &= "WHERE ie_nome_fattura LIKE " & CStrSQL(nomeFattura & "%") & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                                    " AND ie_id_sdi=" & CStrSQL(idSdi) & _
                                    " AND ie_lotto_numFatt=" & CStrSQL(numLottoFattRif) & _
                                    " AND ie_lotto_annoFatt=" & annoLottoFattRif & _
                                    " AND ie_lotto_posizFatt=" & posLottoFattRif
                        End If
                        dt = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)
                        ' Zero or several matches abort with a message, which includes the lotto
                        ' data when present. Nothing is written.
                        If dt.Rows.Count = 0 Then
                            msgErrore = "Notifica decorrenza termini: non è stata trovata nessuna fattura passiva con nome fattura = " & nSdi.nomeFileFattura & " - id SDI: " & idSdi
                            If numLottoFattRif.Trim <> "" Then
                                msgErrore &= " - [Dati in lotto] numero: " & numLottoFattRif & " - anno: " & annoLottoFattRif & " - posizione: " & posLottoFattRif
                            End If
                            Return False
                        ElseIf dt.Rows.Count > 1 Then
                            msgErrore = "Notifica decorrenza termini: è stata trovata più di una fattura passiva con nome fattura = " & nSdi.nomeFileFattura & " - id SDI: " & idSdi
                            If numLottoFattRif.Trim <> "" Then
                                msgErrore &= " - [Dati in lotto] numero: " & numLottoFattRif & " - anno: " & annoLottoFattRif & " - posizione: " & posLottoFattRif
                            End If
                            Return False
                        End If
                        ' The stored name replaces the one derived from the file, because the
                        ' prefix match can return a longer name.
                        nomeFattura = NTSCStr(dt.Rows(0)("Nome"))

                        ' verifico che non sia già stata salvata la notifica
                        Sql = "SELECT COUNT(*) FROM HHNTSPJ_FEPA_Notifiche WHERE fnp_tipo='S' " & _
                              " AND fnp_nome_fattura=" & CStrSQL(nomeFattura) & _
                              " AND fnp_idSdi=" & CStrSQL(idSdi) & _
                              " AND fnp_tipoSDI=" & CInt(nSdi.tipo) & _
                              " AND fnp_uIdNotifica=" & CStrSQL(nSdi.uniqueMessageId_EmailNotifica)
                        dt = OpenRecordset(Sql, DBTIPO.DBAZI)
                        If NTSCInt(dt.Rows(0)(0)) > 0 Then
                            Return True
                        End If

                        dbConn = ApriDB(DBTIPO.DBAZI)
                        ApriTrans(dbConn)

                        ' salvo che lo stato della fattura è ora di ok
                        Sql = "UPDATE HHNTSPJ_FEPA_Fatture SET ie_stato='A', ie_accettatoDaSdi='S' WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi)
                        ' The status is set to 'A' and accepted before the notification row is
                        ' inserted. Both share the transaction, so a failure in either leaves
                        ' neither.
                        If Execute(Sql, DBTIPO.DBAZI, dbConn) = -1 Then
                            msgErrore = "Errore in scrittura nel db delle fatture importate per fattura con nome: " & nomeFattura & " - id SDI: " & idSdi
                            AnnullaTrans()
                            Return False
                        End If

                        If Not SalvaNotificaPassiva(dbConn, True, nomeFattura, idSdi, NTSCDate(nSdi.dataArrivoMail),
                                                           strXmlNotifica, 0, "", CInt(nSdi.tipo),
                                                           strErrori, nSdi.descrizione, nSdi.uniqueMessageId_EmailNotifica, msgErrore) Then
                            AnnullaTrans()
                            Return False
                        End If

                        ChiudiTrans()
                    End If

                ElseIf nSdi.tipo = DatiNotificheSdi.TipoNotifica.SCARTO_ESITO_COMMITTENTE Then
                    ' trattamento scarto esito: cerco la fattura tramite l'id messaggio del committente
                    Sql = "SELECT ie_nome_fattura AS Nome, ie_id_sdi AS IdSdi FROM HHNTSPJ_FEPA_Fatture WHERE ie_msgIdComm=" & _
                           CStrSQL(nSdi.messageIdCommittente)
                    ' The rejection is matched through ie_msgIdComm, which
                    ' SettaNotificaFatturaPassivaInviata stores. For an invoice not yet accepted,
                    ' AnnullaEsitoInviato clears that column, so a second run of the same scarto
                    ' finds no invoice, as the message warns.
                    dt = OpenRecordset(Sql, DBTIPO.DBAZI)
                    If dt.Rows.Count = 0 Then
                        msgErrore = "Notifica scarto esito: non è stata trovata nessuna fattura passiva con id messaggio committente (della notifica esito) = " & nSdi.messageIdCommittente & vbCrLf & " la notifica di scarto esito potrebbe essere stata già trattata"
                        Return False
                    ElseIf dt.Rows.Count > 1 Then
                        msgErrore = "Notifica scarto esito: è stata trovata più di una fattura passiva con id messaggio committente (della notifica esito) = " & nSdi.messageIdCommittente & vbCrLf & " la notifica di scarto esito potrebbe essere stata già trattata"
                        Return False
                    End If

                    nomeFattura = NTSCStr(dt.Rows(0)("Nome"))
                    idSdi = NTSCStr(dt.Rows(0)("IdSdi"))

                    ' verifico che non sia già stata salvata la notifica
                    Sql = "SELECT COUNT(*) FROM HHNTSPJ_FEPA_Notifiche WHERE fnp_tipo='S' " & _
                          " AND fnp_nome_fattura=" & CStrSQL(nomeFattura) & _
                          " AND fnp_tipoSDI=" & CInt(nSdi.tipo) & _
                          " AND fnp_uIdNotifica=" & CStrSQL(nSdi.uniqueMessageId_EmailNotifica) & _
                          " AND fnp_idSdi=" & CStrSQL(idSdi)
                    dt = OpenRecordset(Sql, DBTIPO.DBAZI)
                    If NTSCInt(dt.Rows(0)(0)) > 0 Then
                        Return True
                    End If

                    ' The esito reset and the notification insert run in one transaction.
                    dbConn = ApriDB(DBTIPO.DBAZI)
                    ApriTrans(dbConn)

                    ' annullo l'esito inviato precedentemente
                    If Not AnnullaEsitoInviato(dbConn, nomeFattura, idSdi, msgErrore) Then
                        AnnullaTrans()
                        Return False
                    End If

                    If Not SalvaNotificaPassiva(dbConn, True, nomeFattura, idSdi, NTSCDate(nSdi.dataArrivoMail),
                                                       strXmlNotifica, 0, "", CInt(nSdi.tipo),
                                                       strErrori, nSdi.descrizione, nSdi.uniqueMessageId_EmailNotifica, msgErrore) Then
                        AnnullaTrans()
                        Return False
                    End If

                    ChiudiTrans()

                Else
                    ' Any other SDI type is refused with its numeric code, and no row is written.
                    msgErrore = "Il tipo notifica " & CInt(nSdi.tipo) & " non è gestito"
                    Return False
                End If

            End If

            bRet = True

        Catch ex As Exception
            ' Rolls back and closes the connection only when a transaction is open; failures
            ' before ApriTrans have nothing to undo.
            If IsInTrans() Then
                AnnullaTrans()
                If dbConn.State = ConnectionState.Open Then
                    dbConn.Close()
                End If
            End If
            ' The result stays False, and msgErrore holds the exception text.
            msgErrore = ex.ToString
        Finally
            'cancello i file originali della notifica (xml ed eml)
            If tipo = TipoNotifica.Pec Then
                'cancello eventuale file .xml
                CancellazioneFile(CType(n, ZalvoLia.DatiNotificaPec).pathFileXml)
                'cancello originale .eml
                CancellazioneFile(CType(n, ZalvoLia.DatiNotificaPec).pathFileEml)

            ElseIf tipo = TipoNotifica.Sdi Then
                CancellazioneFile(CType(n, ZalvoLia.DatiNotificheSdi).pathFileXml)
                CancellazioneFile(CType(n, ZalvoLia.DatiNotificheSdi).pathFileEml)
            End If
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Deletes a file and ignores every error, so an empty path or a locked file never stops the
    ''' caller. File.Delete does not treat a missing file as an error.
    ''' </summary>
    Public Overridable Sub CancellazioneFile(ByVal pathFile As String)
        Try
            System.IO.File.Delete(pathFile)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Works in the caller's transaction. For an invoice not yet accepted, it sets
    ''' ie_notificaInviata back to 'N' and clears both message ids. If that invoice belongs to a
    ''' lotto that is already accepted, it is then set back to stato 'A' and accepted. When no
    ''' invoice matches, nothing changes and the method returns True.
    ''' </summary>
    Public Overridable Function AnnullaEsitoInviato(ByRef dbConn As DbConnection, ByVal nomeFattura As String, ByVal idSdi As String, ByRef msgErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing
        Dim nomeLotto As String = ""

        Try

            ' recupero i dati della fattura originale
            Sql = "SELECT ie_lotto_numFatt, ie_id_sdi FROM HHNTSPJ_FEPA_Fatture" & _
                  " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                  " AND ie_id_sdi=" & CStrSQL(idSdi) & _
                  " AND ie_accettatoDaSdi='N'"
            ' An accepted invoice is left as it is, because both the SELECT and the UPDATE require
            ' ie_accettatoDaSdi 'N'.
            dt = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)
            If dt.Rows.Count > 0 Then
                ' A non-blank ie_lotto_numFatt marks the invoice as part of a lotto.
                nomeLotto = NTSCStr(dt.Rows(0)("ie_lotto_numFatt"))

                ' salvo che la fattura non è più stata inviata da noi con esito positivo
                Sql = "UPDATE HHNTSPJ_FEPA_Fatture SET ie_notificaInviata='N' ,ie_msgIdComm=NULL ,ie_uMsgIdPec=NULL WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi) & _
                      " AND ie_accettatoDaSdi='N'"
                If Execute(Sql, DBTIPO.DBAZI, dbConn) = -1 Then
                    msgErrore = "Errore in aggiornamento flag notifica accettazione (causa notifica sdi) inviata per fattura con nome= " & nomeFattura & " - id SDI: " & idSdi
                    Return False
                End If

                'se la fattura fa parte di un lotto già accettato da sdi, la riporto ad accettata
                If nomeLotto.Trim <> "" Then
                    ' GetDatiLotto overwrites dt with the lotto row found by idSdi. A missing
                    ' lotto makes this method return False, so the caller rolls back.
                    If Not GetDatiLotto(dbConn, idSdi, dt, msgErrore) Then
                        Return False
                    End If
                    If NTSCStr(dt.Rows(0)("lo_accettatoDaSdi")).ToUpper = "S" Then
                        ' salvo che lo stato della fattura è ora già ok
                        Sql = "UPDATE HHNTSPJ_FEPA_Fatture SET ie_stato='A', ie_accettatoDaSdi='S' WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi)
                        If Execute(Sql, DBTIPO.DBAZI, dbConn) = -1 Then
                            msgErrore = "Errore in aggiornamento nel db delle fatture accettate per fattura con nome: " & nomeFattura & " - id SDI: " & idSdi
                            Return False
                        End If
                    End If
                End If
            End If

            bRet = True

        Catch ex As Exception
            msgErrore = ex.ToString
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Lists invoices of every company that still wait for an esito over PEC: not accepted, no
    ''' esito sent yet, and ie_stato other than 'N'.
    ''' </summary>
    Public Overridable Function GetFatturePerInviareEsito(ByRef dtFatture As DataTable, ByRef msgErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "SELECT ie_nome_fattura AS nomeFattura," & _
                  " ie_lotto_numFatt AS numFattLotto," & _
                  " ie_lotto_annoFatt AS annoFattLotto," & _
                  " ie_lotto_posizFatt As posizFattLotto," & _
                  " ie_id_sdi AS idSdi," & _
                  " ie_numDoc AS numDoc," & _
                  " ie_dataDoc AS dataDoc," & _
                  " ie_stato AS stato," & _
                  " ie_motivo_rif AS motiviRifiuto," & _
                  " ie_file_name AS NomeCompleto" & _
                  " FROM HHNTSPJ_FEPA_Fatture" & _
                  " WHERE ie_accettatoDaSdi = 'N' " & _
                  " AND ie_notificaInviata = 'N'" & _
                  " AND ie_stato<>'N'" & _
                  " AND ie_id_provider='PEC'"

            dtFatture = OpenRecordset(Sql, DBTIPO.DBAZI)

            bRet = True

        Catch ex As Exception
            msgErrore = ex.ToString()
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Marks the esito as sent and stores the two ids that TrattaNotificaPassiva later uses to find
    ''' this invoice: ie_uMsgIdPec for PEC receipts and ie_msgIdComm for a scarto esito. The match
    ''' uses case-sensitive name and idSdi, with no company condition.
    ''' </summary>
    Public Overridable Function SettaNotificaFatturaPassivaInviata(ByVal nomeFattura As String, ByVal idSdi As String, ByVal msgIdComm As String, ByVal uMsgIdPec As String, ByRef msgErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "UPDATE HHNTSPJ_FEPA_Fatture" & _
                  " SET ie_notificaInviata='S'" & _
                  " ,ie_msgIdComm=" & CStrSQL(msgIdComm) & _
                  ",ie_uMsgIdPec=" & CStrSQL(uMsgIdPec) & _
                  " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                  " AND ie_id_sdi=" & CStrSQL(idSdi)
            Execute(Sql)
            bRet = True

        Catch ex As Exception
            msgErrore = ex.ToString()
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Returns the literal null for Nothing, empty or whitespace-only text, so optional columns
    ''' hold SQL NULL instead of blanks. For example, three spaces give null. Any other text goes
    ''' through CStrSQL.
    ''' </summary>
    Public Overridable Function CStrSQL_Pers(ByVal valore As String) As String

        If String.IsNullOrEmpty(valore) Then
            CStrSQL_Pers = "null"

        ElseIf valore.Trim = "" Then
            CStrSQL_Pers = "null"

        Else
            CStrSQL_Pers = CStrSQL(valore)

        End If
    End Function

    ''' <summary>
    ''' Returns null when the date, after NTSCDate, equals the default literal compared here. Every
    ''' other date is formatted by CDataSQL.
    ''' </summary>
    Public Overridable Function CDataSQL_Pers(ByVal valore As Date) As String

        If NTSCDate(valore) = #01/01/1900# Then
            CDataSQL_Pers = "null"
        Else
            CDataSQL_Pers = CDataSQL(valore)

        End If
    End Function

    ''' <summary>
    ''' Finds the company's suppliers (an_tipo 'F') with this VAT number. conto is set only when
    ''' exactly one matches; none or several leave it at 0, so an ambiguous match is never picked.
    ''' </summary>
    Public Overridable Function GetFornitoreByPartitaIva(ByVal strDitta As String, ByVal partitaIva As String, ByVal mastroFiltro As Integer, ByRef conto As Integer, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As New DataTable

        Try

            conto = 0

            Sql = "SELECT an_conto FROM anagra" & _
                  " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND an_tipo = 'F'" & _
                  " AND an_pariva = " & CStrSQL(partitaIva)
            ' A mastroFiltro of 0 means any mastro.
            If mastroFiltro <> 0 Then Sql &= " AND an_codmast=" & mastroFiltro
            Sql &= " ORDER BY an_conto DESC"

            dt = OpenRecordset(Sql)

            ' Example: two suppliers sharing the VAT number give Rows.Count 2, and conto stays 0.
            If dt.Rows.Count = 1 Then
                conto = NTSCInt(dt.Rows(0)("an_conto"))
            End If

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Works like GetFornitoreByPartitaIva but matches on the fiscal code column an_codfis, with
    ''' the same single-match rule.
    ''' </summary>
    Public Overridable Function GetFornitoreByCodFiscale(ByVal strDitta As String, ByVal codFiscale As String, ByVal mastroFiltro As Integer, ByRef conto As Integer, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As New DataTable

        Try

            conto = 0

            Sql = "SELECT an_conto FROM anagra" & _
                  " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND an_tipo = 'F'" & _
                  " AND an_codfis = " & CStrSQL(codFiscale)
            If mastroFiltro <> 0 Then Sql &= " AND an_codmast=" & mastroFiltro
            Sql &= " ORDER BY an_conto DESC"

            dt = OpenRecordset(Sql)

            If dt.Rows.Count = 1 Then
                conto = NTSCInt(dt.Rows(0)("an_conto"))
            End If

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' numAttuale stays empty when the invoice has no numerator row.
    ''' </summary>
    Public Overridable Function LeggiNumeratoreNotificaFattPass(ByVal nomeFattura As String, ByVal idSdi As String, ByRef numAttuale As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing

        Try
            numAttuale = ""

            Sql = "SELECT fnn_numeratore FROM HHNTSPJ_FEPA_Notifiche_Numeratori" & _
                  " WHERE fnn_nome_fattura=" & CStrSQL(nomeFattura) & _
                  " AND fnn_idsdi=" & CStrSQL(idSdi)
            dt = OpenRecordset(Sql)
            If dt.Rows.Count > 0 Then
                numAttuale = NTSCStr(dt.Rows(0)("fnn_numeratore"))
            End If

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString()
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' bNew chooses between INSERT and UPDATE. The UPDATE changes nothing when no row exists, so
    ''' after LeggiNumeratoreNotificaFattPass returns an empty numerator, bNew must be True.
    ''' </summary>
    Public Overridable Function ScriviNumeratoreNotificaFattPass(ByVal nomeFattura As String, ByVal idSdi As String, ByVal bNew As Boolean, ByVal numeratore As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            If bNew Then
                Sql = "INSERT INTO HHNTSPJ_FEPA_Notifiche_Numeratori" & _
                                        " (fnn_nome_fattura, fnn_idsdi, fnn_numeratore)" & _
                                        " VALUES (" & CStrSQL(nomeFattura) & "," & _
                                                      CStrSQL(idSdi) & "," & _
                                                      CStrSQL(numeratore) & ")"
                Execute(Sql)

            Else
                Sql = "UPDATE HHNTSPJ_FEPA_Notifiche_Numeratori" & _
                      " SET fnn_numeratore=" & CStrSQL(numeratore) & _
                      " WHERE fnn_nome_fattura=" & CStrSQL(nomeFattura) & _
                      " AND fnn_idsdi=" & CStrSQL(idSdi)
                Execute(Sql)
            End If

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Deletes the notifications and then the invoice row, in any company, within one transaction.
    ''' The notification delete matches the name without the case-sensitive collation used for the
    ''' invoice row.
    ''' </summary>
    Public Overridable Function CancellazioneFattura(ByVal nomeFattura As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dbConn As DbConnection = Nothing

        Try

            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)

            Sql = "DELETE HHNTSPJ_FEPA_Notifiche" & _
                  " WHERE fnp_nome_fattura=" & CStrSQL(nomeFattura) & _
                  " AND fnp_idSdi=" & CStrSQL(idSdi)
            Execute(Sql, DBTIPO.DBAZI, dbConn)

            Sql = "DELETE HHNTSPJ_FEPA_Fatture" & _
                  " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                  " AND ie_id_sdi=" & CStrSQL(idSdi)
            Execute(Sql, DBTIPO.DBAZI, dbConn)

            ChiudiTrans()

            bRet = True

        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()
            strErrore = ex.ToString()
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Lists an invoice's notifications without fnp_xml; GetXmlNotifica loads that text separately
    ''' by fnp_idNotifica.
    ''' </summary>
    Public Overridable Function GetNotificheFattura(ByVal nomeFattura As String, ByVal idSdi As String, ByRef dtTable As DataTable) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "SELECT fnp_idNotifica, fnp_nome_fattura, fnp_tipo, fnp_dataArrivoMail, fnp_tipoPec," & _
                  " fnp_oggetto, fnp_tipoSDI, fnp_errori, fnp_descrizione, fnp_uIdNotifica" & _
                  " FROM HHNTSPJ_FEPA_Notifiche" & _
                  " WHERE fnp_nome_fattura=" & CStrSQL(nomeFattura) & _
                  " AND fnp_idSdi=" & CStrSQL(idSdi)
            dtTable = OpenRecordset(Sql)

            bRet = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' strXml keeps its incoming value when no notification has this id.
    ''' </summary>
    Public Overridable Function GetXmlNotifica(ByVal idNotifica As Integer, ByRef strXml As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing

        Try

            Sql = "SELECT fnp_xml FROM HHNTSPJ_FEPA_Notifiche" & _
                  " WHERE fnp_idNotifica=" & idNotifica
            dt = OpenRecordset(Sql)
            If dt.Rows.Count > 0 Then
                strXml = NTSCStr(dt.Rows(0)("fnp_xml"))
            End If

            bRet = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Appends a log line for an invoice. The database server stamps the row with GETDATE().
    ''' </summary>
    Public Overridable Function ScriviLog(ByVal nomeFattura As String, ByVal idSdi As String, ByVal descrizione As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "INSERT INTO HHNTSPJ_FEPA_Log" & _
                  " (lg_nome_fattura, lg_idsdi, lg_descrizione, lg_data)" & _
                  " VALUES (" & CStrSQL(nomeFattura) & "," & _
                                CStrSQL(idSdi) & "," & _
                                CStrSQL(descrizione) & "," & _
                                "GETDATE())"
            Execute(Sql)

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString()
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Runs SP_HHNTSPJ_FE_fcancella with idBusiness appended as a number, and returns False with
    ''' the exception text on failure.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaInBusiness(ByVal idBusiness As Integer, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "EXEC dbo.SP_HHNTSPJ_FE_fcancella " & idBusiness
            Execute(Sql)
            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Checks by case-sensitive name only, in any company, first among invoices and then among
    ''' lotti. A hit sets bImportata and appends a line to strWarning with the stored provider
    ''' document id. strError holds exception text, and the result is False only on an exception.
    ''' </summary>
    Public Overridable Function VerificaGiaImportataProvider(ByVal codditt As String, ByVal nomeFattura As String, ByRef bImportata As Boolean, ByRef strWarning As String, ByRef strError As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing

        strWarning = ""
        strError = ""

        Try
            bImportata = False


            Sql = "SELECT TOP 1 ie_id_doc_provider,ie_nome_fattura,ie_Id_DatiGenerali, ie_prog FROM HHNTSPJ_FEPA_Fatture" & _
                  " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "
            dt = OpenRecordset(Sql)
            If dt.Rows.Count > 0 Then
                bImportata = True
                strWarning &= vbCrLf & "Fattura [" & dt.Rows(0).Item(1).ToString & "] con IdDocEasy=" & NTSCInt(dt.Rows(0).Item(0)).ToString & " già importata con IdDocEasy=" & NTSCInt(dt.Rows(0).Item(0)).ToString & " e Prog=" & NTSCInt(dt.Rows(0).Item(3)).ToString
                bRet = True
                Return bRet
            End If


            Sql = "SELECT TOP 1 lo_id_doc_provider,lo_nome_fattura FROM HHNTSPJ_FEPA_Lotti" & _
                  " WHERE lo_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "
            dt = OpenRecordset(Sql)
            If dt.Rows.Count > 0 Then
                bImportata = True
                strWarning &= vbCrLf & "Lotto [" & dt.Rows(0).Item(1).ToString & "] con IdDocEasy=" & NTSCInt(dt.Rows(0).Item(0)).ToString & " già importato "
                bRet = True
                Return bRet
            End If

            bRet = True

        Catch ex As Exception
            strError = ex.ToString
        Finally
            dt = Nothing
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Matches company, case-sensitive name and provider document id, so the same file name with
    ''' another document id is not reported as imported. iddocprovider is converted with NTSCInt
    ''' before it goes into the SQL.
    ''' </summary>
    Public Overridable Function VerificaGiaImportataDocNelLottoProvider(ByVal codditt As String, ByVal nomeFattura As String, ByVal iddocprovider As String, ByRef bImportata As Boolean, ByRef strMsg As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try
            bImportata = False


            Sql = "SELECT COUNT(1) FROM HHNTSPJ_FEPA_Fatture" & _
                  " WHERE codditt=" & CStrSQL(codditt) & _
                  " AND ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                  " AND ie_id_doc_provider=" & NTSCInt(iddocprovider)
            If NTSCInt(OpenRecordset(Sql, DBTIPO.DBAZI).Rows(0)(0)) > 0 Then
                bImportata = True
                strMsg = "Fattura già importata"
                bRet = True
                Return bRet
            End If

            bRet = True

        Catch ex As Exception
            strMsg = ex.ToString
        End Try

        Return bRet
    End Function


    ''' <summary>
    ''' Removes the company's invoices and the lotto for idSdi in one transaction. Unlike
    ''' AnnullaImportLotto, it leaves notifications in place.
    ''' </summary>
    Public Overridable Function AnnullaImportLottoProvider(ByVal codditt As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dbConn As DbConnection = Nothing

        Try
            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)

            Sql = "DELETE HHNTSPJ_FEPA_Fatture" & _
                   " WHERE ie_id_sdi=" & CStrSQL(idSdi) & _
                   " AND codditt=" & CStrSQL(codditt)
            Execute(Sql, DBTIPO.DBAZI, dbConn)

            Sql = "DELETE HHNTSPJ_FEPA_Lotti" & _
                   " WHERE lo_idSdi=" & CStrSQL(idSdi)
            Execute(Sql, DBTIPO.DBAZI, dbConn)

            ChiudiTrans()
            bRet = True

        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Deletes every invoice row with this case-sensitive name, in any company, inside a
    ''' transaction. Notifications are not touched.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaProvider(ByVal nomeFattura As String, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dbConn As DbConnection = Nothing

        Try

            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)

            Sql = "DELETE HHNTSPJ_FEPA_Fatture" & _
                  " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "
            Execute(Sql, DBTIPO.DBAZI, dbConn)

            ChiudiTrans()

            bRet = True

        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()
            strErrore = ex.ToString()
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Produces a negative placeholder idSdi one below the lowest negative id now stored among the
    ''' company's invoices and all lotti, or -1 when there is none. Example: stored ids -1 and -3
    ''' give -4. The ids are cast to INT so the minimum compares them as numbers.
    ''' </summary>
    Public Overridable Function LeggiNuovoIdSdi(ByVal codditt As String, ByRef IdSdi As String) As Boolean

        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing
        Try

            Sql = "SELECT " & _
                    "CASE" & vbCrLf & _
                            "WHEN COUNT(T.id_sdi) = 0 " & _
                            "THEN - 1 " & _
                            "ELSE (min(cast(T.id_sdi AS INT)) - 1) " & _
                    "END AS id_sdi " & _
                    "FROM ( " & vbCrLf & _
                    "SELECT ie_id_sdi AS id_sdi " & vbCrLf & _
                    "FROM HHNTSPJ_FEPA_Fatture " & vbCrLf & _
                    "WHERE ie_id_sdi < 0 " & vbCrLf & _
                    "AND codditt = " & CStrSQL(codditt) & vbCrLf & _
                    "UNION ALL " & vbCrLf & _
                    "SELECT lo_idSdi AS id_sdi " & vbCrLf & _
                    "FROM HHNTSPJ_FEPA_Lotti " & vbCrLf & _
                    "WHERE lo_idSdi < 0 " & vbCrLf & _
                    ") T "

            dt = OpenRecordset(Sql)
            If dt.Rows.Count > 0 Then
                IdSdi = NTSCStr(dt.Rows(0)("id_sdi"))
            End If
            bRet = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return bRet

    End Function

    'Trova il nuovo Id provider doc
    Public Overridable Function LeggiNuovoIdDocProvider(ByVal codditt As String, ByVal idProvider As String, ByRef IdDocProvider As Integer) As Boolean

        ' Returns the highest ie_id_doc_provider the company already uses for this provider, cast
        ' to INT. This is the current maximum, not the next value.
        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing
        Try

            Sql = "SELECT max(isnull(cast(ie_id_doc_provider as int),0)) as IdDocProvider " & _
                    "FROM [dbo].[HHNTSPJ_FEPA_Fatture] " & _
                    "WHERE codditt = " & CStrSQL(codditt) & _
                    " AND ie_id_provider = " & CStrSQL(idProvider)

            dt = OpenRecordset(Sql)

            If dt.Rows.Count > 0 Then
                IdDocProvider = NTSCInt(dt.Rows(0)("IdDocProvider"))
            End If

            bRet = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        Return bRet

    End Function


    ''' <summary>
    ''' Same pending rule as GetFatturePerInviareEsito, but limited to one company and one provider,
    ''' and it also returns the provider ids.
    ''' </summary>
    Public Overridable Function GetFatturePerInviareEsitoProvider(ByVal codditt As String, ByVal idProvider As String, ByRef dtFatture As DataTable, ByRef msgErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "SELECT ie_nome_fattura AS nomeFattura, " & _
                  " ie_lotto_numFatt AS numFattLotto, " & _
                  " ie_lotto_annoFatt AS annoFattLotto, " & _
                  " ie_lotto_posizFatt As posizFattLotto, " & _
                  " ie_id_sdi AS idSdi, " & _
                  " ie_numDoc AS numDoc, " & _
                  " ie_dataDoc AS dataDoc, " & _
                  " ie_stato AS stato, " & _
                  " ie_motivo_rif AS motiviRifiuto, " & _
                  " ie_file_name AS NomeCompleto, " & _
                  " ie_id_provider As idProvider, " & _
                  " ie_id_doc_provider AS idDocProvider" & _
                  " FROM HHNTSPJ_FEPA_Fatture" & _
                  " WHERE ie_accettatoDaSdi = 'N' " & _
                  " AND ie_notificaInviata = 'N'" & _
                  " AND ie_stato<>'N'" & _
                  " AND codditt = " & CStrSQL(codditt) & _
                  " AND ie_id_provider = " & CStrSQL(idProvider)

            dtFatture = OpenRecordset(Sql)

            bRet = True

        Catch ex As Exception
            msgErrore = ex.ToString()
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Reads a lotto by case-sensitive name. Unlike GetDatiLottoByNomeFatt, it returns False with a
    ''' message when the lotto does not exist.
    ''' </summary>
    Public Overridable Function GetDatiLottoProvider(ByRef dbConn As DbConnection, ByVal nomeFattura As String, ByRef dtLotto As DataTable, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "SELECT lo_nome_fattura, lo_idSdi, lo_versTracciato, lo_file_name, lo_accettatoDaSdi, lo_id_provider, lo_id_doc_provider" & _
                  " FROM HHNTSPJ_FEPA_Lotti" & _
                  " WHERE lo_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "

            dtLotto = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)

            If dtLotto.Rows.Count = 0 Then
                strErrore = "Lotto con nome fattura: " & nomeFattura & " non trovato"
                Return False
            End If

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Sets only ie_notificaInviata, on every invoice with this case-sensitive name. No message ids
    ''' are stored, so the id-based lookups in TrattaNotificaPassiva do not find these rows.
    ''' </summary>
    Public Overridable Function SettaNotificaFatturaPassivaInviataProvider(ByVal nomeFattura As String, ByRef msgErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "UPDATE HHNTSPJ_FEPA_Fatture" & _
                  " SET ie_notificaInviata='S'" & _
                  " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "
            Execute(Sql)
            bRet = True

        Catch ex As Exception
            msgErrore = ex.ToString()
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Sets the provider document id of one invoice inside a lotto, chosen by case-sensitive name,
    ''' provider, company and position in the lotto. The parameters are typed: the id as Int after
    ''' NTSCInt, and the position as SmallInt. The update runs in its own transaction and takes
    ''' traDb as ScriviLottoImportato does.
    ''' </summary>
    Public Overridable Function AggiornaRigaLottoFatturaElettrImportataProvider(ByVal codditt As String, ByVal nomeFattura As String, ByVal idprovider As String, ByVal iddocprovider As String, ByVal posizFatt_perLotto As Integer, ByRef msgErrore As String) As Boolean

        Dim bRet As Boolean
        Dim dbConn As DbConnection = Nothing

        Try

            dbConn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(dbConn)


            Dim cmd As New System.Data.SqlClient.SqlCommand(" UPDATE HHNTSPJ_FEPA_Fatture " & _
                                                            "    SET ie_id_doc_provider=@ie_id_doc_provider " & _
                                                            " WHERE ie_nome_fattura = @ie_nome_fattura COLLATE SQL_Latin1_General_CP1_CS_AS " & _
                                                            "    And ie_id_provider=@ie_id_provider " & _
                                                            "    And codditt=@codditt " & _
                                                            "    And ie_lotto_posizFatt=@ie_lotto_posizFatt", dbConn)

            cmd.Transaction = traDb
            cmd.Parameters.Add("@ie_id_doc_provider", SqlDbType.Int).Value = NTSCInt(iddocprovider)
            cmd.Parameters.Add("@ie_id_provider", SqlDbType.VarChar).Value = idprovider
            cmd.Parameters.Add("@ie_nome_fattura", SqlDbType.VarChar).Value = nomeFattura
            cmd.Parameters.Add("@ie_lotto_posizFatt", SqlDbType.SmallInt).Value = posizFatt_perLotto
            cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = codditt

            cmd.ExecuteNonQuery()

            ChiudiTrans()
            bRet = True

        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()
            msgErrore = ex.ToString()
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Same query as GetDatiLottoProvider, but it returns True with an empty table when the lotto
    ''' does not exist.
    ''' </summary>
    Public Overridable Function GetDatiLottoByNomeFatt(ByRef dbConn As DbConnection, ByVal strNomeFattura As String, ByRef dtLotto As DataTable, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "SELECT lo_nome_fattura, lo_idSdi, lo_versTracciato, lo_file_name, lo_accettatoDaSdi, lo_id_provider, lo_id_doc_provider" & _
                  " FROM HHNTSPJ_FEPA_Lotti" & _
                  " WHERE lo_nome_fattura=" & CStrSQL(strNomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "

            dtLotto = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Lists the company's invoices whose ie_nome_lotto_rif equals the lotto name, the value
    ''' ScriviFatturaElettrImportata stores from nomeLottoRif.
    ''' </summary>
    Public Overridable Function GetFattureLotto(ByRef dbConn As DbConnection, ByVal codditt As String, ByVal strNomeLotto As String, ByRef dtLotto As DataTable, ByRef strErrore As String) As Boolean
        Dim bRet As Boolean
        Dim Sql As String = ""

        Try

            Sql = "SELECT ie_nome_fattura,ie_id_sdi,ie_numDoc,ie_id_provider,ie_legataMano" & _
                  " FROM HHNTSPJ_FEPA_Fatture" & _
                  " WHERE codditt = " & CStrSQL(codditt) & " AND ie_nome_lotto_rif=" & CStrSQL(strNomeLotto)

            dtLotto = OpenRecordset(Sql, DBTIPO.DBAZI, dbConn)

            bRet = True

        Catch ex As Exception
            strErrore = ex.ToString
            bRet = False
        End Try

        Return bRet
    End Function

    'nuovo progressivo di protocollo per anno, nella ditta specifica
    Public Overridable Function LeggiNuovoIdProtocollo(ByVal codditt As String, ByVal anno As Integer, ByRef progressivo As Integer) As Boolean

        Dim bRet As Boolean
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing

        Try

            ' Gives the next protocol number for the company and year. Rows with a null or zero
            ' year or number are ignored, and the highest progressive plus one is returned, or 1
            ' when that year has no row. Example: stored 1, 2 and 7 give 8. Errors are rethrown as
            ' NTSException.
            Sql = "SELECT ie_anno_protocollo, max(ie_progr_protocollo) + 1 AS ie_progr_protocollo FROM HHNTSPJ_FEPA_Fatture WHERE " & _
                    " " & vbTab & "isnull(ie_anno_protocollo,0) <> 0 AND isnull(ie_progr_protocollo,0) <> 0 " & _
                    vbTab & "AND codditt = " & CStrSQL(codditt) & _
                    vbTab & "AND ie_anno_protocollo = " & anno & "GROUP BY ie_anno_protocollo "

            dt = OpenRecordset(Sql, DBTIPO.DBAZI)

            If dt.Rows.Count > 0 Then
                progressivo = NTSCInt(dt.Rows(0)("ie_progr_protocollo"))
            Else
                progressivo = 1
            End If

            bRet = True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

        Return bRet

    End Function

End Class
