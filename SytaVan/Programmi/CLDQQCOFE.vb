Imports System.Data.Common
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports System.IO
Imports SytaVan.CLE__APP


Public Class CLDQQCOFE
    Inherits CLD__BASE

    Enum EnumTipoOperazAggTabelleFatt
        INSERT = 0
        UPDATE = 1
    End Enum

    ''' <summary>
    ''' Selects which causali GetCausali returns: CAUSALI_FATTURA reads rows with TipoDocAtt "F" and
    ''' CAUSALI_NOTACREDITO reads rows with "N".
    ''' </summary>
    Enum EnumTipoCausali
        CAUSALI_FATTURA = 0
        CAUSALI_NOTACREDITO = 1
    End Enum

    ' Stati per i documenti fatture attive e il loro raggruppamento
    Public Const STATI_ESITO_SIFONE_FATTURA_GIA_PRESA_IN_CONSEGNA_PA As String = "'C','T','P'"

    ''' <summary>
    ''' Serves both as the SQL table name and as a DataTable name. ApriDatiBusiness loads into a
    ''' table of this name, AggiornaTabelleDocumento reads its first row back by the same name, and
    ''' IsTabellaConsoleEsistente probes its structure.
    ''' </summary>
    Public Const TABELLA_CONSOLE As String = "HHNTSPJ_FE_TestMag"
    ''' <summary>
    ''' Name given to the DataTable that DatiOrdineAcq_Apri returns; it matches the SQL table that
    ''' DatiOrdineAcq_Salva writes.
    ''' </summary>
    Public Const TABELLA_DATI_ORDINE As String = "HHNTSPJ_FE_DatiOrdineAcq"

    ''' <summary>
    ''' The code "IMP" is also written literally inside the SQL of UpdTabCheckConsolle and
    ''' AnalisiIncongruenze (xx_stato&lt;&gt;'IMP'), so changing the constant does not change those
    ''' filters.
    ''' </summary>
    Public Const STATO_IMPORTATO_COD As String = "IMP"
    Public Const STATO_IMPORTATO_DESCR As String = "Importato"

    Public Const STATO_ARCHIVIATO_COD As String = "ARC"
    Public Const STATO_ARCHIVIATO_DESCR As String = "Fatt. generata e archiviata"

    Public Const STATO_FIRMATO_COD As String = "FIR"
    Public Const STATO_FIRMATO_DESCR As String = "Firmato"

    Public Const STATO_TUTTI_COD As String = "$$$"
    Public Const STATO_TUTTI_DESCR As String = "(tutti)"

    ''' <summary>
    ''' RicercaFattureDaInserire, ApriScarti and AnalisiIncongruenze test literally for "%" to mean
    ''' no document-type filter. ApriDatiBusiness instead feeds tipoDoc to LIKE over
    ''' isnull(hh_tipodoc,''), where "%" also matches rows whose type is null.
    ''' </summary>
    Public Const RICERCA_TIPO_DOC_TUTTI As String = "%"

    ''' <summary>
    ''' ApriDatiBusiness skips its customer-type clause only when given exactly this code.
    ''' AnalisiIncongruenze maps it to "?", which keeps all three customer-kind branches of its date
    ''' filter enabled.
    ''' </summary>
    Public Const TIPOLOGIA_CLIENTE_TUTTI_COD As String = "%%%%"
    Public Const TIPOLOGIA_CLIENTE_TUTTI_DESCR As String = "(tutti)"
    ''' <summary>
    ''' ApriDatiBusiness and AnalisiIncongruenze translate this code to hh_tipo 'A' in
    ''' HHNTSPJ_vw_AnagraExt.
    ''' </summary>
    Public Const TIPOLOGIA_CLIENTE_PUBBLICO_COD As String = "PA"
    Public Const TIPOLOGIA_CLIENTE_PUBBLICO_DESCR As String = "Pubblico"
    ''' <summary>
    ''' Translated to hh_tipo 'P'. AnalisiIncongruenze also treats any TipoCli it does not recognise
    ''' as this code.
    ''' </summary>
    Public Const TIPOLOGIA_CLIENTE_PRIVATO_COD As String = "PR"
    Public Const TIPOLOGIA_CLIENTE_PRIVATO_DESCR As String = "Privato"

    ''' <summary>
    ''' Names of the DataTables that the search, reject and check methods add to the caller's
    ''' DataSet. RicercaFattureDaInserire removes the first two, and UpdTabCheckConsolle the third,
    ''' before reloading, so each call starts from fresh tables.
    ''' </summary>
    Public Const DT_IMPORT_RICERCA As String = "IMPORT_RICERCA"
    Public Const DT_IMPORT_SCARTI As String = "IMPORT_SCARTI"
    Public Const DT_CHECK_FE As String = "CHECK_FE"


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads compatibility_level for the database named in oApp.Db.Nome. Returns False only when a
    ''' row is found with a level below 90; a level of 90 or more, or no matching row, gives True.
    ''' Failures are rethrown as NTSException with the query text attached.
    ''' </summary>
    Public Overridable Function IsVersioneDBCompatibile() As Boolean

        Dim strSql As String = ""
        Dim dt As DataTable = Nothing

        Try

            strSql = "SELECT compatibility_level" & _
                        " FROM sys.databases WHERE name = " & CStrSQL(oApp.Db.Nome)

            dt = OpenRecordset(strSql)

            If dt.Rows.Count > 0 Then
                If NTSCInt(dt.Rows(0)(0)) < 90 Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Returns True when GetTableStructure finds HHNTSPJ_FE_TestMag. Any exception is swallowed and
    ''' reported as False, so an unreachable database looks the same as a missing table.
    ''' </summary>
    Public Overridable Function IsTabellaConsoleEsistente() As Boolean

        Dim dt As DataTable = Nothing

        Try

            If Not Me.GetTableStructure(TABELLA_CONSOLE, False, dt) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception

            Return False

        End Try

    End Function


    ''' <summary>
    ''' Loads the HHNTSPJ_FE_TestMag rows of one company into ds, replacing any DataSet passed in,
    ''' as a table named TABELLA_CONSOLE. Serie, number, account and date are filtered with
    ''' inclusive BETWEEN ranges. Year, id, customer type and a raw extra filter are optional.
    ''' Returns True or throws.
    ''' </summary>
    Public Overridable Function ApriDatiBusiness(ByVal codditt As String, ByVal anno As Integer, ByVal tipoDoc As String, ByVal daSerie As String, ByVal aSerie As String, ByVal daNumero As Integer, _
          ByVal aNumero As Integer, ByVal daConto As Integer, ByVal aConto As Integer, ByVal daData As Date, ByVal aData As Date, _
          ByVal idBusiness As Integer, ByVal filterquery As String, ByVal codTipologiaCliente As String, ByVal moduloCogeAttivo As Boolean, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            ' Each row gets xx_selezionato fixed to 'N', the HHNTSPJ_FE_TabTipork description,
            ' xx_Righe_Cig (order rows with non-blank CodiceCig and IdDocumento), the testmag date
            ' and xx_NumAllegati (0 without attachments). Fnc_HHNTSPJ_FE_Conto resolves the
            ' billing account. EXT2 is an active AnagraExt row for a non-zero destinazione; EXT
            ' uses destdiv 0 when EXT2 found nothing, otherwise EXT2's destdiv. EXTA is the
            ' account stored in parameter contoClienteDitta, joined only for self-billing or
            ' autofattura tipobf. xx_tipo prefers EXTA over EXT. The ISNUMERIC test limits the
            ' later int cast to numeric text.
            strSQL = "SELECT F.*, 'N' AS xx_selezionato, TP.hh_descr as xx_tipork, ISNULL(EXTA.hh_tipo, EXT.hh_tipo) AS xx_tipo, " & _
                   "   (SELECT COUNT(*)" & _
                   "    FROM HHNTSPJ_FE_DatiOrdineAcq O" & _
                   "    WHERE O.Id_DatiGenerali = F.hh_Id_DatiGenerali" & _
                   "       AND RTRIM(IsNull(O.CodiceCig,'')) <> ''" & _
                   "        AND RTRIM(IsNull(IdDocumento,'')) <> '') AS xx_Righe_Cig," & _
                   "    TM.tm_datdoc as xx_datdoc  " & _
                   " ,isnull(ALG.NumAllegati,0) as xx_NumAllegati " & _
                   " FROM HHNTSPJ_FE_TestMag F   " & _
                   " LEFT JOIN testmag TM on TM.codditt = F.codditt and TM.tm_tipork = F.hh_tipork" & _
                   "        and TM.tm_anno = F.hh_anno and TM.tm_serie = F.hh_serie and TM.tm_numdoc = F.hh_numdoc   " & _
                   "LEFT OUTER JOIN HHNTSPJ_FE_TabTipork AS TP " & _
                   "       ON F.hh_tipodoc = TP.hh_tipork" & _
                   "    Left Join tabtpbf AS bf ON TM.codditt = bf.codditt And TM.tm_tipobf = bf.tb_codtpbf" & _
                   "    Left Join HHNTSPJ_FE_Parametri As pafe" & _
                   "        On pafe.codditt = bf.codditt And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15))" & _
                   "        And pafe.hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura')" & _
                   "    Left Join HHNTSPJ_FE_Parametri As pafe2" & _
                   "              On pafe2.codditt = bf.codditt " & _
                   "              And pafe2.hh_codice = 'contoClienteDitta'" & _
                   "        And ISNUMERIC(rtrim(ltrim(pafe2.hh_valore)) + 'e0') = 1 " & _
                   "  OUTER APPLY dbo.Fnc_HHNTSPJ_FE_Conto(F.codditt,F.hh_tipork,F.hh_anno,F.hh_serie,F.hh_numdoc," & CStrSQL(IIf(moduloCogeAttivo, "S", "N")) & ", CASE WHEN pafe.hh_valore Is Not null THEN 'S' ELSE 'N' end)" & _
                    " As CONTO " & _
                    "   Left Join HHNTSPJ_vw_AnagraExt EXT2 " & _
                    "       On CONTO.codditt = EXT2.codditt " & _
                    "       AND ( " & _
                    "             ( hh_modulocogeattivo = 1 And CONTO.hh_conto = EXT2.hh_conto And CONTO.hh_conto = CONTO.hh_contotm)" & _
                       "           OR ( hh_modulocogeattivo = 0 And CONTO.hh_conto = EXT2.hh_conto)" & _
                       "       )" & _
                            "       And EXT2.hh_destdiv = CONTO.hh_destdiv" & _
                            "       And CONTO.hh_destdiv <> 0" & _
                            "       And EXT2.hh_stato = 'A' " & _
                            "    LEFT Join HHNTSPJ_vw_AnagraExt EXT  " & _
                            "       On CONTO.codditt=EXT.codditt  " & _
                            "       And CONTO.hh_conto = EXT.hh_conto" & _
                            "       And (" & _
                            "           (EXT2.codditt Is NULL And EXT.hh_destdiv = 0)" & _
                            "           Or (EXT2.codditt Is Not NULL And EXT.hh_destdiv = CONTO.hh_destdiv)" & _
                            "           )" & _
                            "       And EXT.hh_stato = 'A'   " & _
                            "  LEFT Join HHNTSPJ_vw_AnagraExt EXTA  " & _
                            "       On CONTO.codditt=EXTA.codditt  " & _
                            "       AND pafe.hh_valore Is Not null AND EXTA.hh_conto = cast(pafe2.hh_valore as int)" & _
                            "       And EXTA.hh_stato = 'A'   " & vbCrLf & _
                   "left Join " & vbCrLf & _
                   "   (select ID_DatiGenerali,count(ID_Allegati) as NumAllegati from HHNTSPJ_FE_Allegati group by ID_DatiGenerali) ALG " & vbCrLf & _
                   "on " & vbCrLf & _
                   "   F.hh_Id_DatiGenerali = ALG.ID_DatiGenerali " & vbCrLf & _
                   " " & vbCrLf & _
                   " WHERE F.codditt=" & CStrSQL(codditt) & "  " & _
                          " And F.hh_serie BETWEEN " & CStrSQL(daSerie) & " And " & CStrSQL(aSerie) & "  " & _
                          " And F.hh_numdoc BETWEEN " & daNumero & " And " & aNumero & "  " & _
                          " And F.hh_xxconto BETWEEN " & daConto & " And " & aConto & "  " & _
                          " And F.hh_xxdatdoc BETWEEN " & CDataSQL(daData) & " And " & CDataSQL(aData) & "  " & _
                          " And isnull(F.hh_tipodoc,'') Like " & CStrSQL(tipoDoc)
            ' A year of 0 means every year; AggiornaTabelleDocumento calls this method that way
            ' when it re-reads a row.
            If anno <> 0 Then
                strSQL &= " And F.hh_anno=" & anno
            End If
            ' An idBusiness of 0 leaves the id unfiltered; a non-zero id narrows the result to the
            ' rows with that hh_Id_DatiGenerali.
            If idBusiness <> 0 Then
                strSQL &= " And F.hh_Id_DatiGenerali=" & idBusiness
            End If
            'l'ho messa come clausola in modo che sia sempre in AND
            If codTipologiaCliente <> TIPOLOGIA_CLIENTE_TUTTI_COD Then
                ' Only "PR" becomes 'P'; "PA" and any other code become 'A'. The test is on EXT,
                ' not EXTA, and sits in WHERE, so choosing a type drops every row for which EXT
                ' did not join.
                strSQL &= " And EXT.hh_tipo=" & CStrSQL(IIf(codTipologiaCliente = TIPOLOGIA_CLIENTE_PRIVATO_COD, "P", "A").ToString)
            End If
            If filterquery <> "" Then
                ' filterquery is appended verbatim after the last condition, so it must begin with
                ' its own connective, such as " And ...".
                strSQL &= filterquery
            End If

            ds = Me.OpenRecordset(strSQL, , TABELLA_CONSOLE, Nothing)

            Return True
        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    Public Overridable Function DuplicaDatiSezioneOrdineInDatiSezioneRicez(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer) As Boolean

        Dim strSQL As String = ""
        Dim dttTestMag As DataTable = Nothing
        Dim Conto As Integer = -1
        Dim NumConto As List(Of Integer) = New List(Of Integer)
        Dim TrovatoConto As Boolean = False

        Try
            ' Each list entry is trimmed and converted with NTSCInt before comparison, so spaces
            ' around the commas do not matter.
            Dim SQLConto As String() = NTSCStr(GetSettingBus("BNQQCOFE", "OPZIONI", ".", "ListaCliDuplicaDatiOrdInDatiRicez", " ", " ", " ")).Trim.Split(New Char() {","c})

            For Each c As String In SQLConto
                NumConto.Add(CLN__STD.NTSCInt(c.Trim))
            Next

            strSQL = "SELECT tm_conto FROM testmag WHERE codditt=" & CStrSQL(codditt) & _
                     " And tm_tipork=" & CStrSQL(tipork) & _
                     " And tm_anno=" & anno & _
                     " And tm_serie=" & CStrSQL(serie) & _
                     " And tm_numdoc=" & numero

            dttTestMag = OpenRecordset(strSQL)

            ' When no testmag row matches the key, Conto stays -1 and can match only a list entry
            ' of -1.
            If dttTestMag.Rows.Count > 0 Then
                Conto = CLN__STD.NTSCInt(dttTestMag.Rows(0)("tm_conto"))
            End If

            For Each n As Integer In NumConto
                If n = Conto Then
                    TrovatoConto = True
                    Exit For
                End If
            Next

            Return TrovatoConto


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    Public Overridable Function ImportFatture(ByVal sStringaDescrRigaVuota As String, ByVal bmoduloCOGEAttivo As Boolean, ByVal bmoduloCONAIAttivo As Boolean, _
                                              ByVal bForzaScadSaldate As Boolean, ByVal bPopolaBeneficiario As Boolean, ByVal bAddNoteADescrRiga As Boolean, _
                                              ByVal drRows() As DataRow, ByRef l_idDatiGenerali As List(Of Integer)) As Boolean

        Dim strSQL As String = ""
        Dim dr As DataRow = Nothing
        Dim myConn As DbConnection = Nothing
        Dim factory As DbProviderFactory = Nothing
        Dim command As DbCommand
        Dim bDuplicatoDatiOrdineInDatiRicez As Boolean = False

        Try

            factory = Me.GetFactory()
            myConn = ApriDB()
            ApriTrans(myConn)
            ' Read once before the loop; a value of "S" in any case forces hh_obbl_CIG to 'N' for
            ' every imported row.
            Dim statoDeselezionaSpuntaCig As String = NTSCStr(GetSettingBus("BNQQCOFE", "OPZIONI", ".", "TNET_DeselezionaSpuntaCig", " ", " ", "N"))

            For Each dr In drRows

                ' Computed per row because the flag depends on each document's account; see
                ' DuplicaDatiSezioneOrdineInDatiSezioneRicez.
                bDuplicatoDatiOrdineInDatiRicez = Me.DuplicaDatiSezioneOrdineInDatiSezioneRicez(NTSCStr(dr("codditt")), NTSCStr(dr("tm_tipork")), NTSCInt(dr("tm_anno")), NTSCStr(dr("tm_serie")), NTSCInt(dr("tm_numdoc")))

                ' Parameter sizes follow the key columns: codditt 12 characters, tipork 1, serie
                ' 3. Yes/no options are sent as one-character "S"/"N" strings. @Rielab_DatiCig and
                ' @Rielab_DatiBollo are fixed to "N" here, whereas AggiornaTabelleDocumento lets
                ' the caller choose them.
                command = factory.CreateCommand()
                command.CommandType = CommandType.StoredProcedure
                command.CommandText = "SP_HHNTSPJ_FE_faggiorna"
                command.Parameters.Add(CreateParam(factory, "@codditt", DbType.String, 12, NTSCStr(dr("codditt"))))
                command.Parameters.Add(CreateParam(factory, "@tipork", DbType.String, 1, NTSCStr(dr("tm_tipork"))))
                command.Parameters.Add(CreateParam(factory, "@anno", DbType.Int32, Nothing, NTSCStr(dr("tm_anno"))))
                command.Parameters.Add(CreateParam(factory, "@serie", DbType.String, 3, NTSCStr(dr("tm_serie"))))
                command.Parameters.Add(CreateParam(factory, "@numdoc", DbType.Int32, Nothing, NTSCStr(dr("tm_numdoc"))))
                command.Parameters.Add(CreateParam(factory, "@Operaz", DbType.String, 1, "I"))
                command.Parameters.Add(CreateParam(factory, "@Rielab_DatiCig", DbType.String, 1, "N"))
                command.Parameters.Add(CreateParam(factory, "@Rielab_DatiBollo", DbType.String, 1, "N"))
                command.Parameters.Add(CreateParam(factory, "@ForzaScadSaldate", DbType.String, 1, IIf(bForzaScadSaldate, "S", "N").ToString))
                command.Parameters.Add(CreateParam(factory, "@Id_DatiGenerali", DbType.Int32, Nothing, 0))
                command.Parameters.Add(CreateParam(factory, "@PopolazioneBeneficiario", DbType.String, 1, NTSCStr(IIf(bPopolaBeneficiario, "S", "N"))))
                command.Parameters.Add(CreateParam(factory, "@AddNoteADescr", DbType.String, 1, NTSCStr(IIf(bAddNoteADescrRiga, "S", "N"))))
                command.Parameters.Add(CreateParam(factory, "@DuplicaDatiOrdineInDatiRicezione", DbType.String, 1, NTSCStr(IIf(bDuplicatoDatiOrdineInDatiRicez, "S", "N"))))
                command.Parameters.Add(CreateParam(factory, "@moduloCOGEAttivo", DbType.String, 1, NTSCStr(IIf(bmoduloCOGEAttivo, "S", "N"))))
                command.Parameters.Add(CreateParam(factory, "@StringaDescrRigaVuota", DbType.String, 50, sStringaDescrRigaVuota))
                command.Parameters.Add(CreateParam(factory, "@moduloCONAIAttivo", DbType.String, 1, NTSCStr(IIf(bmoduloCONAIAttivo, "S", "N"))))
                ' @Id_DatiGenerali goes in as 0 and is InputOutput, so the procedure can hand back
                ' the id it creates.
                command.Parameters("@Id_DatiGenerali").Direction = ParameterDirection.InputOutput

                ' A return of -1 from ExecuteSP counts as failure: the transaction is undone, the
                ' connection closed and an NTSException raised. The catch block below checks
                ' IsInTrans and the connection state again before acting.
                If ExecuteSP(command, , myConn) = -1 Then
                    If Me.IsInTrans Then AnnullaTrans()
                    myConn.Close()
                    Throw New NTSException(oApp.Tr(Me, 0, "Si è verificato un errore - Routine: InserisciFatture"))
                End If

                Dim identityGenerato As Int32
                ' An id is recorded only when the output is not DBNull and parses as Int32, so
                ' l_idDatiGenerali can end up shorter than drRows.
                If Not IsDBNull(command.Parameters("@Id_DatiGenerali").Value) AndAlso Int32.TryParse(command.Parameters("@Id_DatiGenerali").Value.ToString, identityGenerato) Then
                    l_idDatiGenerali.Add(identityGenerato)
                End If

                ' Without the override, documents with tm_tipo 'P' get hh_obbl_CIG 'N' and all
                ' others get 'S'. Example: tipo 'A' gives 'S' and tipo 'P' gives 'N'.
                If statoDeselezionaSpuntaCig.ToUpper <> "S" Then

                    strSQL = "UPDATE HHNTSPJ_FE_TestMag " & _
                                  "  SET hh_obbl_CIG = " & CStrSQL(IIf(NTSCStr(dr("tm_tipo")) = "P", "N", "S")) & _
                                  " WHERE codditt =" & CStrSQL(NTSCStr(dr("codditt"))) & _
                                  "  AND hh_tipork =" & CStrSQL(NTSCStr(dr("tm_tipork"))) & _
                                  "  AND hh_anno =" & NTSCInt(dr("tm_anno")) & _
                                  "  AND hh_serie =" & CStrSQL(NTSCStr(dr("tm_serie"))) & _
                                  "  AND hh_numdoc =" & NTSCInt(dr("tm_numdoc"))

                Else

                    strSQL = "UPDATE HHNTSPJ_FE_TestMag " & _
                                  "  SET hh_obbl_CIG = 'N'" & _
                                  " WHERE codditt =" & CStrSQL(NTSCStr(dr("codditt"))) & _
                                  "  AND hh_tipork =" & CStrSQL(NTSCStr(dr("tm_tipork"))) & _
                                  "  AND hh_anno =" & NTSCInt(dr("tm_anno")) & _
                                  "  AND hh_serie =" & CStrSQL(NTSCStr(dr("tm_serie"))) & _
                                  "  AND hh_numdoc =" & NTSCInt(dr("tm_numdoc"))

                End If

                ' Runs on myConn so the update belongs to the same transaction as the procedure
                ' call for that row.
                Me.Execute(strSQL, , myConn)

            Next

            ' Committed only after every row has been processed.
            ChiudiTrans()

            Return True

        Catch ex As Exception

            If Me.IsInTrans Then AnnullaTrans()
            ' The connection is closed only if it exists and is open; myConn is still Nothing when
            ' the failure came from ApriDB itself.
            If myConn IsNot Nothing AndAlso myConn.State = ConnectionState.Open Then myConn.Close()

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Shorter overload: calls the full version and discards the causali table, the
    ''' HHNTSPJ_FE_TabTipork row and the header row it also returns.
    ''' </summary>
    Public Overridable Function GetTabelleFatturazione(ByVal idBusiness As Integer, ByRef drTestmag As DataRow, _
                                                       ByRef drDatiGenerali As DataRow, ByRef dtLineeDett As DataTable, _
                                                       ByRef dtRiepilogo As DataTable, ByRef dtCassaPrev As DataTable, _
                                                       ByRef dtScontiTesta As DataTable, ByRef dtOrdine As DataTable, _
                                                       ByRef dtContratto As DataTable, ByRef dtConvenzione As DataTable, _
                                                       ByRef dtRicezione As DataTable, ByRef dtFattColleg As DataTable, _
                                                       ByRef dtSal As DataTable, ByRef dtDdt As DataTable, _
                                                       ByRef dtTrasp As DataTable, ByRef dtDatiPagamento As DataTable, _
                                                       ByRef dtAllegati As DataTable, ByRef strErrore As String) As Boolean

        Dim drCausali As DataRow = Nothing
        Dim drHeader As DataRow = Nothing
        Dim dtCausali As DataTable = Nothing

        Return Me.GetTabelleFatturazione(idBusiness, drTestmag, drDatiGenerali, dtLineeDett, dtRiepilogo, dtCassaPrev, dtScontiTesta, dtOrdine, dtContratto, dtConvenzione, dtRicezione, dtFattColleg, dtSal, dtDdt, dtTrasp, dtDatiPagamento, dtAllegati, dtCausali, drCausali, drHeader, strErrore)

    End Function

    ''' <summary>
    ''' Fills every output for one Id_DatiGenerali with SELECT * reads. Required: the TestMag and
    ''' DatiGenerali rows, plus at least one DettLinee row and one DatiRiepilogo row. If one is
    ''' missing, strErrore names the table and the result is False, with the later outputs
    ''' untouched. On an exception, strErrore holds ex.ToString and the function falls through to
    ''' its default False.
    ''' </summary>
    Public Overridable Function GetTabelleFatturazione(ByVal idBusiness As Integer, ByRef drTestmag As DataRow, _
                                                       ByRef drDatiGenerali As DataRow, ByRef dtLineeDett As DataTable, _
                                                       ByRef dtRiepilogo As DataTable, ByRef dtCassaPrev As DataTable, _
                                                       ByRef dtScontiTesta As DataTable, ByRef dtOrdine As DataTable, _
                                                       ByRef dtContratto As DataTable, ByRef dtConvenzione As DataTable, _
                                                       ByRef dtRicezione As DataTable, ByRef dtFattColleg As DataTable, _
                                                       ByRef dtSal As DataTable, ByRef dtDdt As DataTable, _
                                                       ByRef dtTrasp As DataTable, ByRef dtDatiPagamento As DataTable, _
                                                       ByRef dtAllegati As DataTable, ByRef dtCausali As DataTable, _
                                                       ByRef drTipork As DataRow, ByRef drHeader As DataRow, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        Dim dttTabIva As DataTable = Nothing
        ' Reset first so the caller never keeps rows from an earlier call when the lookups below
        ' find nothing.
        drTipork = Nothing
        drHeader = Nothing

        Try

            ' dttTabIva is a scratch table reused for the single-row lookups; only the first row
            ' of each result is kept.
            strSQL = "SELECT * FROM HHNTSPJ_FE_TestMag WHERE hh_id_DatiGenerali =" & idBusiness
            dttTabIva = OpenRecordset(strSQL)
            If dttTabIva.Rows.Count > 0 Then
                drTestmag = dttTabIva.Rows(0)
            Else
                strErrore = "La tabella HHNTSPJ_FE_TestMag non contiene id: " & idBusiness
                Return False
            End If

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiGenerali WHERE id_DatiGenerali =" & idBusiness
            dttTabIva = OpenRecordset(strSQL)
            If dttTabIva.Rows.Count > 0 Then
                drDatiGenerali = dttTabIva.Rows(0)
            Else
                strErrore = "La tabella HHNTSPJ_FE_DatiGenerali non contiene id: " & idBusiness
                Return False
            End If

            strSQL = "SELECT * FROM HHNTSPJ_FE_DettLinee WHERE id_DatiGenerali =" & idBusiness
            dtLineeDett = OpenRecordset(strSQL)
            If dtLineeDett.Rows.Count <= 0 Then
                ' Appended rather than assigned, so any text the caller left in strErrore stays in
                ' front of this message.
                strErrore = strErrore & "la tabella HHNTSPJ_FE_DettLinee non contiene righe"
                Return False
            End If

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiRiepilogo WHERE id_DatiGenerali =" & idBusiness
            dtRiepilogo = OpenRecordset(strSQL)
            If dtRiepilogo.Rows.Count = 0 Then
                strErrore = strErrore & "La tabella HHNTSPJ_FE_DatiRiepilogo non contiene righe"
                Return False
            End If

            'TABELLA HHNTSPJ_FE_DatiCassaPrev

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiCassaPrev WHERE id_DatiGenerali =" & idBusiness
            ' From here on an empty table is accepted. Cassa previdenziale, header discounts,
            ' order, contract, convenzione, reception, linked invoices, SAL, DDT, transport,
            ' payment, attachments and causali are all optional sections.
            dtCassaPrev = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_ScontoMAggTesta

            strSQL = "SELECT * FROM HHNTSPJ_FE_ScontoMaggTesta WHERE id_DatiGenerali =" & idBusiness
            dtScontiTesta = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_DatiOrdineAcq

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiOrdineAcq WHERE id_DatiGenerali =" & idBusiness
            dtOrdine = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_DatiContratto

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiContratto WHERE id_DatiGenerali =" & idBusiness
            dtContratto = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_DatiConvenzione

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiConvenzione WHERE id_DatiGenerali =" & idBusiness
            dtConvenzione = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_DatiRicezione

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiRicezione WHERE id_DatiGenerali =" & idBusiness
            dtRicezione = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_DatiFattureColl

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiFattureColl WHERE id_DatiGenerali =" & idBusiness
            dtFattColleg = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_DatiSal

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiSal WHERE id_DatiGenerali =" & idBusiness
            dtSal = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_DatiDdt

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiDdt WHERE id_DatiGenerali =" & idBusiness
            dtDdt = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_DatiTrasporto

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiTrasporto WHERE id_DatiGenerali =" & idBusiness
            dtTrasp = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_DatiPagamento

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiPagamento WHERE id_DatiGenerali =" & idBusiness
            dtDatiPagamento = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_Allegati

            strSQL = "SELECT * FROM HHNTSPJ_FE_Allegati WHERE id_DatiGenerali =" & idBusiness
            dtAllegati = OpenRecordset(strSQL)

            'TABELLA HHNTSPJ_FE_Causali

            strSQL = "SELECT * FROM HHNTSPJ_FE_Causali WHERE ID_DatiGenerali =" & idBusiness
            dtCausali = OpenRecordset(strSQL)

            ' The type row is looked up by the console row's hh_tipodoc, not by hh_tipork. When
            ' nothing matches, drTipork stays Nothing and the result is still True.
            strSQL = "SELECT * FROM HHNTSPJ_FE_TabTipork " & _
                     " where hh_tipork = " & CStrSQL(NTSCStr(drTestmag("hh_tipodoc")))
            dttTabIva = OpenRecordset(strSQL)

            If dttTabIva.Rows.Count > 0 Then
                drTipork = dttTabIva.Rows(0)
            End If

            ' The header row is optional in the same way: Nothing when absent, without affecting
            ' the result.
            strSQL = "SELECT * FROM HHNTSPJ_FE_Header WHERE id_DatiGenerali =" & idBusiness
            dttTabIva = OpenRecordset(strSQL)

            If dttTabIva.Rows.Count > 0 Then
                drHeader = dttTabIva.Rows(0)
            End If

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try

    End Function

    ''' <summary>
    ''' Reads the line references of one purchase-order section: HHNTSPJ_FE_RifNuLinOrdAcq rows for
    ''' the document and the given Id_DatiOrdineAcquisto, the same key DatiOrdineAcq_Salva uses. An
    ''' empty table is a normal result. Errors go to strErrore and the function falls to False.
    ''' </summary>
    Public Overridable Function GetRifNumLineaOrdAcq(ByVal idBusiness As Integer, ByVal idOrdineAcq As Integer, ByRef dtRifOrdAcq As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try

            'TABELLA GetRifNumLineaOrdAcq
            strSQL = "SELECT * FROM HHNTSPJ_FE_RifNuLinOrdAcq WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DatiOrdineAcquisto = " & idOrdineAcq
            dtRifOrdAcq = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function

    ''' <summary>
    ''' Same pattern for contract sections: HHNTSPJ_FE_RifNuLinContr rows for the document and
    ''' Id_DatiContratto, with the same error contract as GetRifNumLineaOrdAcq.
    ''' </summary>
    Public Overridable Function GetRifNumLineaContr(ByVal idBusiness As Integer, ByVal idContratto As Integer, ByRef dtRifContr As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM HHNTSPJ_FE_RifNuLinContr WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DatiContratto = " & idContratto
            dtRifContr = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function
    ''' <summary>
    ''' Same pattern for convenzione sections, reading HHNTSPJ_FE_RifNuLinConv by
    ''' Id_DatiConvenzione.
    ''' </summary>
    Public Overridable Function GetRifNumLineaConvenzione(ByVal idBusiness As Integer, ByVal idConvenzione As Integer, ByRef dtRifConvenz As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM HHNTSPJ_FE_RifNuLinConv WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DatiConvenzione = " & idConvenzione
            dtRifConvenz = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function
    ''' <summary>
    ''' Same pattern for reception sections, reading HHNTSPJ_FE_RifNuLinDatiRic by Id_DatiRicezione.
    ''' </summary>
    Public Overridable Function GetRifNumLineaRicezione(ByVal idBusiness As Integer, ByVal idRicezione As Integer, ByRef dtRifRicezione As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM HHNTSPJ_FE_RifNuLinDatiRic WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DatiRicezione = " & idRicezione
            dtRifRicezione = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function
    ''' <summary>
    ''' Same pattern for linked-invoice sections, reading HHNTSPJ_FE_RifNuLinDtFtCol by
    ''' Id_DatiFattureCollegate.
    ''' </summary>
    Public Overridable Function GetRifNumLineaFattColl(ByVal idBusiness As Integer, ByVal idFattColl As Integer, ByRef dtRifFattColl As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        'TABELLA GetRifNumLineaFattColl
        Try

            strSQL = "SELECT * FROM HHNTSPJ_FE_RifNuLinDtFtCol WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DatiFattureCollegate = " & idFattColl
            dtRifFattColl = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function

    ''' <summary>
    ''' Reads the HHNTSPJ_FE_DatiDdt_Dett rows of the document whose Id_DatiDdt_Dett equals idDdt;
    ''' empty is a normal result and errors go to strErrore.
    ''' </summary>
    Public Overridable Function GetDettaglioDdt(ByVal idBusiness As Integer, ByVal idDdt As Integer, ByRef dtDettDdt As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        'TABELLA GetDettaglioDdt
        Try

            strSQL = "SELECT * FROM HHNTSPJ_FE_DatiDdt_Dett WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DatiDdt_Dett = " & idDdt
            dtDettDdt = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function

    ''' <summary>
    ''' Reads the article codes of one detail line: HHNTSPJ_FE_CodiceArticolo rows for the document
    ''' with Id_DettaglioLinee equal to idLinea.
    ''' </summary>
    Public Overridable Function GetCodiciArticolo(ByVal idBusiness As Integer, ByVal idLinea As Integer, ByRef dtCodArticolo As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM HHNTSPJ_FE_CodiceArticolo WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DettaglioLinee = " & idLinea
            dtCodArticolo = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function

    ''' <summary>
    ''' Reads the discounts and surcharges of one detail line from HHNTSPJ_FE_ScontoMaggRighe, keyed
    ''' like GetCodiciArticolo.
    ''' </summary>
    Public Overridable Function GetScontiRiga(ByVal idBusiness As Integer, ByVal idLinea As Integer, ByRef dtScontiRiga As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM HHNTSPJ_FE_ScontoMaggRighe WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DettaglioLinee = " & idLinea
            dtScontiRiga = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function

    ''' <summary>
    ''' Reads the other management data of one detail line from HHNTSPJ_FE_AltriDatiGest, keyed like
    ''' GetCodiciArticolo.
    ''' </summary>
    Public Overridable Function GetAltriDati(ByVal idBusiness As Integer, ByVal idLinea As Integer, ByRef dtAltriDati As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try


            strSQL = "SELECT * FROM HHNTSPJ_FE_AltriDatiGest WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DettaglioLinee = " & idLinea
            dtAltriDati = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function

    ''' <summary>
    ''' Reads the instalment details of one payment section: HHNTSPJ_FE_DettPagamento rows for the
    ''' document and Id_DatiPagamento.
    ''' </summary>
    Public Overridable Function GetDettaglioPagamento(ByVal idBusiness As Integer, ByVal idDatiPagamento As Integer, ByRef dtDettPagamento As DataTable, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""

        Try

            'TABELLA GetDettaglioPagamento
            strSQL = "SELECT * FROM HHNTSPJ_FE_DettPagamento WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DatiPagamento = " & idDatiPagamento
            dtDettPagamento = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function

    ''' <summary>
    ''' Runs SP_HHNTSPJ_FE_fcancella for the id through Execute with no connection passed. Returns
    ''' True on success; errors go to strErrore and the function falls to False.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaInBusiness(ByVal idBusiness As Integer, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try

            'TABELLA CancellazioneFatturaInBusiness - nell'sp all'interno vengono cancellate tutte le tabelle con id_DatiGenerali= idBusiness
            strSQL = "EXEC dbo.SP_HHNTSPJ_FE_fcancella " & idBusiness
            Execute(strSQL)

            Return True

        Catch ex As Exception

            strErrore = ex.ToString

        End Try
    End Function

    ''' <summary>
    ''' Writes the editable console fields of one grid row back to HHNTSPJ_FE_TestMag, matched on
    ''' hh_Id_DatiGenerali. The fields are the CIG flag, bollo amount, business-file id, notes,
    ''' beneficiary, causale, note description and simulated XML path; other columns are untouched.
    ''' The row must contain all of these columns. Errors are rethrown.
    ''' </summary>
    Public Overridable Function SalvaDatiRigaBusiness(ByVal dr As DataRow) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "UPDATE HHNTSPJ_FE_TestMag" & _
                        " SET hh_Obbl_CIG = " & CStrSQL(NTSCStr(dr("hh_Obbl_Cig"))) & _
                            ", hh_xxbollo = " & CDblSQL(NTSCDec(dr("hh_xxbollo"))) & _
                            ", hh_Id_BusinessFile = " & NTSCInt(dr("hh_id_BusinessFile")) & _
                            ", hh_note = " & CStrSQL(NTSCStr(dr("hh_note"))) & _
                            ", hh_beneficiario = " & CStrSQL(NTSCStr(dr("hh_beneficiario"))) & _
                            ", hh_causale = " & CStrSQL(NTSCStr(dr("hh_causale"))) & _
                            ", hh_note_descr = " & CStrSQL(NTSCStr(dr("hh_note_descr"))) & _
                            ", hh_path_xml_sim=" & CStrSQL(NTSCStr(dr("hh_path_xml_sim"))) & _
                     " WHERE hh_Id_DatiGenerali =" & NTSCInt(dr("hh_Id_DatiGenerali"))
            ' One UPDATE per call, run without a connection or transaction passed in.
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Joins the distinct CausaleAtt values of HH_SIFE_CausaliAttive for the chosen type into one
    ''' comma list. Example: rows "A" and "B" give "A,B", and no rows give an empty string. causali
    ''' is cleared before the query runs.
    ''' </summary>
    Public Overridable Function GetCausali(ByVal tipo As EnumTipoCausali, ByRef causali As String) As Boolean
        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing
        Dim strTipoDoc As String = ""

        Try

            causali = ""

            If tipo = EnumTipoCausali.CAUSALI_FATTURA Then
                strTipoDoc = "F"
            ElseIf tipo = EnumTipoCausali.CAUSALI_NOTACREDITO Then
                strTipoDoc = "N"
            End If

            strSQL = "SELECT DISTINCT CausaleAtt FROM HH_SIFE_CausaliAttive WHERE TipoDocAtt=" & CStrSQL(strTipoDoc)

            dt = OpenRecordset(strSQL)

            For i As Integer = 0 To dt.Rows.Count - 1
                If causali = "" Then
                    causali = dt.Rows(i)("CausaleAtt").ToString
                Else
                    causali &= "," & dt.Rows(i)("CausaleAtt").ToString
                End If
            Next

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Reads hh_ver and hh_prog from the first row of HHNTSPJ_FE_Release. A missing table or any
    ''' exception gives False. An existing but empty table gives True, with both outputs left as the
    ''' caller passed them.
    ''' </summary>
    Public Overridable Function GetDbVer(ByRef sDbVer As String, ByRef sDbProg As String) As Boolean

        Dim strSQL As String = ""
        Dim tabella As String = "HHNTSPJ_FE_Release"
        Dim dt As New DataTable
        Dim blnRet As Boolean = True

        Try
            If Me.GetTableStructure(tabella, False, dt) = True Then
                strSQL = "SELECT * FROM HHNTSPJ_FE_Release "
                dt = OpenRecordset(strSQL)
                If dt.Rows.Count > 0 Then
                    sDbVer = dt.Rows(0)("hh_ver").ToString
                    sDbProg = dt.Rows(0)("hh_prog").ToString
                End If
            Else
                blnRet = False
            End If
            Return blnRet
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the rows of one search run into ds as DT_IMPORT_RICERCA, adding the type description,
    ''' testmag total, customer name and fiscal codes, and tipobf description. The INNER JOIN to
    ''' testmag drops Ricerca rows whose document no longer exists. anagra is joined on the stored
    ''' tm_conto, which RicercaFattureDaInserire fills with the resolved billing account. dbConn is
    ''' passed so the read runs on the connection that inserted the rows.
    ''' </summary>
    Public Overridable Function ApriRicerca(ByVal instid As Integer, ByRef ds As DataSet, ByRef dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TP.hh_descr as xx_tipork, F.*, TM.tm_totdoc as xx_totale, " & _
                     "AN.an_descr1 as xx_ragsoc, AN.an_codfis as xx_codfisc, AN.an_pariva as xx_pariva, " & _
                     "BF.tb_destpbf AS xx_tipobf " & _
                     "FROM HHNTSPJ_FE_Ricerca F " & _
                     "LEFT JOIN anagra AN ON F.codditt=an.codditt And F.tm_conto=an.an_conto " & _
                     "INNER JOIN testmag AS TM ON F.codditt = TM.codditt And F.tm_tipork = TM.tm_tipork " & _
                     "And F.tm_anno = TM.tm_anno And F.tm_serie = TM.tm_serie And F.tm_numdoc = TM.tm_numdoc " & _
                     "LEFT JOIN tabtpbf AS BF ON F.codditt = BF.codditt And F.tm_tipobf = BF.tb_codtpbf " & _
                     "LEFT JOIN HHNTSPJ_FE_TabTipork AS TP ON F.hh_tipoDoc = tp.hh_tipork " & _
                     "WHERE F.tm_instid=" & instid

            Me.OpenRecordset(strSQL, , DT_IMPORT_RICERCA, ds, dbConn)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Finds documents ready for import in the given ranges, logs every failing one with a reason
    ''' code, stores the passing ones under a new instid and loads both lists into ds. All checks
    ''' share one FROM/WHERE fragment, strSQLFrom. Each check string is first run negated to list
    ''' and log rejects, then ANDed with the others in the final INSERT. Everything after the
    ''' connection opens runs in one transaction, so a failure undoes both the logs and the insert.
    ''' instid is returned for later calls such as CancellaRicerca.
    ''' </summary>
    Public Overridable Function RicercaFattureDaInserire(ByVal moduloCogeAttivo As Boolean, ByVal codditt As String, ByVal anno As Integer, ByVal tipoDoc As String, _
                                         ByVal daSerie As String, ByVal aSerie As String, ByVal daNumero As Integer, ByVal aNumero As Integer, ByVal daConto As Integer, _
                                         ByVal aConto As Integer, ByVal daData As Date, ByVal aData As Date, ByVal bFatturaSemplificata As Boolean, _
                                         ByVal filtroFattSemplificata As String, ByRef ds As DataSet, ByRef strLog As String, ByRef instid As Integer) As Boolean

        Dim strSQL As String = ""
        Dim strSQLIns As String = ""
        Dim strSQLSel As String = ""
        Dim strSQLSelScarti As String = ""
        Dim strSQLFrom As String = ""
        Dim strSQLWhereErrori As String = ""
        Dim strSQLWhereErrori101 As String = ""
        Dim strSQLWhereErrori103 As String = ""
        Dim strSQLWhereErrori104 As String = ""
        Dim strSQLWhereErrori105 As String = ""
        Dim strSQLWhereErrori106 As String = ""
        Dim strSQLWhereErrori107 As String = ""
        Dim dttRelease As DataTable = Nothing

        'Serve il param per reperire lo scarto in [AggiornaDocumentiEsclusiDaImport]
        Dim dbConn As DbConnection = Nothing

        'Param per [AggiornaDocumentiEsclusiDaImport]
        Dim strCodScarto As String = ""
        Dim strDesScarto As String = ""

        Dim strSql_PopolaTabScarti As String = ""
        Dim strSql_PopolaTabScartiDoc As String = ""

        Dim dtRiepilogoIvaNonMappati As DataTable
        Dim strMsg As String = ""
        Dim strElencoNatICodiciIvaField As String = ""

        Dim drNonCensiti_Prima As DataRow
        Dim drDocEscluse_NonCoge As DataRow
        Dim drDocEsclusoa004 As DataRow
        Dim drDocEscluseAutofattDaffF As DataRow

        Dim numRelase As Integer = 0

        Dim vstrValore As String = ""
        Dim vstrDescrizione As String = ""
        Dim vstrGruppo As String = ""

        Dim dtm_inizio_fatt_elettr_est As Date
        Dim dtm_inizio_fatt_elettr_pa As Date
        Dim dtm_inizio_fatt_elettr_priv As Date

        Try

            strSQL = "SELECT top (1) [rel_maior] " & _
                     " FROM [release] "
            dttRelease = Me.OpenRecordset(strSQL, DBTIPO.DBPRC)
            numRelase = CLN__STD.NTSCInt(dttRelease.Rows(0).Item(0))

            ' The new search number is the highest stored tm_instid plus one, or 1 on an empty
            ' table; example: highest 41 gives 42. It is read before the transaction opens.
            strSQL = "SELECT IsNull(MAX(tm_instid),0) FROM HHNTSPJ_FE_Ricerca "
            dttRelease = Me.OpenRecordset(strSQL)

            instid = CLN__STD.NTSCInt(dttRelease.Rows(0).Item(0)) + 1

            ' Reads the electronic-invoicing start dates for foreign, PA and private customers.
            ' GetParamFE returns False when the company has no such parameter, and the fixed
            ' fallback in the Else branch is used instead.
            If Me.GetParamFE(codditt, 0, "inizioFEEstero", vstrValore, vstrDescrizione, vstrGruppo) Then
                dtm_inizio_fatt_elettr_est = CLN__STD.NTSCDate(vstrValore)
            Else
                dtm_inizio_fatt_elettr_est = CLN__STD.NTSCDate("01/01/2019")
            End If
            dtm_inizio_fatt_elettr_pa = New Date
            If Me.GetParamFE(codditt, 0, "inizioFEPA", vstrValore, vstrDescrizione, vstrGruppo) Then
                dtm_inizio_fatt_elettr_pa = CLN__STD.NTSCDate(vstrValore)
            Else
                dtm_inizio_fatt_elettr_pa = CLN__STD.NTSCDate("06/06/2014")
            End If

            dtm_inizio_fatt_elettr_priv = New Date
            If Me.GetParamFE(codditt, 0, "inizioFEPR", vstrValore, vstrDescrizione, vstrGruppo) Then
                dtm_inizio_fatt_elettr_priv = CLN__STD.NTSCDate(vstrValore)
            Else
                dtm_inizio_fatt_elettr_priv = CLN__STD.NTSCDate("01/01/2019")
            End If

            ' From here on, the same connection and transaction carry the reject logs, the insert,
            ' ApriRicerca and ApriScarti.
            dbConn = ApriDB()
            Me.ApriTrans(dbConn)

            ' Column list of HHNTSPJ_FE_Ricerca; strSQLSel must produce its values in exactly this
            ' order.
            strSQLIns = "INSERT INTO HHNTSPJ_FE_Ricerca " & vbCrLf & _
                        "   (   tm_instid, codditt, tm_selezionato, " & vbCrLf & _
                        "       tm_tipork, tm_anno, tm_serie, tm_numdoc,  " & vbCrLf & _
                        "       tm_conto, tm_datdoc, tm_tipobf, tm_tipo, hh_tipoDoc) " & vbCrLf
            ' Values written to Ricerca: instid as a literal, and every row preselected ('S').
            ' tm_conto gets the resolved billing account from Fnc_HHNTSPJ_FE_Conto, not the
            ' document account. tm_tipo prefers EXTA over EXT. hh_tipoDoc becomes '1' for self
            ' billing, '2' for autofattura, otherwise the document's tm_tipork. DISTINCT collapses
            ' duplicates produced by the joins.
            strSQLSel = " SELECT DISTINCT " & vbCrLf & _
                           instid & " , f.codditt, 'S' AS selez, " & vbCrLf & _
                        " f.tm_tipork, f.tm_anno, f.tm_serie, f.tm_numdoc,  " & vbCrLf & _
                        " CONTO.hh_conto, f.tm_datdoc, f.tm_tipobf, isnull(EXTA.hh_tipo,EXT.hh_tipo),  " & vbCrLf & _
                        " CASE WHEN pafe.hh_codice = 'tipoBollaFatturaSelfBilling' Then '1' " & vbCrLf & _
                        "   WHEN pafe.hh_codice = 'tipoBollaFatturaAutofattura' Then '2' " & vbCrLf & _
                        "   ELSE f.tm_tipork " & vbCrLf & _
                        " End"
            ' Columns selected by every reject query. AggiornaDocumentiEsclusiDaImport needs the
            ' key columns, and the E007 message reads an_codfis and an_pariva.
            strSQLSelScarti = " SELECT DISTINCT " & vbCrLf & _
                          " f.codditt, f.tm_flcont, " & vbCrLf & _
                          " an.an_conto, an.an_descr1, an.an_pariva, an.an_codfis, an.an_persfg, " & vbCrLf & _
                          " f.tm_tipork, f.tm_anno, f.tm_serie, f.tm_numdoc,  " & vbCrLf & _
                          " f.tm_datdoc, f.tm_conto, f.tm_tipobf,  " & vbCrLf & _
                          " f.tm_totdoc, f.tm_abbuono, f.tm_flcont, tp.hh_descr as xx_tipork," & vbCrLf & _
                          " f.tm_codbanc, f.tm_codpaga, pg.tb_despaga, tb.*"
            ' Shared joins and inclusive range filters. The (dummy CROSS APPLY ...) pairs act as
            ' optional joins, so documents without a TestMagC or anagra row are kept with null
            ' columns. anagra matches the resolved account. Without one it uses tm_contfatt when
            ' COGE is on and tm_contfatt is non-zero, else tm_conto; example: COGE on, no resolved
            ' account, tm_contfatt 500 gives an_conto 500. EXT2 matches only with COGE on and a
            ' non-zero tm_coddest; EXT then uses destdiv 0 unless EXT2 matched.
            strSQLFrom = " FROM TestMag as F " & vbCrLf & _
                      "   Left join (Select '' AS tm_numdocex) AS dummy " & vbCrLf & _
                      "   CROSS APPLY " & vbCrLf & _
                      "   (Select codditt, tm_anno, tm_tipork, tm_serie, tm_numdoc, " & vbCrLf & _
                      "       isnull(LTrim(tm_numdocex),'') as numdocex FROM TestMagC) AS FC " & vbCrLf & _
                      "       on F.codditt = FC.codditt And F.tm_anno = FC.tm_anno And F.tm_tipork = FC.tm_tipork And F.tm_serie = FC.tm_serie " & vbCrLf & _
                      "       And F.tm_numdoc = FC.tm_numdoc " & vbCrLf & _
                      "   Left Join tabtpbf AS bf ON F.codditt = bf.codditt And F.tm_tipobf = bf.tb_codtpbf " & vbCrLf & _
                      "   Left Join HHNTSPJ_FE_Parametri As pafe " & vbCrLf & _
                      "       On pafe.codditt = bf.codditt And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15)) " & vbCrLf & _
                      "       And pafe.hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura') " & vbCrLf & _
                      "   Left Join HHNTSPJ_FE_Parametri As pafe2       " & vbCrLf & _
                      "       On pafe2.codditt = bf.codditt        " & vbCrLf & _
                      "       And pafe2.hh_codice = 'contoClienteDitta' " & vbCrLf & _
                      "       And ISNUMERIC(rtrim(ltrim(pafe2.hh_valore)) + 'e0') = 1" & vbCrLf & _
                      "   OUTER APPLY dbo.Fnc_HHNTSPJ_FE_Conto(F.codditt,F.tm_tipork,F.tm_anno,F.tm_serie ,F.tm_numdoc," & CStrSQL(IIf(moduloCogeAttivo, "S", "N")) & ", CASE WHEN pafe.hh_valore Is Not null THEN 'S' ELSE 'N' end) As CONTO " & vbCrLf & vbCrLf & _
                      "   /* Caso : [CONTO.hh_conto Is NULL]     ==> [E' prevista la presenza della reg. in PNota] ma la Reg. non esiste" & vbCrLf & _
                      "      Caso : [CONTO.hh_conto Is Not NULL] ==> [E' prevista la presenza della reg. in PNota] e la Reg. esiste" & vbCrLf & _
                      "                                              oppure" & vbCrLf & _
                      "                                              [Non è prevista la presenza della reg. in PNota]" & vbCrLf & _
                      "   */" & vbCrLf & vbCrLf & _
                      "   -- Leggo da anagra i dati del conto di fatturazione" & vbCrLf & _
                      "   Left Join " & vbCrLf & _
                      "       (SELECT NULL AS an_coduffpa, NULL as an_emailpec) AS dummycli " & vbCrLf & _
                      "       CROSS APPLY " & vbCrLf & _
                      "       (select " & vbCrLf & _
                      "           codditt,an_conto,an_persfg,an_pariva,an_codfis,an_tpsogiva,an_descr1," & vbCrLf & _
                      "           ltrim(rtrim(ISNULL(an_coduffpa,''))) as cod_dest," & vbCrLf & _
                      "           Case when an_tpsogiva in ('I','E','R') Then 'S' else 'N' end as sog_estero" & vbCrLf & _
                      "        from anagra" & vbCrLf & _
                      "       ) an " & vbCrLf & _
                      "       On " & vbCrLf & _
                      "           F.codditt=an.codditt " & vbCrLf & _
                      "           And (" & vbCrLf & _
                      "               ( CONTO.hh_conto Is Not NULL And CONTO.hh_conto=an.an_conto) " & vbCrLf & _
                      "               Or ( CONTO.hh_conto Is NULL And an_conto = " & vbCrLf & _
                      "                   case " & vbCrLf & _
                      "                   when (" & CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CStrSQL("1") & " and tm_contfatt<>0) THEN tm_contfatt " & vbCrLf & _
                      "                   else tm_conto " & vbCrLf & _
                      "                   end " & vbCrLf & _
                      "               )) " & vbCrLf & vbCrLf & _
                      "   -- caso : in anagraext è censita la destinazione diversa e <>0 e conto di fatturazione = conto documento" & vbCrLf & vbCrLf & _
                      "   Left Join HHNTSPJ_vw_AnagraExt EXT2 " & vbCrLf & _
                      "       On CONTO.codditt = EXT2.codditt " & vbCrLf & _
                      "       And (" & vbCrLf & _
                      "              ( " & CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CStrSQL("1") & " And EXT2.hh_conto = an.an_conto  And an.an_conto = f.tm_conto)" & vbCrLf & _
                      "           Or ( " & CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CStrSQL("0") & " And EXT2.hh_conto = f.tm_conto)" & vbCrLf & _
                      "       )" & vbCrLf & _
                      "       And EXT2.hh_destdiv = f.tm_coddest" & vbCrLf & _
                      "       And case when " & CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CStrSQL("1") & " Then f.tm_coddest else 0 end <> 0" & vbCrLf & _
                      "       And EXT2.hh_stato = 'A'  " & vbCrLf & vbCrLf & _
                      "   -- caso : se in EXT2 ...." & vbCrLf & vbCrLf & _
                      "   LEFT Join HHNTSPJ_vw_AnagraExt EXT  " & vbCrLf & _
                      "       On f.codditt=EXT.codditt  " & vbCrLf & _
                      "       And an.an_conto = EXT.hh_conto" & vbCrLf & _
                      "       And (" & vbCrLf & _
                      "           (EXT2.codditt Is NULL And EXT.hh_destdiv = 0)" & vbCrLf & _
                      "           Or (EXT2.codditt Is Not NULL And EXT.hh_destdiv = case when " & CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CStrSQL("1") & " Then f.tm_coddest else 0 end)" & vbCrLf & _
                      "           )" & vbCrLf & _
                      "       And EXT.hh_stato = 'A'  " & vbCrLf & _
                      "   LEFT Join HHNTSPJ_vw_AnagraExt EXTA         On f.codditt=EXTA.codditt         AND pafe.hh_valore Is Not null AND EXTA.hh_conto = cast(pafe2.hh_valore as int)       And EXTA.hh_stato = 'A'    LEFT JOIN HHNTSPJ_FE_TabTipork AS tp ON F.tm_tipork = tp.hh_tipork and tp.hh_import = 'S'" & vbCrLf & _
                      "  LEFT JOIN tabpaga AS pg ON F.tm_codpaga= pg.tb_codpaga " & vbCrLf & _
                      "  LEFT JOIN tabbanc AS tb ON F.codditt = tb.codditt AND F.tm_codbanc = tb.tb_codbanc " & _
                      " WHERE F.codditt=" & CStrSQL(codditt) & vbCrLf & _
                      "   AND F.tm_serie BETWEEN " & CStrSQL(daSerie) & " AND " & CStrSQL(aSerie) & vbCrLf & _
                      "   AND F.tm_numdoc BETWEEN " & daNumero & " AND " & aNumero & vbCrLf & _
                      "   AND F.tm_conto BETWEEN " & daConto & " AND " & aConto & vbCrLf & _
                      "   AND F.tm_datdoc BETWEEN " & CDataSQL(daData) & " AND " & CDataSQL(aData) & vbCrLf

            ' Documents without an EXT row pass this filter. Otherwise the date must be on or
            ' after the start for the customer kind: foreign (hh_coddest 'XXXXXXX' with tipo 'P'),
            ' PA (tipo 'A'), or private (tipo 'P' with any other code). Example: a PA customer's
            ' document dated before the PA start matches no query built on strSQLFrom, so it is
            ' neither imported nor logged with codes E001 to E007.
            strSQLFrom = strSQLFrom & "   -- Applico a TM.tm_datdoc docmag il filtro delle date di inizio FE per i diversi tipi di cliente : PA,PR,Estero" & vbCrLf & _
                         "   AND " & vbCrLf & _
                         "   (" & vbCrLf & _
                            "       EXT.codditt is null " & vbCrLf & _
                            "       or " & vbCrLf & _
                            "       ( " & vbCrLf & _
                            "           EXT.codditt is not null " & vbCrLf & _
                            "           and " & vbCrLf & _
                            "           (" & vbCrLf & _
                            "			-- CASO : cliente estero " & vbCrLf & _
                            "           EXT.hh_coddest='XXXXXXX' " & vbCrLf & _
                            "           and EXT.hh_tipo='P' " & vbCrLf & _
                            "           and F.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_est) & vbCrLf & _
                            "           )" & vbCrLf & _
                            "           or " & vbCrLf & _
                            "           (" & vbCrLf & _
                            "			-- CASO : cliente italia PA " & vbCrLf & _
                            "           EXT.hh_tipo='A' " & vbCrLf & _
                            "           and F.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_pa) & vbCrLf & _
                            "           )" & vbCrLf & _
                            "           or " & vbCrLf & _
                            "           (" & vbCrLf & _
                            "           EXT.hh_tipo='P' " & vbCrLf & _
                            "           and EXT.hh_coddest<>'XXXXXXX' " & vbCrLf & _
                            "           and F.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_priv) & vbCrLf & _
                            "           )" & vbCrLf & _
                            "       ) " & vbCrLf & _
                         "   )" & vbCrLf

            ' A year of 0 means all years.
            If anno <> 0 Then
                strSQLFrom = strSQLFrom & " AND F.tm_anno=" & anno & vbCrLf
            End If

            ' A specific type is matched with LIKE. "%" or empty restricts to types flagged
            ' hh_import 'S' in HHNTSPJ_FE_TabTipork, plus any document whose tipobf is configured
            ' as self billing or autofattura.
            If tipoDoc <> "%" AndAlso tipoDoc <> "" Then
                strSQLFrom = strSQLFrom & " AND F.tm_tipork  LIKE  " & CStrSQL(tipoDoc) & vbCrLf
            Else
                strSQLFrom = strSQLFrom & " AND (F.tm_tipork IN (SELECT hh_tipork FROM HHNTSPJ_FE_TabTipork where hh_import = 'S') OR isnull(pafe.hh_codice,'') <> '') " & vbCrLf
            End If

            ' Documents already present in HHNTSPJ_FE_TestMag are left out of every query, so
            ' running the search again never offers them a second time.
            strSQLFrom = strSQLFrom & _
                      "   AND  NOT EXISTS ( " & vbCrLf & _
                      "                               SELECT  1 " & _
                      " FROM  HHNTSPJ_FE_TestMag as F2 " & vbCrLf & _
                      "                               WHERE       f.codditt = f2.codditt AND f.tm_tipork = f2.hh_tipork AND f.tm_anno = f2.hh_anno " & vbCrLf & _
                      "                                       AND f.tm_serie = f2.hh_serie AND f.tm_numdoc = f2.hh_numdoc  " & vbCrLf & _
                      "                           )   " & vbCrLf

            ' filtroFattSemplificata is appended verbatim and so must start with its own AND.
            If bFatturaSemplificata Then
                strSQLFrom = strSQLFrom & filtroFattSemplificata
            End If

            ' With COGE on, a document passes only if it is marked contabilizzato ('S') and its
            ' prima nota registration exists, or if it is self billing or autofattura. Without
            ' COGE the check is empty and E002 is never raised.
            If moduloCogeAttivo Then
                strSQLWhereErrori = "   And  (" & vbCrLf & _
                                    "          (f.tm_flcont = 'S' AND " & _
                                    " EXISTS " & _
                                    " ( select 1 " & _
                                    " FROM  prinot as pn  " & vbCrLf & _
                                    "              WHERE   f.codditt = pn.codditt And f.tm_datregef = pn.pn_datreg And f.tm_numregef = pn.pn_numreg)" & vbCrLf & _
                                    "          ) " & vbCrLf & _
                                    "          Or pafe.hh_valore Is Not null)"
            Else
                strSQLWhereErrori = ""
            End If


            ' E007 check: the anagra row must have persfg 'F' or 'G' with a partita IVA not
            ' beginning with 8 or 9. At least one of partita IVA and codice fiscale must also be
            ' non-null. Example: persfg 'G' with a partita IVA starting with 9 fails and is logged
            ' as E007.
            strSQLWhereErrori101 = "      " & vbCrLf
            strSQLWhereErrori101 = strSQLWhereErrori101 & "   AND (  (an.an_persfg = 'F' and " & _
                            " Left(IsNull(an.an_pariva,''), 1) not    IN ('8','9')  ) or (an.an_persfg = 'G' and (Left(IsNull(an.an_pariva,''), 1)   not" & _
                            "  IN ('8','9') ))   ) and (an.an_pariva is not  null or an.an_codfis is not null)"

            ' E003 check, COGE only. Rejects when the registration's partita has a scadenza with a
            ' negative signed amount ('A' amounts are negated) whose document year, alfdoc or
            ' number differs from the partita's. Example: an 'A' row of 100 gives -100; with
            ' sc_numdoc different from sc_numpar, the document is rejected. Without COGE the
            ' string stays empty and the pass is skipped.
            If moduloCogeAttivo Then
                strSQLWhereErrori103 = " AND NOT EXISTS " & _
                                      "(SELECT 1 " & _
                                      "FROM prinot P JOIN scaden S" & _
                                            " ON P.codditt=S.codditt" & _
                                            " AND P.pn_conto=S.sc_conto" & _
                                            " AND P.pn_annpar = S.sc_annpar" & _
                                            " AND P.pn_alfpar = S.sc_alfpar" & _
                                            " AND P.pn_numpar = S.sc_numpar" & _
                                       " WHERE (CASE sc_darave WHEN 'A' THEN sc_importo*-1 ELSE sc_importo END) < 0 " & _
                                             " AND (YEAR(S.sc_datdoc)<>S.sc_annpar OR S.sc_alfdoc<>S.sc_alfpar OR S.sc_numdoc<>S.sc_numpar) " & _
                                             " AND P.codditt=F.codditt " & _
                                             " AND P.pn_datreg=F.tm_datregef" & _
                                             " AND P.pn_numreg=F.tm_numregef)" & _
                                            " "
            Else
                strSQLWhereErrori103 = ""
            End If

            ' E004 check with COGE: the testmag document must have a payment type mapped in
            ' HHNTSPJ_FE_Map_ModalitaPagamento, either generically (ID_CodicePagamento 0) or for
            ' the exact payment code. Type and code come from the matching scaden row. When no
            ' scaden row matches, they come from the document's tabpaga row pg, joined in
            ' strSQLFrom.
            If moduloCogeAttivo Then

                strSQLWhereErrori104 = "      " & vbCrLf
                strSQLWhereErrori104 = strSQLWhereErrori104 & "   AND  EXISTS  (  " & vbCrLf & _
                                        "                SELECT  1  " & vbCrLf & _
                                        "                FROM     testmag AS tm LEFT JOIN " & vbCrLf & _
                                        "                             scaden AS sc ON tm.codditt = sc.codditt AND tm.tm_datregef = sc.sc_datreg AND tm.tm_numregef = sc.sc_numreg AND tm.tm_anno = sc.sc_annpar AND " & vbCrLf & _
                                        "                             tm.tm_serie = sc.sc_alfpar And tm.tm_numdoc = sc.sc_numpar " & vbCrLf & _
                                        "                         LEFT JOIN HHNTSPJ_FE_Map_ModalitaPagamento as pag " & _
                                        "ON isnull(sc.sc_tippaga, pg.tb_tippaga) = pag.ID_TipoPagamento and pag.ID_CodicePagamento = 0 " & _
                                        "                        LEFT JOIN HHNTSPJ_FE_Map_ModalitaPagamento as pag2 ON isnull(sc.sc_tippaga, pg.tb_tippaga) = pag2.ID_TipoPagamento and isnull(sc.sc_codpaga,pg.tb_codpaga) = pag2.ID_CodicePagamento " & _
                                        "                WHERE   f.codditt = tm.codditt AND f.tm_tipork = tm.tm_tipork AND f.tm_anno = tm.tm_anno " & vbCrLf & _
                                        "                         AND f.tm_serie = tm.tm_serie AND f.tm_numdoc = tm.tm_numdoc       " & vbCrLf & _
                                        "                         AND (pag.ID_TipoPagamento is not null OR pag2.ID_TipoPagamento is not null)" & vbCrLf & _
                                        "                 )  " & vbCrLf
            Else

                ' Without COGE the schedule is read from HHNTSPJ_FE_Scadenze. A document with no
                ' schedule row passes outright; one with rows must have its payment type mapped as
                ' in the COGE case.
                strSQLWhereErrori104 = "      " & vbCrLf
                strSQLWhereErrori104 = strSQLWhereErrori104 & "   AND  EXISTS  (  " & vbCrLf & _
                                        "                SELECT  1  " & vbCrLf & _
                                        "                FROM     testmag AS tm " & vbCrLf & _
                                        "                         LEFT JOIN HHNTSPJ_FE_Scadenze AS sc ON tm.codditt = sc.codditt and tm.tm_anno = sc.hh_anno AND " & vbCrLf & _
                                        "                             tm.tm_tipork = sc.hh_tipork AND tm.tm_serie = sc.hh_serie And tm.tm_numdoc = sc.hh_numerodoc " & vbCrLf & _
                                        "                         LEFT JOIN HHNTSPJ_FE_Map_ModalitaPagamento as pag " & _
                      "ON isnull(sc.hh_tipopaga, pg.tb_tippaga) = pag.ID_TipoPagamento and pag.ID_CodicePagamento = 0 " & _
                      "                        LEFT JOIN HHNTSPJ_FE_Map_ModalitaPagamento as pag2 ON isnull(sc.hh_tipopaga, pg.tb_tippaga) = pag2.ID_TipoPagamento and isnull(sc.hh_codpaga,pg.tb_codpaga) = pag2.ID_CodicePagamento " & _
                                        "                WHERE f.codditt = tm.codditt AND f.tm_tipork = tm.tm_tipork AND f.tm_anno = tm.tm_anno " & vbCrLf & _
                                        "                         AND f.tm_serie = tm.tm_serie AND f.tm_numdoc = tm.tm_numdoc       " & vbCrLf & _
                                        "                         AND (" & vbCrLf & _
                                        "                                 (sc.codditt is not null and pag.ID_TipoPagamento is not null) " & vbCrLf & _
                                        "                                 or (sc.codditt is not null and pag2.ID_TipoPagamento is not null) " & vbCrLf & _
                                        "                                 or (sc.codditt is null)" & vbCrLf & _
                                        "                             ) " & vbCrLf & _
                                        "                 )  " & vbCrLf

            End If

            ' E005 check: rejects a document when any of its movements with mm_stasino other than
            ' 'N' or 'B' uses a zero-rate IVA code that has no row in HHNTSPJ_FE_Map_Natura.
            strSQLWhereErrori105 = "      " & vbCrLf
            strSQLWhereErrori105 = strSQLWhereErrori105 & "   AND     NOT EXISTS ( " & vbCrLf & _
                                    "                               SELECT  f2.mm_numdoc  " & vbCrLf & _
                            "                               FROM    [Fnc_HHNTSPJ_FE_MovMag] ( 0, f.codditt, f.tm_tipork, f.tm_anno, f.tm_serie, f.tm_numdoc) as F2 " & vbCrLf & _
                            "                                       inner join tabciva as tabIva on f2.mm_codiva = tabIva.tb_codciva" & vbCrLf & _
                            "                                       left join HHNTSPJ_FE_Map_Natura as codIva on f2.mm_codiva = codIva.ID_CodiceIva" & vbCrLf & _
                            "                               WHERE   f2.mm_stasino NOT IN ('N', 'B')  " & vbCrLf & _
                            "                                       AND tabIva.tb_aliq = 0 and codIva.ID_CodiceIva is null" & vbCrLf & _
                            "                           )   " & vbCrLf

            ' E006 check: a self-billing or autofattura document needs a non-empty tm_numdocex or
            ' a non-zero tm_numpar, plus a non-null tm_datpar. All other documents pass.
            strSQLWhereErrori106 = "      " & vbCrLf & _
                               "               AND " & _
                               " ( " & vbCrLf & _
                               "                       ( ISNULL(pafe.hh_codice,'') <> '' AND (FC.numdocex <> '' OR tm_numpar <> 0) AND tm_datpar IS NOT NULL )" & _
                               "                       OR ( ISNULL(pafe.hh_codice,'') = '' )" & _
                               "                   )   " & vbCrLf

            ' E001 check: when Fnc_HHNTSPJ_FE_Conto resolves an account, EXT or EXTA must have
            ' matched; when it resolves none, the document passes.
            strSQLWhereErrori107 = "      " & vbCrLf & _
                                   "	            AND ((CONTO.hh_conto IS NOT NULL AND (EXT.hh_tipo is not null or EXTA.hh_tipo is not null)) OR CONTO.hh_conto IS NULL) " & vbCrLf

            ' Reject query pattern: strSQLFrom plus AND NOT (1=1 <check>). The 1=1 lets every
            ' check string start with AND; example: check ' AND x' gives NOT (1=1 AND x), that is
            ' NOT x. A document whose check evaluates to NULL matches neither this query nor the
            ' final insert. ApriScarti may later list such documents as E099.
            strSQL = strSQLSelScarti & strSQLFrom & " AND (         NOT ( 1=1  " & vbCrLf & _
                        strSQLWhereErrori107 & vbCrLf & _
                    "               )   " & vbCrLf & _
                "       )           " & vbCrLf

            ' Each rejected row is logged for this instid. A document failing several checks keeps
            ' one HHNTSPJ_FE_CheckImport row whose text grows with each code. Passes run in the
            ' fixed order E001, E002, E003, E004, E005, E006, E007, which is also the order of
            ' codes in that text.
            Dim dttEscluse = Me.OpenRecordset(strSQL)
            If dttEscluse.Rows.Count > 0 Then
                For Each drNonCensiti_Prima In dttEscluse.Rows

                    strCodScarto = "E001"
                    strDesScarto = "Documento con conto non è censito nei [Dati anagrafici Fatturazione Elettronica]"
                    ' strMsg is passed as the ByRef strSql of AggiornaDocumentiEsclusiDaImport, so
                    ' after a call it holds the statement that method ran. A False result rolls
                    ' back the whole search and raises NTSException.
                    If Not Me.AggiornaDocumentiEsclusiDaImport(instid, dbConn, drNonCensiti_Prima, strCodScarto, strDesScarto, strMsg) Then
                        If Me.IsInTrans Then AnnullaTrans()
                        If dbConn.State = ConnectionState.Open Then dbConn.Close()

                        strMsg = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strMsg
                        Throw New NTSException(oApp.Tr(Me, 0, strMsg))
                    End If

                Next drNonCensiti_Prima
            End If

            ' E002 is checked only with COGE on, since its condition string is empty otherwise.
            If moduloCogeAttivo Then
                strSQL = strSQLSelScarti & strSQLFrom & " AND (         NOT ( 1=1  " & vbCrLf & _
                          strSQLWhereErrori & vbCrLf & _
                     "               )   " & vbCrLf & _
                 "     )           " & vbCrLf

                dttEscluse = Me.OpenRecordset(strSQL)

                If dttEscluse.Rows.Count > 0 Then

                    For Each drDocEscluse_NonCoge In dttEscluse.Rows

                        strCodScarto = "E002"
                        strDesScarto = "Documento non Contabilizzato"

                        If Not Me.AggiornaDocumentiEsclusiDaImport(instid, dbConn, drDocEscluse_NonCoge, strCodScarto, strDesScarto, strMsg) Then
                            If Me.IsInTrans Then AnnullaTrans()
                            If dbConn.State = ConnectionState.Open Then dbConn.Close()

                            strMsg = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strMsg
                            Throw New NTSException(oApp.Tr(Me, 0, strMsg))
                        End If

                    Next drDocEscluse_NonCoge

                End If
            End If

            ' in caso di modulo coge attivo faccio il controllo per il conto errato
            If Not String.IsNullOrEmpty(strSQLWhereErrori103) Then
                ' Guarded by the emptiness of the check string rather than by the COGE flag; both
                ' agree, because the string is filled only with COGE on.
                strSQL = strSQLSelScarti & strSQLFrom & " AND NOT (1=1 " & strSQLWhereErrori103 & ")"

                dttEscluse = Me.OpenRecordset(strSQL)

                If dttEscluse.Rows.Count > 0 Then

                    For Each drDocEsclusoa003 As DataRow In dttEscluse.Rows

                        strCodScarto = "E003"
                        strDesScarto = "Documento riferito a storni avvenuti in un momento successivo al pagamento di una fattura " & vbLf & _
                                       "   (caso di una fattura già saldata completamente o parzialmente che viene stornata da una NC con importo superiore al residuo)"

                        If Not Me.AggiornaDocumentiEsclusiDaImport(instid, dbConn, drDocEsclusoa003, strCodScarto, strDesScarto, strMsg) Then
                            If Me.IsInTrans Then AnnullaTrans()
                            If dbConn.State = ConnectionState.Open Then dbConn.Close()

                            strMsg = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strMsg
                            Throw New NTSException(oApp.Tr(Me, 0, strMsg))
                        End If

                    Next drDocEsclusoa003

                End If

            End If

            ' ========================================================

            strSQL = strSQLSelScarti & strSQLFrom & " AND (         NOT ( 1=1  " & vbCrLf & _
                    strSQLWhereErrori104 & vbCrLf & _
                "               )   " & vbCrLf & _
            "       )           " & vbCrLf

            dttEscluse = Me.OpenRecordset(strSQL, , dbConn)

            If dttEscluse.Rows.Count > 0 Then

                For Each drDocEsclusoa004 In dttEscluse.Rows

                    strCodScarto = "E004"
                    strDesScarto = "Documento con [tipo pagamento] non mappato nelle tabella [Mod.pag.(ft.emesse)]"

                    If Not Me.AggiornaDocumentiEsclusiDaImport(instid, dbConn, drDocEsclusoa004, strCodScarto, strDesScarto, strMsg) Then
                        If Me.IsInTrans Then AnnullaTrans()
                        If dbConn.State = ConnectionState.Open Then dbConn.Close()

                        strMsg = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strMsg
                        Throw New NTSException(oApp.Tr(Me, 0, strMsg))
                    End If

                Next drDocEsclusoa004

            End If

            ' ========================================================

            strSQL = strSQLSelScarti & strSQLFrom & " AND (         NOT ( 1=1  " & vbCrLf & _
                    strSQLWhereErrori105 & vbCrLf & _
                "               )   " & vbCrLf & _
            "       )           " & vbCrLf

            dttEscluse = Me.OpenRecordset(strSQL)

            If dttEscluse.Rows.Count > 0 Then

                'elenco dei codici iva ad aliquota zero non mappati del documento
                strSql_PopolaTabScarti = "SELECT distinct tabIva.tb_codciva " & _
                        "  FROM testmag f" & _
                        "       OUTER apply [Fnc_HHNTSPJ_FE_MovMag] ( 0, f.codditt, f.tm_tipork, f.tm_anno, f.tm_serie, f.tm_numdoc) as F2 " & _
                        "       inner join tabciva as tabIva on f2.mm_codiva = tabIva.tb_codciva" & _
                        "       left join HHNTSPJ_FE_Map_Natura as codIva on f2.mm_codiva = codIva.ID_CodiceIva" & _
                        "   WHERE   f2.mm_stasino NOT IN ('N', 'B') " & _
                        "        AND tabIva.tb_aliq = 0 and codIva.ID_CodiceIva is null" & _
                        "        AND ("

                ' For E005, each rejected document gets its own query listing its distinct
                ' unmapped zero-rate IVA codes, joined with commas into the message. Example:
                ' codes E1 and E2 give "...Codice Natura Esenzione: E1,E2".
                For Each dr As DataRow In dttEscluse.Rows

                    ' The base query ends with an open "AND (", so the document key group is
                    ' appended here and the parenthesis is closed on the next line.
                    strSql_PopolaTabScartiDoc = strSql_PopolaTabScarti &
                                               "   (f.codditt = " & CStrSQL(dr("codditt")) & _
                                               " And f.tm_tipork = " & CStrSQL(dr("tm_tipork")) & _
                                               " And f.tm_anno = " & dr("tm_anno").ToString() & _
                                               " And f.tm_serie = " & CStrSQL(dr("tm_serie")) & _
                                               " And f.tm_numdoc = " & dr("tm_numdoc").ToString() & ")"
                    strSql_PopolaTabScartiDoc = strSql_PopolaTabScartiDoc & ")"

                    dtRiepilogoIvaNonMappati = New DataTable()
                    dtRiepilogoIvaNonMappati = Me.OpenRecordset(strSql_PopolaTabScartiDoc)

                    strElencoNatICodiciIvaField = ""

                    For Each drIvaNonMappta As DataRow In dtRiepilogoIvaNonMappati.Rows
                        If strElencoNatICodiciIvaField <> "" Then
                            strElencoNatICodiciIvaField = strElencoNatICodiciIvaField & ","
                        End If
                        strElencoNatICodiciIvaField = strElencoNatICodiciIvaField & NTSCStr(drIvaNonMappta("tb_codciva")).Trim
                    Next drIvaNonMappta

                    dtRiepilogoIvaNonMappati.Dispose()

                    strCodScarto = "E005"
                    strDesScarto = "Documento con Cod.iva ad aliquota zero non mappati con Codice Natura Esenzione: " & strElencoNatICodiciIvaField

                    If Not Me.AggiornaDocumentiEsclusiDaImport(instid, dbConn, dr, strCodScarto, strDesScarto, strMsg) Then
                        If Me.IsInTrans Then AnnullaTrans()
                        If dbConn.State = ConnectionState.Open Then dbConn.Close()

                        strMsg = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strMsg
                        Throw New NTSException(oApp.Tr(Me, 0, strMsg))
                    End If

                Next

            End If
            ' ========================================================

            strSQL = strSQLSelScarti & strSQLFrom & " AND (         NOT ( 1=1  " & vbCrLf & _
                     strSQLWhereErrori106 & vbCrLf & _
                     "               )   " & vbCrLf & _
                     "       )           " & vbCrLf

            dttEscluse = Me.OpenRecordset(strSQL, , dbConn)

            If dttEscluse.Rows.Count > 0 Then

                For Each drDocEscluseAutofattDaffF In dttEscluse.Rows

                    strCodScarto = "E006"
                    strDesScarto = "Documento di tipo AUTOFATTURA o SELF BILLING con numero/data partita non valorizzati nel piede del documento."

                    If Not Me.AggiornaDocumentiEsclusiDaImport(instid, dbConn, drDocEscluseAutofattDaffF, strCodScarto, strDesScarto, strMsg) Then
                        If Me.IsInTrans Then AnnullaTrans()
                        If dbConn.State = ConnectionState.Open Then dbConn.Close()

                        strMsg = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strMsg
                        Throw New NTSException(oApp.Tr(Me, 0, strMsg))
                    End If
                Next drDocEscluseAutofattDaffF

            End If

            ' ========================================================
            strSQL = strSQLSelScarti & strSQLFrom & " AND (         NOT ( 1=1  " & vbCrLf & _
                      strSQLWhereErrori101 & vbCrLf & _
                 "               )   " & vbCrLf & _
             "     )           " & vbCrLf

            dttEscluse = Me.OpenRecordset(strSQL)

            If dttEscluse.Rows.Count > 0 Then

                For Each drDocIvaNonMappato As DataRow In dttEscluse.Rows
                    strCodScarto = "E007"

                    ' The E007 text quotes the codice fiscale and partita IVA as read; a null
                    ' value prints as an empty string.
                    strDesScarto = "Documento con P.Iva/Cod.Fisc. non correttamente valorizzati (" & _
                                    "Cod.Fisc.:" & drDocIvaNonMappato("an_codfis").ToString & _
                                    ",P.Iva:" & drDocIvaNonMappato("an_pariva").ToString & _
                                    ")"

                    If Not Me.AggiornaDocumentiEsclusiDaImport(instid, dbConn, drDocIvaNonMappato, strCodScarto, strDesScarto, strMsg) Then
                        If Me.IsInTrans Then AnnullaTrans()
                        If dbConn.State = ConnectionState.Open Then dbConn.Close()

                        strMsg = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strMsg
                        Throw New NTSException(oApp.Tr(Me, 0, strMsg))
                    End If
                Next drDocIvaNonMappato

            End If

            ' inserimento da una ricerca
            strSQLIns = strSQLIns & strSQLSel & strSQLFrom & strSQLWhereErrori & strSQLWhereErrori101 & strSQLWhereErrori105 & strSQLWhereErrori103 & strSQLWhereErrori106 & strSQLWhereErrori107 & strSQLWhereErrori104

            ' Every check is ANDed into the insert, so only documents passing all of them reach
            ' HHNTSPJ_FE_Ricerca. Their order in the concatenation does not change the result.
            Me.Execute(strSQLIns, , dbConn)

            ' Tables from an earlier search are removed from ds, so the reload below starts from
            ' empty DT_IMPORT_RICERCA and DT_IMPORT_SCARTI tables.
            If Not ds Is Nothing Then
                If ds.Tables.Contains(DT_IMPORT_RICERCA) Then
                    ds.Tables.Remove(DT_IMPORT_RICERCA)
                End If
                If ds.Tables.Contains(DT_IMPORT_SCARTI) Then
                    ds.Tables.Remove(DT_IMPORT_SCARTI)
                End If
            End If

            ' ApriScarti must follow the insert. It deletes log rows for documents that reached
            ' HHNTSPJ_FE_Ricerca, and adds E099 only for documents found neither there nor in the
            ' log.
            If Not ApriRicerca(instid, ds, dbConn) Then
                If Me.IsInTrans Then AnnullaTrans()
                If dbConn.State = ConnectionState.Open Then dbConn.Close()
                strMsg = "Si è verificato un errore - Routine: CLDQQCOFE.ApriRicerca" & vbCrLf & strMsg
                Throw New NTSException(oApp.Tr(Me, 0, strMsg))
            End If

            If Not ApriScarti(instid, codditt, tipoDoc, anno, daSerie, aSerie, daNumero, aNumero, daConto, aConto, daData, aData, ds, dbConn) Then
                If Me.IsInTrans Then AnnullaTrans()
                If dbConn.State = ConnectionState.Open Then dbConn.Close()
                strMsg = "Si è verificato un errore - Routine: CLDQQCOFE.ApriScarti" & vbCrLf & strMsg
                Throw New NTSException(oApp.Tr(Me, 0, strMsg))
            End If

            ' Committed only after both lists have been loaded into ds.
            Me.ChiudiTrans()

            Return True

        Catch ex As Exception

            If Me.IsInTrans Then AnnullaTrans()
            If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then dbConn.Close()
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Reads every testmag document that has a row in HHNTSPJ_FE_Ricerca under any instid, with its
    ''' tabpaga columns. The autofattura column is 'S' when the tipobf is configured as self billing
    ''' or autofattura; rows are flagged, not filtered. Any error returns False with dtDocumenti
    ''' unchanged.
    ''' </summary>
    Public Overridable Function GetDocumentiXScadenze(ByRef dtDocumenti As DataTable) As Boolean

        Dim strSQL As String = ""

        Try


            'esclude Self Billing e Autofattura
            strSQL = "Select F.*, pg.*, CASE WHEN pafe.hh_valore Is Not null THEN 'S' ELSE 'N' end as autofattura " & _
                    " FROM TestMag F " & _
                    "     Left Join tabtpbf AS bf ON F.codditt = bf.codditt And F.tm_tipobf = bf.tb_codtpbf " & _
                    "      Left Join HHNTSPJ_FE_Parametri As pafe" & _
                    "            On pafe.codditt = bf.codditt And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15))" & _
                    "           And pafe.hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura') " & _
                    "   Inner Join HHNTSPJ_FE_Ricerca as R " & _
                    "       On F.codditt = R.codditt And f.tm_tipork = R.tm_tipork And f.tm_anno = R.tm_anno " & _
                    "      And F.tm_serie = R.tm_serie And F.tm_numdoc = R.tm_numdoc  " & _
                    " LEFT JOIN tabpaga AS pg ON F.tm_codpaga= pg.tb_codpaga"

            dtDocumenti = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Deletes every HHNTSPJ_FE_Scadenze row of one document on the given connection; finding no
    ''' rows is not an error. Failures return False with ex.Message in msg instead of throwing.
    ''' InserisciScadenza writes rows with the same five key columns.
    ''' </summary>
    Public Function CancellaScadenza(ByVal codiceDitta As String, ByVal tipoOrk As String, ByVal anno As Integer, ByVal serie As String, ByVal numerodoc As Integer, ByVal dbConn As DbConnection, ByRef msg As String) As Boolean
        Try
            'cancello tutte le scadenze esistenti
            Dim sql As String = "DELETE FROM HHNTSPJ_FE_Scadenze WHERE codditt = " & CStrSQL(codiceDitta) & " And hh_tipork = " & CStrSQL(tipoOrk) & " And hh_anno = " & anno & " And hh_serie = " & CStrSQL(serie) & " And hh_numerodoc =" & numerodoc
            Execute(sql, , dbConn)
            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one instalment row on the given connection. The stored amount is importoScadenza
    ''' times segno; example: 150.00 with segno -1 is stored as -150.00. Failures return False with
    ''' ex.Message in msg.
    ''' </summary>
    Public Function InserisciScadenza(ByVal codiceDitta As String, ByVal tipoOrk As String, ByVal anno As Integer, ByVal serie As String, ByVal numerodoc As Integer, ByVal numRata As Integer, ByVal dataScadenza As Date, ByVal importoScadenza As Decimal, ByVal segno As Short, ByVal tipoPagamento As Integer, ByVal codicePagamento As Integer, ByVal dbConn As DbConnection, ByRef msg As String) As Boolean
        Try
            Dim strSQL As String =
                "INSERT INTO HHNTSPJ_FE_Scadenze(codditt, hh_tipork, hh_anno, hh_serie, hh_numerodoc, hh_numrata, hh_dtasca, hh_impsca, hh_tipopaga, hh_codpaga)" &
                " VALUES (" & CStrSQL(codiceDitta) & ", " & CStrSQL(tipoOrk) & ", " & anno & "," &
                CStrSQL(serie) & "," & numerodoc & "," & numRata & "," &
                CDataSQL(dataScadenza) & ", " & CDblSQL(importoScadenza * CDec(segno)) & "," &
                tipoPagamento & ", " & codicePagamento & ")"
            Execute(strSQL, , dbConn)
            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes one search run: its HHNTSPJ_FE_Ricerca rows and its HHNTSPJ_FE_CheckImport log rows,
    ''' through two separate Execute calls with no shared connection passed. Errors are rethrown.
    ''' </summary>
    Public Overridable Function CancellaRicerca(ByVal instid As Integer) As Boolean

        Try

            Dim strSQL As String = "DELETE FROM HHNTSPJ_FE_Ricerca" & " WHERE tm_instid=" & instid
            Execute(strSQL)

            strSQL = "DELETE FROM HHNTSPJ_FE_CheckImport" & " WHERE ic_instid=" & instid
            Execute(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try
    End Function


    ''' <summary>
    ''' Rebuilds or creates the FE tables of one document through SP_HHNTSPJ_FE_faggiorna, sending
    ''' "I" or "U" and the caller's choices for reprocessing CIG and bollo. With bRileggiRiga it
    ''' re-reads the console row into drRiletta. drRiletta is Nothing otherwise, or when no row is
    ''' found. Exceptions go to strErrore and the function falls to False.
    ''' </summary>
    Public Overridable Function AggiornaTabelleDocumento(ByVal tipoOperaz As EnumTipoOperazAggTabelleFatt, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, _
                                       ByVal numero As Integer, ByVal bRielabDatiCig As Boolean, ByVal bRielabDatiBollo As Boolean, ByVal bmoduloCOGEAttivo As Boolean, ByVal bmoduloCONAIAttivo As Boolean, _
                                       ByVal bForzaScadSaldate As Boolean, ByVal idBusiness As Integer, ByVal bPopolAutomaticoBeneficiario As Boolean, ByVal bAddNoteADescrRiga As Boolean, ByVal bRileggiRiga As Boolean, ByVal sStringaDescrRigaVuota As String, _
                                       ByRef drRiletta As DataRow, ByRef strErrore As String) As Boolean
        Dim factory As DbProviderFactory = Nothing
        Dim bDuplicatoDatiOrdineInDatiRicez As Boolean = False
        Dim command As DbCommand = Nothing

        Try
            drRiletta = Nothing

            ' The order-to-reception flag is recomputed from the current account list on every
            ' call.
            bDuplicatoDatiOrdineInDatiRicez = Me.DuplicaDatiSezioneOrdineInDatiSezioneRicez(codditt, tipork, anno, serie, numero)

            factory = Me.GetFactory()
            command = factory.CreateCommand()
            command.CommandType = CommandType.StoredProcedure
            command.CommandText = "SP_HHNTSPJ_FE_faggiorna"
            command.Parameters.Add(CreateParam(factory, "@codditt", DbType.String, 12, codditt))
            command.Parameters.Add(CreateParam(factory, "@tipork", DbType.String, 1, tipork))
            command.Parameters.Add(CreateParam(factory, "@anno", DbType.Int32, Nothing, NTSCStr(anno)))
            command.Parameters.Add(CreateParam(factory, "@serie", DbType.String, 3, serie))
            command.Parameters.Add(CreateParam(factory, "@numdoc", DbType.Int32, Nothing, NTSCStr(numero)))
            command.Parameters.Add(CreateParam(factory, "@Operaz", DbType.String, 1, IIf(tipoOperaz = EnumTipoOperazAggTabelleFatt.INSERT, "I", "U").ToString()))
            command.Parameters.Add(CreateParam(factory, "@Rielab_DatiCig", DbType.String, 1, IIf(bRielabDatiCig, "S", "N").ToString))
            command.Parameters.Add(CreateParam(factory, "@Rielab_DatiBollo", DbType.String, 1, IIf(bRielabDatiBollo, "S", "N").ToString))
            command.Parameters.Add(CreateParam(factory, "@ForzaScadSaldate", DbType.String, 1, IIf(bForzaScadSaldate, "S", "N").ToString))
            ' Unlike ImportFatture, @Id_DatiGenerali carries the existing id and stays a plain
            ' input parameter.
            command.Parameters.Add(CreateParam(factory, "@Id_DatiGenerali", DbType.Int32, Nothing, NTSCStr(idBusiness)))
            command.Parameters.Add(CreateParam(factory, "@PopolazioneBeneficiario", DbType.String, 1, NTSCStr(IIf(bPopolAutomaticoBeneficiario, "S", "N"))))
            command.Parameters.Add(CreateParam(factory, "@AddNoteADescr", DbType.String, 1, NTSCStr(IIf(bAddNoteADescrRiga, "S", "N"))))
            command.Parameters.Add(CreateParam(factory, "@DuplicaDatiOrdineInDatiRicezione", DbType.String, 1, NTSCStr(IIf(bDuplicatoDatiOrdineInDatiRicez, "S", "N"))))
            command.Parameters.Add(CreateParam(factory, "@moduloCOGEAttivo", DbType.String, 1, NTSCStr(IIf(bmoduloCOGEAttivo, "S", "N"))))
            command.Parameters.Add(CreateParam(factory, "@StringaDescrRigaVuota", DbType.String, 50, sStringaDescrRigaVuota))
            command.Parameters.Add(CreateParam(factory, "@moduloCONAIAttivo", DbType.String, 1, NTSCStr(IIf(bmoduloCONAIAttivo, "S", "N"))))

            Me.ExecuteSP(command)
            'Se è stato richiesto di rieseguire la riga : rileggo la tabella testata per ottenere i campi valorizzati nella SP e che devo refreshare nella riga della griglia
            'oppure deve riapplicare i filtri impostati presso stampe e lettere
            If bRileggiRiga Then
                Dim ds As DataSet = Nothing
                ' The ranges span everything (serie " " to "zzz", numbers and accounts 0 to
                ' 999999999, wide dates), and year 0 and "%" disable their filters, so only
                ' idBusiness narrows the query. The first row of the returned console table
                ' becomes drRiletta.
                If Not ApriDatiBusiness(codditt, 0, "%", " ", "zzz", 0, 999999999, 0, 999999999, #1/1/1900#, #1/1/2100#, idBusiness, "", TIPOLOGIA_CLIENTE_TUTTI_COD, bmoduloCOGEAttivo, ds) Then Return False
                If Not ds Is Nothing Then
                    If ds.Tables(TABELLA_CONSOLE).Rows.Count > 0 Then
                        drRiletta = ds.Tables(TABELLA_CONSOLE).Rows(0)
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function


    ''' <summary>
    ''' Loads every HHNTSPJ_FE_DatiOrdineAcq row of one document into a new ds with table
    ''' TABELLA_DATI_ORDINE, replacing any DataSet the caller passed.
    ''' </summary>
    Public Overridable Function DatiOrdineAcq_Apri(ByVal Id As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            'OCCHIO ALLA CHIAVE Id_DatiOrdineAcquisto  , ARRIVA VALORIZZATO DA BAALTRO 
            strSQL = " SELECT   * " & vbCrLf & _
                     " FROM HHNTSPJ_FE_DatiOrdineAcq " & vbCrLf & _
                     " WHERE Id_DatiGenerali =" & Id

            ds = Me.OpenRecordset(strSQL, , TABELLA_DATI_ORDINE, Nothing)

            Return True


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Deletes or upserts one purchase-order section from a grid row keyed by Id_DatiGenerali and
    ''' Id_DatiOrdineAcquisto. Each statement runs through Execute with no connection or transaction
    ''' passed here. Errors are rethrown.
    ''' </summary>
    Public Overridable Function DatiOrdineAcq_Salva(ByVal bDelete As Boolean, ByRef dtr As DataRow) As Boolean
        Dim strSQL As String = ""

        Try
            If bDelete = True Then
                'cancella i riferimenti e la riga ordine
                strSQL = " DELETE FROM HHNTSPJ_FE_RifNuLinOrdAcq " & vbCrLf & _
                         " WHERE     Id_DatiGenerali =" & NTSCStr(dtr("id_DatiGenerali")) & vbCrLf & _
                         "       And Id_DatiOrdineAcquisto = " & NTSCStr(dtr("id_DatiOrdineAcquisto")) & vbCrLf
                ' References in HHNTSPJ_FE_RifNuLinOrdAcq are deleted before the order row itself,
                ' so no reference is left pointing at a missing section.
                Me.Execute(strSQL)


                strSQL = " DELETE FROM HHNTSPJ_FE_DatiOrdineAcq " & vbCrLf & _
                         " WHERE     Id_DatiGenerali =" & NTSCStr(dtr("id_DatiGenerali")) & vbCrLf & _
                         "       And Id_DatiOrdineAcquisto = " & NTSCStr(dtr("id_DatiOrdineAcquisto")) & vbCrLf
                Me.Execute(strSQL)

            Else

                'seleziona 

                strSQL = "SELECT *  FROM HHNTSPJ_FE_DatiOrdineAcq WHERE Id_DatiGenerali=" & NTSCStr(dtr("Id_DatiGenerali")) & _
                         " And Id_DatiOrdineAcquisto=" & NTSCStr(dtr("Id_DatiOrdineAcquisto"))
                ' Upsert: a key-only row is inserted when none exists, then the same UPDATE fills
                ' the data fields in both cases.
                Dim dtt = Me.OpenRecordset(strSQL)

                If dtt.Rows.Count = 0 Then
                    'INSERT
                    strSQL = " INSERT INTO HHNTSPJ_FE_DatiOrdineAcq " & vbCrLf & _
                             "  (   Id_DatiGenerali, Id_DatiOrdineAcquisto ) " & vbCrLf & _
                             "  " & vbCrLf
                    strSQL = strSQL & " VALUES ( " & vbCrLf & _
                    NTSCStr(dtr("Id_DatiGenerali")) & ", " & vbCrLf & _
                    NTSCStr(dtr("Id_DatiOrdineAcquisto")) & vbCrLf & _
                             "         )   " & vbCrLf
                    Me.Execute(strSQL)

                End If

                'UPDATE 
                strSQL = " UPDATE  HHNTSPJ_FE_DatiOrdineAcq  SET  " & vbCrLf
                ' CodiceCup is written only when non-blank, so a blank value in the row leaves the
                ' stored one in place. IdDocumento and CodiceCig are always written. Data, NumItem
                ' and CodiceCommessaConvenzione become NULL when null in the row. Example: a blank
                ' CodiceCup and a null Data give a SET without CodiceCup and with Data = NULL.
                If Trim(dtr("CodiceCup").ToString) <> "" Then
                    strSQL = strSQL & "      CodiceCup  = " & CStrSQL(dtr("CodiceCup").ToString) & ", " & vbCrLf
                End If
                strSQL = strSQL & "      IdDocumento = " & CStrSQL(dtr("IdDocumento")) & ", " & vbCrLf & _
                                  "      CodiceCig = " & CStrSQL(dtr("CodiceCig")) & ", " & vbCrLf & _
                                  "      Data = " & IIf(dtr.IsNull("Data"), "NULL", CDataSQL(NTSCDate(dtr("Data")))).ToString & ", " & vbCrLf & _
                                  "      NumItem = " & IIf(dtr.IsNull("NumItem"), "NULL", CStrSQL(NTSCStr(dtr("NumItem")))).ToString & ", " & vbCrLf & _
                                  "      CodiceCommessaConvenzione = " & IIf(dtr.IsNull("CodiceCommessaConvenzione"), "NULL", CStrSQL(NTSCStr(dtr("CodiceCommessaConvenzione")))).ToString & " " & vbCrLf
                strSQL = strSQL & " WHERE Id_DatiGenerali=" & NTSCStr(dtr("Id_DatiGenerali")) & _
                                "   And Id_DatiOrdineAcquisto=" & NTSCStr(dtr("Id_DatiOrdineAcquisto")) & vbCrLf
                Me.Execute(strSQL)


            End If

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' True when at least one order row of the document has a null or empty IdDocumento; a document
    ''' with no order rows gives False.
    ''' </summary>
    Public Overridable Function IsRigheOrdineSenzaNumOrdine(ByVal idBusiness As Integer) As Boolean
        Dim strSQL As String = ""
        Try

            strSQL = "SELECT COUNT(*) FROM HHNTSPJ_FE_DatiOrdineAcq WHERE Id_DatiGenerali = " & idBusiness & " And IsNull(IdDocumento,'') = '' "
            Dim dt As DataTable = OpenRecordset(strSQL)

            Return NTSCInt(dt.Rows(0)(0)) > 0

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' True only when the document has at least one order row and every one has a non-empty
    ''' CodiceCig. Example: three rows with one CIG missing give False at the first count; zero rows
    ''' give False at the second count.
    ''' </summary>
    Public Overridable Function IsCigValidoInRigheOrdine(ByVal idBusiness As Integer) As Boolean
        Dim strSQL As String = ""
        Try

            strSQL = "SELECT COUNT(*) FROM HHNTSPJ_FE_DatiOrdineAcq WHERE Id_DatiGenerali = " & idBusiness & " AND IsNull(CodiceCig,'') = '' "
            Dim dt As DataTable = OpenRecordset(strSQL)
            If NTSCInt(dt.Rows(0)(0)) > 0 Then Return False

            strSQL = "SELECT COUNT(*) FROM HHNTSPJ_FE_DatiOrdineAcq WHERE Id_DatiGenerali = " & idBusiness
            dt = OpenRecordset(strSQL)
            If NTSCInt(dt.Rows(0)(0)) = 0 Then Return False

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Overload that accepts bUsaContoCoge; the flag is ignored and the call forwarded.
    ''' </summary>
    Public Overridable Function AggiuntaAllegatiAFatturaElettronica(ByVal bUsaContoCoge As Boolean, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal moduloCogeAttivo As Boolean, ByRef bAddAllegati As Boolean) As Boolean
        Return AggiuntaAllegatiAFatturaElettronica(codditt, tipork, anno, serie, numero, moduloCogeAttivo, bAddAllegati)
    End Function

    ''' <summary>
    ''' Sets bAddAllegati to True when the customer record resolved for the document has
    ''' hh_invioallegati 'S' in any case, preferring EXTA over EXT as the console query does. It
    ''' never sets False, so otherwise the caller's initial value stands. The INNER JOIN to anagra
    ''' means that a document whose account Fnc_HHNTSPJ_FE_Conto cannot resolve returns no row and
    ''' leaves the flag unchanged.
    ''' </summary>
    Public Overridable Function AggiuntaAllegatiAFatturaElettronica(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal moduloCogeAttivo As Boolean, ByRef bAddAllegati As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim dttTestMag As DataTable = Nothing

        Try

            strSQL = " SELECT isnull(EXTA.hh_invioallegati,EXT.hh_invioallegati)  as hh_invioallegati "

            strSQL = strSQL & " FROM TestMag F " & vbCrLf & _
                "   Left Join tabtpbf AS bf ON F.codditt = bf.codditt And F.tm_tipobf = bf.tb_codtpbf " & _
                "   Left Join HHNTSPJ_FE_Parametri As pafe" & _
                "        On pafe.codditt = bf.codditt And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15))" & _
                "        And pafe.hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura')" & _
                "    Left Join HHNTSPJ_FE_Parametri As pafe2" & _
                "              On pafe2.codditt = bf.codditt " & _
                "              And pafe2.hh_codice = 'contoClienteDitta'" & _
                "        And ISNUMERIC(rtrim(ltrim(pafe2.hh_valore)) + 'e0') = 1 " & _
                "  OUTER APPLY dbo.Fnc_HHNTSPJ_FE_Conto(F.codditt,F.tm_tipork,F.tm_anno,F.tm_serie ,F.tm_numdoc," & CStrSQL(IIf(moduloCogeAttivo, "S", "N")) & ", CASE WHEN pafe.hh_valore Is Not null THEN 'S' ELSE 'N' end)" & _
                " As CONTO " & _
                "   INNER JOIN anagra an On CONTO.codditt=an.codditt And CONTO.hh_conto=an.an_conto " & vbCrLf & _
                 "   Left Join HHNTSPJ_vw_AnagraExt EXT2 " & _
                           "       On CONTO.codditt = EXT2.codditt " & _
                           "       And ( " & _
                           "             ( CONTO.hh_modulocogeattivo = 1 And CONTO.hh_conto = EXT2.hh_conto And CONTO.hh_conto = CONTO.hh_contotm)" & _
                           "           Or ( CONTO.hh_modulocogeattivo = 0 And CONTO.hh_conto = EXT2.hh_conto)" & _
                           "       )" & _
                           "       And EXT2.hh_destdiv = CONTO.hh_destdiv" & _
                           "       And CONTO.hh_destdiv <> 0" & _
                           "       And EXT2.hh_stato = 'A' " & _
                           "    LEFT Join HHNTSPJ_vw_AnagraExt EXT  " & _
                           "       On CONTO.codditt=EXT.codditt  " & _
                           "       And CONTO.hh_conto = EXT.hh_conto" & _
                           "       And (" & _
                           "           (EXT2.codditt Is NULL And EXT.hh_destdiv = 0)" & _
                           "           Or (EXT2.codditt Is Not NULL And EXT.hh_destdiv = CONTO.hh_destdiv)" & _
                           "       )" & _
                           "       And EXT.hh_stato = 'A'   " & _
                           "  LEFT Join HHNTSPJ_vw_AnagraExt EXTA  " & _
                           "       On CONTO.codditt=EXTA.codditt  " & _
                           "       AND pafe.hh_valore Is Not null AND EXTA.hh_conto = cast(pafe2.hh_valore as int)" & _
                           "       And EXTA.hh_stato = 'A'   " & _
                 "WHERE F.codditt=" & CStrSQL(codditt) & _
                 "   AND F.tm_tipork = " & CStrSQL(tipork) & _
                 "   AND F.tm_anno = " & anno & _
                 "   AND F.tm_serie = " & CStrSQL(serie) & _
                 "   AND F.tm_numdoc = " & numero

            dttTestMag = Me.OpenRecordset(strSQL)

            If dttTestMag.Rows.Count > 0 Then
                If CLN__STD.NTSCStr(dttTestMag.Rows(0)("hh_invioallegati")).ToUpper = "S" Then
                    bAddAllegati = True
                End If
            End If

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Replaces the attachments of one document. Deletes every HHNTSPJ_FE_Allegati row for the id,
    ''' then inserts each file numbered from 1 with its name, extension and bytes. A Nothing list
    ''' only clears. Everything runs in one transaction on myConn. A file that cannot be read rolls
    ''' back the delete as well and returns False with GetStreamFile's message.
    ''' </summary>
    Public Overridable Function PopolaTabellaAllegati(ByVal idBusiness As Integer, ByVal listaAllegati As List(Of String), ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""
        Dim content As Byte() = Nothing
        Dim numAllegato As Integer = 0
        Dim myConn As DbConnection = Nothing

        Try

            myConn = ApriDB()
            ApriTrans(myConn)
            strSQL = "DELETE HHNTSPJ_FE_Allegati WHERE Id_DatiGenerali =" & idBusiness
            Execute(strSQL, , myConn)

            If listaAllegati IsNot Nothing Then
                For Each file As String In listaAllegati

                    If Not GetStreamFile(file, content, strErrore) Then
                        If Me.IsInTrans Then AnnullaTrans()
                        If myConn.State = ConnectionState.Open Then myConn.Close()
                        Return False
                    End If

                    numAllegato += 1

                    ' Example: files a.pdf and b.xml become IDs 1 and 2 with formats ".pdf" and
                    ' ".xml". The content is sent as a VarBinary parameter rather than in the
                    ' statement text.
                    strSQL = "INSERT INTO HHNTSPJ_FE_Allegati (ID_DatiGenerali, ID_Allegati, NomeAttachment, FormatoAttachment, [Attachment])" & _
                             " VALUES (" & idBusiness & "," & numAllegato & "," & CStrSQL(Path.GetFileName(file)) & "," & CStrSQL(Path.GetExtension(file)) & ",@ImageData)"

                    ' The SqlCommand is built on myConn, so the connection must be a
                    ' SqlConnection. Transaction is set because SqlClient requires it on a command
                    ' issued while the connection has a pending local transaction.
                    Using command As New SqlCommand(strSQL, myConn) With {.Transaction = traDb}
                        command.Parameters.Add("@ImageData", SqlDbType.VarBinary).Value = content
                        command.ExecuteNonQuery()
                    End Using

                Next
            End If

            ChiudiTrans()

            Return True

        Catch ex As Exception

            ' strErrore receives the exception text and the function falls to False.
            strErrore = ex.ToString

            If Me.IsInTrans Then AnnullaTrans()

        End Try

    End Function

    ''' <summary>
    ''' Reads a whole file into stream with one Read call, opening it read-only with FileShare.Read.
    ''' ReDim with an upper bound of length minus one sizes the array exactly, and an empty file
    ''' gives a zero-length array. Errors put ex.ToString in msgErrore and the function falls to
    ''' False; Finally disposes the stream in every case.
    ''' </summary>
    Public Overridable Function GetStreamFile(ByVal pathFile As String, ByRef stream As Byte(), ByRef msgErrore As String) As Boolean

        Dim fs As FileStream = Nothing

        Try

            fs = New FileStream(pathFile, FileMode.Open, FileAccess.Read, FileShare.Read)

            ReDim stream(NTSCInt(fs.Length - 1))
            fs.Read(stream, 0, NTSCInt(fs.Length))

            fs.Close()
            fs.Dispose()

            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
        Finally
            If fs IsNot Nothing Then fs.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Lists actions (cod, val) from HHNTSPJ_FE_TabAzioni ordered by hh_order. hh_tipo 'N' is
    ''' always included; 'S' and 'E' are added by the two Boolean flags in that order, so both True
    ''' gives IN ('N','S','E'). Returns True only when at least one action is found.
    ''' </summary>
    Public Overridable Function GetAzioniDisponibili(ByVal statoPartenza As String, ByVal bAzioniSdi As Boolean, ByVal bAzioniDocEasy As Boolean, ByRef dttAzioni As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim condAzioniProv As String = ""

        Try
            condAzioniProv = "('N'"
            If bAzioniSdi Then
                condAzioniProv = condAzioniProv & ",'S'"
            End If
            If bAzioniDocEasy Then
                condAzioniProv = condAzioniProv & ",'E'"
            End If
            condAzioniProv = condAzioniProv & ")"


            strSQL = "SELECT hh_azione cod, hh_descr val FROM HHNTSPJ_FE_TabAzioni WHERE hh_tipo IN " & condAzioniProv

            ' statoPartenza must not be Nothing, since Trim is called on it directly; a blank
            ' value skips the state filter.
            If statoPartenza.Trim <> "" Then
                strSQL = strSQL & " AND hh_stato = " & CStrSQL(statoPartenza)
            End If

            strSQL = strSQL & " ORDER BY hh_order  "

            dttAzioni = OpenRecordset(strSQL)

            Return dttAzioni.Rows.Count > 0

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try
    End Function


    ''' <summary>
    ''' True only when two checks agree: the first character of the Moduli value under
    ''' oApp.Profilo\ActKey is 'S', and tb_mod_1 in the first tabinsg row is 'S'. An empty Moduli
    ''' value makes Substring throw, which surfaces as NTSException. An empty tabinsg gives False.
    ''' </summary>
    Public Overridable Function IsModuloCOGEAttivo() As Boolean
        Dim strSQL As String = ""

        Try

            Dim moduli As String = NTSCStr(CLN__STD.GetSettingReg("Business", oApp.Profilo & "\ActKey", "Moduli", "")) 'Leggo il flag della chiave di registro
            Dim dtsModSetting As DataTable

            moduli = moduli.Substring(0, 1).ToUpper() 'Prendo la prima lettera quella del contabilità generale

            If moduli = "S" Then 'Se legge S vuol dire che è attivo su una delle ditte su cui è configurato il business file

                moduli = "N"

                strSQL = "SELECT tb_mod_1 FROM tabinsg"

                dtsModSetting = Me.OpenRecordset(strSQL)

                If dtsModSetting.Rows.Count > 0 Then


                    moduli = NTSCStr(dtsModSetting.Rows(0).Item("tb_mod_1")).ToUpper

                End If

                If moduli = "S" Then
                    Return True
                End If

            End If

            Return False

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Same two-step test as IsModuloCOGEAttivo, using character index 11 of Moduli and
    ''' tabinsg.tb_mod_12. A Moduli value shorter than 12 characters makes Substring throw.
    ''' </summary>
    Public Overridable Function IsModuloCONAIAttivo() As Boolean
        Dim strSQL As String = ""

        Try

            Dim moduli As String = NTSCStr(CLN__STD.GetSettingReg("Business", oApp.Profilo & "\ActKey", "Moduli", "")) 'Leggo il flag della chiave di registro
            Dim dtsModSetting As DataTable

            moduli = moduli.Substring(11, 1).ToUpper() 'Prendo la dodicesima lettera quella del CONAI

            If moduli = "S" Then 'Se legge S vuol dire che è attivo su una delle ditte su cui è configurato il business file

                moduli = "N"

                strSQL = "SELECT tb_mod_12 FROM tabinsg"

                dtsModSetting = Me.OpenRecordset(strSQL)

                If dtsModSetting.Rows.Count > 0 Then


                    moduli = NTSCStr(dtsModSetting.Rows(0).Item("tb_mod_12")).ToUpper

                End If

                If moduli = "S" Then
                    Return True
                End If

            End If

            Return False

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Detaches a console row from its business file by setting hh_Id_BusinessFile to 0.
    ''' </summary>
    Public Overridable Function EliminaRiferimentoABF(ByVal idDatiGenerali As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE HHNTSPJ_FE_TestMag SET hh_Id_BusinessFile = 0 WHERE hh_Id_DatiGenerali = " & NTSCInt(idDatiGenerali)
            Execute(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Reads one testmag document by its full key, with tabpaga columns and the same autofattura
    ''' flag as GetDocumentiXScadenze; dttDocumento is empty when the key matches nothing.
    ''' </summary>
    Public Overridable Function GetDocumento(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef dttDocumento As DataTable) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "select F.*, pg.*, CASE WHEN pafe.hh_valore Is Not null THEN 'S' ELSE 'N' end as autofattura " & _
                     " from testmag F " & _
                     "   Left Join tabtpbf AS bf ON F.codditt = bf.codditt And F.tm_tipobf = bf.tb_codtpbf " & _
                     "   Left Join HHNTSPJ_FE_Parametri As pafe" & _
                     "        On pafe.codditt = bf.codditt And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15))" & _
                     "        And pafe.hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura')" & _
                     "    LEFT JOIN tabpaga AS pg ON F.tm_codpaga= pg.tb_codpaga" & _
                     " WHERE F.codditt = " & CStrSQL(codditt) & _
                     " AND F.tm_anno = " & anno & _
                     " AND F.tm_tipork = " & CStrSQL(tipork) & _
                     " AND F.tm_serie = " & CStrSQL(serie) & _
                     " AND F.tm_numdoc = " & numero

            Me.OpenRecordset(strSQL)
            dttDocumento = Me.OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' isPresente becomes True when the first tabbotr row has tb_impftes above 0, a null counting
    ''' as 0. The result is False only on an exception, with isPresente still False.
    ''' </summary>
    Public Overridable Function CheckTabellaBolli(ByRef isPresente As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim dt As New DataTable

        isPresente = False

        Try

            strSQL = "select isnull(tb_impftes ,0) as imp from tabbotr"

            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 0 Then
                If NTSCDec(dt.Rows(0)("imp")) > 0 Then
                    isPresente = True
                End If
            End If

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Lists HHNTSPJ_FE_StatiProvider rows ordered by hh_ordine, and dttStati is replaced by the
    ''' query result. "tutti" in any case returns every provider.
    ''' </summary>
    Public Overridable Function GetStatiInvioProvider(ByVal provider As String, ByRef dttStati As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            If dttStati Is Nothing Then dttStati = New DataTable

            strSQL = "select * from HHNTSPJ_FE_StatiProvider "

            ' provider must not be Nothing, since ToLower is called on it directly.
            If provider.ToLower <> "tutti" Then
                strSQL = strSQL & " where hh_provider = " & CStrSQL(provider)
            End If

            strSQL = strSQL & " Order by hh_ordine"


            dttStati = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try
    End Function

    ''' <summary>
    ''' Logs one rejected document of search instid in HHNTSPJ_FE_CheckImport. If
    ''' ImportCheckGiaEsiste reports it already logged, the reason is appended to ic_ScartoDesc;
    ''' otherwise a new row is inserted. strSql returns the statement executed, and errors are
    ''' rethrown.
    ''' </summary>
    Public Overridable Function AggiornaDocumentiEsclusiDaImport(ByVal instid As Integer, ByRef dbConn As DbConnection, _
                                                                 ByVal drDocEscluso As DataRow, ByVal strCodScarto As String, ByVal strDesScarto As String, _
                                                                 ByRef strSql As String) As Boolean

        Dim tipomovim As String = ""
        Dim strSqlIns As String = ""
        Dim strSqlUpd As String = ""
        Dim bDocGiaCensito As Boolean = False

        '   Con il filtro si esclude il documento dall'importazione ma potrebbe essere già censito nella tabella di controllo.
        '   Nel caso il controllo sia fallito per il documento : La INSERT provoca un errore di primary key
        '   Quindi NON effettuo la [INSERT INTO HHNTSPJ_FE_CheckImport] ma [UPDATE HHNTSPJ_FE_CheckImport]

        Try

            If Not ImportCheckGiaEsiste(instid, dbConn, drDocEscluso, bDocGiaCensito) Then Return False

            tipomovim = "I"
            If bDocGiaCensito = True Then
                tipomovim = "U"
            End If

            ' The INSERT has no column list, so the selected expressions must follow the column
            ' order of HHNTSPJ_FE_CheckImport: instid, key, date, tipobf, type description,
            ' account, company name, reason. ic_tipodoc is the HHNTSPJ_FE_TabTipork description of
            ' TipoXML, or 'INDEFINITO' when no row matches.
            strSqlIns = "insert into [HHNTSPJ_FE_CheckImport] " & vbCrLf & _
                        "select " & vbCrLf & _
                        "  " & instid & " as ic_instid " & vbCrLf & _
                        "   ,TM.codditt as codditt,TM.tm_tipork as ic_tipork,TM.tm_anno as ic_anno,TM.tm_serie as ic_serie,TM.tm_numdoc as ic_numdoc " & vbCrLf & _
                        "	,TM.tm_datdoc as ic_datdoc,TM.TM_tipobf as ic_tipobf " & vbCrLf & _
                        "   ,case when FeTipiDoc.hh_tipork is not null then FeTipiDoc.hh_descr else 'INDEFINITO' end as ic_tipodoc " & vbCrLf & _
                        "	,TM.tm_conto as ic_conto,CLI.an_descr1 as ic_RagSoc " & vbCrLf & _
                        "   ," & CStrSQL(strCodScarto & " - " & strDesScarto) & " as ic_ScartoDesc " & vbCrLf

            ' TipoXML is tm_tipork when no parameter row matches the tipobf. When the tipobf
            ' equals a value configured under tipoBollaFatturaSelfBilling or
            ' tipoBollaFatturaAutofattura, it is that value, unless the same non-zero value is
            ' configured under both codes, which gives 'INDEFINITO'. The UNION adds a row for
            ' value '0' marked 'N'. Example: both codes set to 5 with tm_tipobf 5 gives
            ' 'INDEFINITO'.
            strSqlIns = strSqlIns & "from " & vbCrLf & _
                        "	[TESTMAG] TM " & vbCrLf & _
                        "inner join ( " & vbCrLf & _
                        "	select " & vbCrLf & _
                        "       TM2.codditt,TM2.tm_tipork,TM2.tm_anno,TM2.tm_serie,TM2.tm_numdoc " & vbCrLf & _
                        "		,case " & vbCrLf & _
                        "			when PAFE.hh_tipobf is null then TM2.tm_tipork " & vbCrLf & _
                        "			when PAFE.hh_tipobf is not null and ValoreDuplicato='N' then PAFE.hh_tipobf " & vbCrLf & _
                        "			when PAFE.hh_tipobf is not null and ValoreDuplicato='S' then 'INDEFINITO' " & vbCrLf & _
                        "			else 'ERROR' " & vbCrLf & _
                        "		end as TipoXML " & vbCrLf & _
                        "	from " & vbCrLf & _
                        "		[TESTMAG] TM2 " & vbCrLf & _
                        "	left join ( " & vbCrLf & _
                        "		select " & vbCrLf & _
                        "		    codditt,isnull(hh_valore,0) as hh_tipobf " & vbCrLf & _
                        "			,case when (count(*)=1 OR hh_valore=0) then 'N'	else 'S' end as ValoreDuplicato " & vbCrLf & _
                        "		from [HHNTSPJ_FE_Parametri] " & vbCrLf & _
                        "	    where 1=1 " & vbCrLf & _
                        "			and codditt=" & CStrSQL(drDocEscluso("codditt")) & " " & vbCrLf & _
                        "			and hh_anno=0 " & vbCrLf & _
                        "	        and hh_gruppo='QQCOFE' " & vbCrLf & _
                        "		    and hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura') " & vbCrLf & _
                        "	        group by codditt,hh_valore " & vbCrLf & _
                        "		union " & vbCrLf & _
                        "		select " & CStrSQL(drDocEscluso("codditt")) & ",'0','N' " & vbCrLf & _
                        "		) PAFE" & vbCrLf & _
                        "	on " & vbCrLf & _
                        "	    TM2.codditt=PAFE.codditt " & vbCrLf & _
                        "	    and TM2.tm_tipobf=PAFE.hh_tipobf " & vbCrLf & _
                        "   where 1=1 " & vbCrLf & _
                        "       and TM2.codditt=" & CStrSQL(drDocEscluso("codditt")) & " " & vbCrLf & _
                        "       and TM2.tm_tipork=" & CStrSQL(drDocEscluso("tm_tipork")) & " " & vbCrLf & _
                        "       and TM2.tm_anno=" & drDocEscluso("tm_anno").ToString & " " & vbCrLf & _
                        "       and TM2.tm_serie=" & CStrSQL(drDocEscluso("tm_serie")) & " " & vbCrLf & _
                        "       and TM2.tm_numdoc=" & drDocEscluso("tm_numdoc").ToString & " " & vbCrLf & _
                        "	) DocXmlType " & vbCrLf & _
                        "on " & vbCrLf & _
                        "	tm.codditt=DocXmlType.codditt " & vbCrLf & _
                        "	and tm.tm_tipork=DocXmlType.tm_tipork " & vbCrLf & _
                        "	and tm.tm_anno=DocXmlType.tm_anno " & vbCrLf & _
                        "	and tm.tm_serie=DocXmlType.tm_serie " & vbCrLf & _
                        "	and tm.tm_numdoc=DocXmlType.tm_numdoc " & vbCrLf & _
                        "left join " & vbCrLf & _
                        "	[HHNTSPJ_FE_TabTipork] FeTipiDoc " & vbCrLf & _
                        "on " & vbCrLf & _
                        "	DocXmlType.TipoXML=FeTipiDoc.hh_tipork " & vbCrLf & _
                        "left join " & vbCrLf & _
                        "	[anagra] CLI " & vbCrLf & _
                        "on " & vbCrLf & _
                        "	TM.codditt=CLI.codditt " & vbCrLf & _
                        "	and TM.tm_conto=CLI.an_conto " & vbCrLf & _
                        "where 1=1 " & vbCrLf & _
                        "   and TM.codditt=" & CStrSQL(drDocEscluso("codditt")) & " " & vbCrLf & _
                        "   and TM.tm_tipork=" & CStrSQL(drDocEscluso("tm_tipork")) & " " & vbCrLf & _
                        "   and TM.tm_anno=" & drDocEscluso("tm_anno").ToString & " " & vbCrLf & _
                        "   and TM.tm_serie=" & CStrSQL(drDocEscluso("tm_serie")) & " " & vbCrLf & _
                        "   and TM.tm_numdoc=" & drDocEscluso("tm_numdoc").ToString & " " & vbCrLf & _
                        ""

            ' Appended reasons use "code:description", while a fresh insert uses "code -
            ' description". An empty existing text is replaced rather than prefixed with a line
            ' break.
            strSqlUpd = "update [HHNTSPJ_FE_CheckImport] " & vbCrLf & _
                        "set " & vbCrLf & _
                        "   ic_ScartoDesc = " & vbCrLf & _
                        "   case " & vbCrLf & _
                        "       when isnull(ic_ScartoDesc,'')='' then " & CStrSQL(strCodScarto & ":" & strDesScarto) & vbCrLf & _
                        "       else ic_ScartoDesc + Char(10) + " & CStrSQL(strCodScarto & ":" & strDesScarto) & vbCrLf & _
                        "   end " & vbCrLf & _
                        "where 1=1 " & vbCrLf & _
                        "   and ic_instid=" & instid & " " & vbCrLf & _
                        "   and codditt=" & CStrSQL(drDocEscluso("codditt")) & " " & vbCrLf & _
                        "   and ic_tipork=" & CStrSQL(drDocEscluso("tm_tipork")) & " " & vbCrLf & _
                        "   and ic_anno=" & drDocEscluso("tm_anno").ToString & " " & vbCrLf & _
                        "   and ic_serie=" & CStrSQL(drDocEscluso("tm_serie")) & " " & vbCrLf & _
                        "   and ic_numdoc=" & drDocEscluso("tm_numdoc").ToString & " "

            strSql = strSqlIns
            If tipomovim = "U" Then
                strSql = strSqlUpd
            End If

            Me.Execute(strSql, , dbConn)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Builds the reject list for search instid and loads it into ds as DT_IMPORT_SCARTI. It first
    ''' deletes log rows for documents that reached HHNTSPJ_FE_Ricerca. It then adds an E099 row for
    ''' every in-range document of a known type, dated on or after its customer-kind start, that is
    ''' not in the search, not already logged and not in HHNTSPJ_FE_TestMag. It works on the
    ''' caller's dbConn, and errors are rethrown.
    ''' </summary>
    Public Overridable Function ApriScarti(ByVal instid As Integer, ByVal codditt As String, ByVal TipoDoc As String, ByVal anno As Integer, ByVal DaSerie As String, _
      ByVal ASerie As String, ByVal DaNumero As Integer, ByVal ANumero As Integer, _
      ByVal DaConto As Integer, ByVal AConto As Integer, ByVal DaData As Date, ByVal AData As Date, ByRef ds As DataSet, ByRef dbConn As DbConnection) As Boolean

        Dim strSQL As String = ""

        'Serve per la soglia data limite di inserimento per il TipoCliente
        Dim strParam_Valore As String = ""
        Dim strParam_Descrizione As String = ""
        Dim strParam_Gruppo As String = ""

        Dim dtm_inizio_fatt_elettr_est As Date
        Dim dtm_inizio_fatt_elettr_pa As Date
        Dim dtm_inizio_fatt_elettr_priv As Date

        Try

            'Leggo la data di inizio invio FE Estero
            If Me.GetParamFE(codditt, 0, "inizioFEEstero", strParam_Valore, strParam_Descrizione, strParam_Gruppo) Then
                dtm_inizio_fatt_elettr_est = CLN__STD.NTSCDate(strParam_Valore)
            Else
                dtm_inizio_fatt_elettr_est = CLN__STD.NTSCDate("01/01/2019")
            End If

            'Leggo la data di inizio invio FE PA
            dtm_inizio_fatt_elettr_pa = New Date
            If Me.GetParamFE(codditt, 0, "inizioFEPA", strParam_Valore, strParam_Descrizione, strParam_Gruppo) Then
                dtm_inizio_fatt_elettr_pa = CLN__STD.NTSCDate(strParam_Valore)
            Else
                dtm_inizio_fatt_elettr_pa = CLN__STD.NTSCDate("06/06/2014")
            End If

            'Leggo la data di inizio invio FE PR
            dtm_inizio_fatt_elettr_priv = New Date
            If Me.GetParamFE(codditt, 0, "inizioFEPR", strParam_Valore, strParam_Descrizione, strParam_Gruppo) Then
                dtm_inizio_fatt_elettr_priv = CLN__STD.NTSCDate(strParam_Valore)
            Else
                dtm_inizio_fatt_elettr_priv = CLN__STD.NTSCDate("01/01/2019")
            End If

            '[Delete_2]
            strSQL = "delete I " & vbCrLf & _
                    "from " & vbCrLf & _
                    "   [HHNTSPJ_FE_CheckImport] I " & vbCrLf & _
                    "inner join " & vbCrLf & _
                    "   [HHNTSPJ_FE_Ricerca] R " & vbCrLf & _
                    "on " & vbCrLf & _
                    "	I.ic_instid=R.tm_instid " & vbCrLf & _
                    "	and I.codditt=R.codditt " & vbCrLf & _
                    "	and I.ic_tipork=R.tm_tipork " & vbCrLf & _
                    "	and I.ic_anno=R.tm_anno " & vbCrLf & _
                    "	and I.ic_serie=R.tm_serie " & vbCrLf & _
                    "	and I.ic_numdoc=R.tm_numdoc " & vbCrLf & _
                    "where " & vbCrLf & _
                    "   I.ic_instid=" & instid
            ' Removing these first keeps a document from appearing both as importable and as
            ' rejected in the same run.
            Me.Execute(strSQL, , dbConn)

            '[Insert_2]
            strSQL = "insert into [HHNTSPJ_FE_CheckImport] " & vbCrLf & _
                    "select " & vbCrLf & _
                    "   DocMag.* " & vbCrLf & _
                    "from ( " & vbCrLf & _
                    "	select " & vbCrLf & _
                    "       " & instid & " as ic_instid " & vbCrLf & _
                    "       ,TM.codditt as codditt,TM.tm_tipork as ic_tipork,TM.tm_anno as ic_anno,TM.tm_serie as ic_serie,TM.tm_numdoc as ic_numdoc " & vbCrLf & _
                    "	    ,TM.tm_datdoc as ic_datdoc,TM.tm_tipobf as ic_tipobf " & vbCrLf & _
                    "       ,case " & vbCrLf & _
                    "		    when PAFE.hh_tipobf is null then TM.tm_tipork " & vbCrLf & _
                    "			when PAFE.hh_tipobf is not null and ValoreDuplicato='N' then PAFE.hh_tipobf " & vbCrLf & _
                    "			when PAFE.hh_tipobf is not null and ValoreDuplicato='S' then 'INDEFINITO' " & vbCrLf & _
                    "			else 'ERROR' " & vbCrLf & _
                    "		end as ic_tipodoc " & vbCrLf & _
                    "	    ,TM.tm_conto as ic_conto,CLI.an_descr1 as ic_RagSoc " & vbCrLf & _
                    "       ," & CStrSQL("E099:Documento escluso dall'importazione per altro tipo di errore") & " as ic_ScartoDesc " & vbCrLf & _
                    "	from " & vbCrLf & _
                    "		[TESTMAG] TM" & vbCrLf & _
                    "	left join ( " & vbCrLf & _
                    "		select " & vbCrLf & _
                    "           codditt,isnull(hh_valore,0) as hh_tipobf " & vbCrLf & _
                    "			,case when (count(*)=1 OR hh_valore=0) then 'N'	else 'S' end as ValoreDuplicato " & vbCrLf & _
                    "		from [HHNTSPJ_FE_Parametri] " & vbCrLf & _
                    "	    where 1=1 " & vbCrLf & _
                    "			and codditt=" & CStrSQL(codditt) & " " & vbCrLf & _
                    "			and hh_anno=0 " & vbCrLf & _
                    "	        and hh_gruppo='QQCOFE' " & vbCrLf & _
                    "		    and hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura') " & vbCrLf & _
                    "	    group by " & vbCrLf & _
                    "	        codditt,hh_valore " & vbCrLf & _
                    "		union " & vbCrLf & _
                    "		select " & CStrSQL(codditt) & ",'0','N' " & vbCrLf & _
                    "		) PAFE" & vbCrLf & _
                    "	on " & vbCrLf & _
                    "	    TM.codditt=PAFE.codditt " & vbCrLf & _
                    "	    and TM.tm_tipobf=PAFE.hh_tipobf " & vbCrLf & _
                    "   left join " & vbCrLf & _
                    "       (SELECT NULL AS an_coduffpa, NULL as an_emailpec) AS dummycli " & vbCrLf & _
                    "       CROSS APPLY " & vbCrLf & _
                    "       (select " & vbCrLf & _
                    "           codditt,an_conto,an_persfg,an_pariva,an_codfis,an_tpsogiva,an_descr1," & vbCrLf & _
                    "           ltrim(rtrim(ISNULL(an_coduffpa,''))) as cod_dest," & vbCrLf & _
                    "           Case when an_tpsogiva in ('I','E','R') Then 'S' else 'N' end as sog_estero" & vbCrLf & _
                    "        from anagra" & vbCrLf & _
                    "       ) CLI " & vbCrLf & _
                    "   on " & vbCrLf & _
                    "	    TM.codditt=CLI.codditt " & vbCrLf & _
                    "       --and TM.tm_conto=CLI.an_conto " & vbCrLf & _
                    "       And (" & vbCrLf & _
                    "           CLI.an_conto=" & vbCrLf & _
                    "           case " & vbCrLf & _
                    "               when (TM.tm_contfatt<>0) THEN TM.tm_contfatt " & vbCrLf & _
                    "               else TM.tm_conto " & vbCrLf & _
                    "               end " & vbCrLf & _
                    "           ) " & vbCrLf & _
                    "   where 1=1" & vbCrLf & _
                    "       and TM.codditt = " & CStrSQL(codditt) & vbCrLf

            ' Here a positive year filters; zero or a negative value means all years.
            If anno > 0 Then
                strSQL = strSQL & "       and TM.tm_anno=" & anno & vbCrLf
            End If

            ' Inclusive ranges on testmag's own tm_conto. The customer record CLI, however, is
            ' matched on tm_contfatt when non-zero, else tm_conto, regardless of the COGE flag.
            strSQL = strSQL & "       and TM.tm_serie between " & CStrSQL(DaSerie) & " and " & CStrSQL(ASerie) & " " & vbCrLf & _
                    "       and TM.tm_numdoc between " & DaNumero & " and " & ANumero & " " & vbCrLf & _
                    "       and TM.tm_conto between " & DaConto & " and " & AConto & " " & vbCrLf & _
                    "       and TM.tm_datdoc between " & CDataSQL(DaData) & " and " & CDataSQL(AData) & " " & vbCrLf

            ' Customer kind comes from anagra, not HHNTSPJ_vw_AnagraExt: foreign when an_tpsogiva
            ' is I, E or R; PA when the trimmed an_coduffpa has 6 characters and is not '000000';
            ' private otherwise. Example: a domestic customer with code '000000' is private and
            ' uses the private start date. A document without an anagra row fails all three
            ' branches and is not listed.
            strSQL = strSQL & "	    -- Applico a TM.tm_datdoc docmag il filtro delle date di inizio FE per i diversi tipi di cliente : PA,PR,Estero" & vbCrLf & _
                        "       AND (" & vbCrLf & _
                        "               (" & vbCrLf & _
                        "			    -- CASO : cliente estero " & vbCrLf & _
                        "               CLI.sog_estero='S' " & vbCrLf & _
                        "               and TM.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_est) & vbCrLf & _
                        "               )" & vbCrLf & _
                        "               or " & vbCrLf & _
                        "               (" & vbCrLf & _
                        "			    -- CASO : cliente italia PA " & vbCrLf & _
                        "               len(CLI.cod_dest)=6" & vbCrLf & _
                        "               and CLI.cod_dest<>" & CStrSQL("000000") & " " & vbCrLf & _
                        "               and CLI.sog_estero='N'" & vbCrLf & _
                        "               and TM.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_pa) & vbCrLf & _
                        "               )" & vbCrLf & _
                        "               or " & vbCrLf & _
                        "               (" & vbCrLf & _
                        "			    -- CASO : cliente italia PR " & vbCrLf & _
                        "                   (" & vbCrLf & _
                        "                       len(CLI.cod_dest)<>6" & vbCrLf & _
                        "                       or CLI.cod_dest=" & CStrSQL("000000") & " " & vbCrLf & _
                        "                   )" & vbCrLf & _
                        "                   and CLI.sog_estero='N'" & vbCrLf & _
                        "                   and TM.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_priv) & vbCrLf & _
                        "               )" & vbCrLf & _
                        "           )" & vbCrLf

            ' ic_tipodoc uses the same parameter logic as AggiornaDocumentiEsclusiDaImport. The
            ' three left joins work as anti-joins: the WHERE keeps only rows for which IMP, IC and
            ' FeCons all found nothing.
            strSQL = strSQL & "   ) DocMag" & vbCrLf & _
                        "left join " & vbCrLf & _
                        "  (select * from [HHNTSPJ_FE_Ricerca] where tm_instid=" & instid & ") IMP " & vbCrLf & _
                        "on " & vbCrLf & _
                        "   DocMag.codditt=IMP.codditt " & vbCrLf & _
                        "   and DocMag.ic_tipork=IMP.tm_tipork " & vbCrLf & _
                        "   and DocMag.ic_anno=IMP.tm_anno " & vbCrLf & _
                        "   and DocMag.ic_serie=IMP.tm_serie " & vbCrLf & _
                        "   and DocMag.ic_numdoc=IMP.tm_numdoc " & vbCrLf & _
                        "left join " & vbCrLf & _
                        "  (select * from [HHNTSPJ_FE_CheckImport] where ic_instid=" & instid & ") IC " & vbCrLf & _
                        "on " & vbCrLf & _
                        "   DocMag.codditt=IC.codditt " & vbCrLf & _
                        "   and DocMag.ic_tipork=IC.ic_tipork " & vbCrLf & _
                        "   and DocMag.ic_anno=IC.ic_anno " & vbCrLf & _
                        "   and DocMag.ic_serie=IC.ic_serie " & vbCrLf & _
                        "   and DocMag.ic_numdoc=IC.ic_numdoc " & vbCrLf & _
                        "left join " & vbCrLf & _
                        "  [HHNTSPJ_FE_TestMag] FeCons " & vbCrLf & _
                        "on " & vbCrLf & _
                        "   DocMag.codditt=FeCons.codditt " & vbCrLf & _
                        "   and DocMag.ic_tipork=FeCons.hh_tipork " & vbCrLf & _
                        "   and DocMag.ic_anno=FeCons.hh_anno " & vbCrLf & _
                        "   and DocMag.ic_serie=FeCons.hh_serie " & vbCrLf & _
                        "   and DocMag.ic_numdoc=FeCons.hh_numdoc " & vbCrLf & _
                        "where 1=1 " & vbCrLf
            ' A specific type must equal ic_tipodoc exactly. "%" accepts any type present in
            ' HHNTSPJ_FE_TabTipork, so values absent from it, such as 'INDEFINITO' unless
            ' configured, are not listed.
            If TipoDoc <> "%" Then
                strSQL = strSQL & "   and docmag.ic_tipodoc = " & CStrSQL(TipoDoc) & vbCrLf
            Else
                strSQL = strSQL & "   and docmag.ic_tipodoc in (SELECT hh_tipork FROM HHNTSPJ_FE_TabTipork) " & vbCrLf
            End If
            strSQL = strSQL & _
                        "   and IMP.codditt is null " & vbCrLf & _
                        "   and IC.codditt is null" & vbCrLf & _
                        "   and FeCons.codditt is null" & vbCrLf
            Me.Execute(strSQL, , dbConn)

            strSQL = "select " & vbCrLf & _
                    "   S.* " & vbCrLf & _
                    "from " & vbCrLf & _
                    "   HHNTSPJ_FE_CheckImport S " & vbCrLf & _
                    "where " & vbCrLf & _
                    "   S.ic_instid=" & instid & vbCrLf & _
                    "order by " & vbCrLf & _
                    "   ic_anno,ic_numdoc,ic_datdoc,ic_serie,ic_tipork"

            ' The log rows of this instid, from the earlier passes and from E099, become
            ' DT_IMPORT_SCARTI in ds, ordered by year, number, date, serie and type.
            Me.OpenRecordset(strSQL, , DT_IMPORT_SCARTI, ds, dbConn)

            Return True

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try
    End Function

    ''' <summary>
    ''' Sets bDocGiaCensito when HHNTSPJ_FE_CheckImport already holds exactly one row for this
    ''' instid and document key; a count of 0 or any other count leaves it False. The count is read
    ''' WITH (NOLOCK). Returns True or throws.
    ''' </summary>
    Public Overridable Function ImportCheckGiaEsiste(ByVal instid As Integer, ByRef dbConn As DbConnection, ByVal drDocEscluso As DataRow, ByRef bDocGiaCensito As Boolean) As Boolean

        Dim strSQLChk As String = ""
        Dim dttCheck As DataTable = Nothing

        Try

            '   Con il filtro si esclude il documento dall'importazione ma potrebbe essere già censito nella tabella di controllo.
            '   Nel caso il controllo sia fallito per il documento : La INSERT provoca un errore di primary key
            '   Quindi NON effettuo la [INSERT INTO HHNTSPJ_FE_CheckImport] ma [UPDATE HHNTSPJ_FE_CheckImport]

            bDocGiaCensito = False

            strSQLChk = "select count(*) from [HHNTSPJ_FE_CheckImport] with (nolock)" & vbCrLf & _
                        "where 1=1 " & vbCrLf & _
                        "  and ic_instid=" & instid & " " & vbCrLf & _
                        "  and codditt=" & CStrSQL(drDocEscluso("codditt")) & " " & vbCrLf & _
                        "  and ic_tipork=" & CStrSQL(drDocEscluso("tm_tipork")) & " " & vbCrLf & _
                        "  and ic_anno=" & drDocEscluso("tm_anno").ToString & " " & vbCrLf & _
                        "  and ic_serie=" & CStrSQL(drDocEscluso("tm_serie")) & " " & vbCrLf & _
                        "  and ic_numdoc=" & drDocEscluso("tm_numdoc").ToString & " "
            dttCheck = Me.OpenRecordset(strSQLChk)

            Me.Execute(strSQLChk, , dbConn)

            If dttCheck.Rows.Count > 0 _
                    AndAlso NTSCInt(dttCheck.Rows(0)(0)) = 1 Then
                bDocGiaCensito = True
            End If

            Return True


        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Copies the console grid rows into HHNTSPJ_FE_CheckConsolle under a new cc_instid (highest
    ''' plus one, or 1 when empty). Runs AnalisiIncongruenze on them and loads the rows that
    ''' received an anomaly into dsCheckFe as DT_CHECK_FE. Inserts, analysis and final read share
    ''' dbConn and one transaction. instid is returned so CancellaCheckFe can remove the run later.
    ''' </summary>
    Public Overridable Function UpdTabCheckConsolle(ByVal strChekType As String, ByRef dtFeConsolle As DataTable, ByVal _
    codditt As String, ByVal anno As Integer, ByVal TipoDoc As String, ByVal _
    daSerie As String, ByVal aSerie As String, ByVal daNumero As Integer, ByVal aNumero As Integer, ByVal daConto As Integer, _
    ByVal aConto As Integer, ByVal daData As Date, ByVal aData As Date, ByVal Stato As String, ByVal StatoDocEasy As String, ByVal TipoCli As String, _
    ByVal bModuloCogeAttivo As Boolean, ByRef instid As Integer, _
    ByRef dsCheckFe As DataSet, ByRef strErrCheckFe As String) As Boolean

        Dim strSQL As String = ""
        Dim dttRelease As DataTable = Nothing
        Dim dbConn As DbConnection = Nothing

        'Parametri per eseguire la INSERT
        Dim ColoneLetteInSelect As String = ""

        Dim drRiga_tabDest As DataRow

        Try

            dbConn = ApriDB()
            ApriTrans(dbConn)

            strSQL = "SELECT IsNull(MAX(cc_instid),0) FROM HHNTSPJ_FE_CheckConsolle "
            dttRelease = Me.OpenRecordset(strSQL)

            ' Unlike RicercaFattureDaInserire, the run number is taken after the transaction has
            ' opened.
            instid = CLN__STD.NTSCInt(dttRelease.Rows(0).Item(0)) + 1


            ColoneLetteInSelect = ""
            ' 46 column names; the value string built in the loop must list 46 values in the same
            ' order.
            ColoneLetteInSelect = "[cc_instid]" & _
                        ",[codditt]" & _
                        ",[cc_Anomalia]" & _
                        ",[xx_selezionato]" & _
                        ",[hh_prog]" & _
                        ",[hh_xxconto]" & _
                        ",[hh_xxconto_des]" & _
                        ",[hh_tipoDoc]" & _
                        ",[hh_tipork]" & _
                        ",[xx_tipork]" & _
                        ",[hh_anno]" & _
                        ",[hh_serie]" & _
                        ",[hh_numdoc]" & _
                        ",[xx_datdoc]" & _
                        ",[hh_xxtotdoc]" & _
                        ",[hh_Id_DatiGenerali]" & _
                        ",[hh_Id_BusinessFile]" & _
                        ",[hh_obbl_CIG]" & _
                        ",[xx_stato]" & _
                        ",[xx_stato_sdi]" & _
                        ",[hh_xxdest]" & _
                        ",[hh_xxdest_des]" & _
                        ",[hh_xxpiva]" & _
                        ",[hh_xxcodfis]" & _
                        ",[hh_xxtipobf]" & _
                        ",[hh_xxtipobf_des]" & _
                        ",[hh_bolloindoc]" & _
                        ",[hh_xxbollo]" & _
                        ",[xx_righe_cig]" & _
                        ",[hh_beneficiario]" & _
                        ",[hh_causale]" & _
                        ",[hh_note]" & _
                        ",[xx_stato_pa]" & _
                        ",[xx_stato_doceasy]" & _
                        ",[xx_nome_file_orig]" & _
                        ",[xx_id_sdi]" & _
                        ",[xx_data_invio_sdi]" & _
                        ",[xx_data_presa_carico_pa]" & _
                        ",[xx_u_msg_id_pec]" & _
                        ",[xx_data_gen_xml]" & _
                        ",[xx_tipo_arch]" & _
                        ",[hh_note_descr]" & _
                        ",[xx_tipo]" & _
                        ",[hh_num_fatt_manuale]" & _
                        ",[numeroregistrazione]" & _
                        ",[dataregistrazione]"


            'VALORI LETTI DALLE RIGHE DELLA CONSOLLE
            Dim strInsert As String = ""
            For Each drRiga_tabDest In dtFeConsolle.Rows

                ' Every row gets an empty cc_Anomalia and xx_selezionato 'S'; codditt comes from
                ' the parameter, not from the row. Dates go through CDataSQL from their ToString
                ' text, and amounts through NTSCDec and CDblSQL.
                strInsert = instid & "," & _
                            CStrSQL(codditt) & "," & _
                            CStrSQL("") & "," & _
                            CStrSQL("S") & "," & _
                            NTSCInt(drRiga_tabDest("hh_prog")).ToString() & "," & _
                            NTSCInt(drRiga_tabDest("hh_xxconto")).ToString() & "," & _
                            CStrSQL(drRiga_tabDest("hh_xxconto_des")) & "," & _
                            CStrSQL(drRiga_tabDest("hh_tipoDoc")) & "," & _
                            CStrSQL(drRiga_tabDest("hh_tipork")) & "," & _
                            CStrSQL(drRiga_tabDest("xx_tipork")) & "," & _
                            NTSCInt(drRiga_tabDest("hh_anno")).ToString() & "," & _
                            CStrSQL(drRiga_tabDest("hh_serie")) & "," & _
                            NTSCInt(drRiga_tabDest("hh_numdoc")).ToString() & "," & _
                            CDataSQL(drRiga_tabDest("xx_datdoc").ToString()) & "," & _
                            CDblSQL(NTSCDec(drRiga_tabDest("hh_xxtotdoc"))) & "," & _
                            NTSCInt(drRiga_tabDest("hh_id_datigenerali")).ToString() & "," & _
                            NTSCInt(drRiga_tabDest("hh_Id_BusinessFile")).ToString() & "," & _
                            CStrSQL(drRiga_tabDest("hh_obbl_CIG")) & "," & _
                            CStrSQL(drRiga_tabDest("xx_stato")) & "," & _
                            CStrSQL(drRiga_tabDest("xx_stato_sdi")) & "," & _
                            NTSCInt(drRiga_tabDest("hh_xxdest")).ToString() & "," & _
                            CStrSQL(drRiga_tabDest("hh_xxdest_des")) & "," & _
                            CStrSQL(drRiga_tabDest("hh_xxpiva")) & "," & _
                            CStrSQL(drRiga_tabDest("hh_xxcodfis")) & "," & _
                            NTSCInt(drRiga_tabDest("hh_xxtipobf")).ToString() & "," & _
                            CStrSQL(drRiga_tabDest("hh_xxtipobf_des")) & "," & _
                            CStrSQL(drRiga_tabDest("hh_bolloindoc")) & "," & _
                            CDblSQL(NTSCDec(drRiga_tabDest("hh_xxbollo"))) & "," & _
                            NTSCInt(drRiga_tabDest("xx_righe_cig")).ToString() & "," & _
                            CStrSQL(drRiga_tabDest("hh_beneficiario")) & "," & _
                            CStrSQL(drRiga_tabDest("hh_causale")) & "," & _
                            CStrSQL(drRiga_tabDest("hh_note")) & "," & _
                            CStrSQL(drRiga_tabDest("xx_stato_pa")) & "," & _
                            CStrSQL(drRiga_tabDest("xx_stato_doceasy")) & "," & _
                            CStrSQL(drRiga_tabDest("xx_nome_file_orig")) & "," & _
                            CStrSQL(drRiga_tabDest("xx_id_sdi")) & "," & _
                            CDataSQL(drRiga_tabDest("xx_data_invio_sdi").ToString()) & "," & _
                            CDataSQL(drRiga_tabDest("xx_data_presa_carico_pa").ToString()) & "," & _
                            CStrSQL(drRiga_tabDest("xx_u_msg_id_pec")) & "," & _
                            CDataSQL(drRiga_tabDest("xx_data_gen_xml").ToString()) & "," & _
                            CStrSQL(drRiga_tabDest("xx_tipo_arch")) & "," & _
                            CStrSQL(drRiga_tabDest("hh_note_descr")) & "," & _
                            CStrSQL(drRiga_tabDest("xx_tipo")) & "," & _
                            CStrSQL(drRiga_tabDest("hh_num_fatt_manuale")) & "," & _
                            NTSCInt(drRiga_tabDest("numeroregistrazione")).ToString() & "," & _
                            CDataSQL(drRiga_tabDest("dataregistrazione").ToString()) & ""

                strSQL = "insert into [HHNTSPJ_FE_CheckConsolle] " & _
                        "(" & ColoneLetteInSelect & ")" & _
                        " VALUES " & _
                        "(" & strInsert & ")"


                ' A return of -1 from Execute counts as failure: the transaction is undone, the
                ' connection closed and NTSException raised.
                If Me.Execute(strSQL, , dbConn) = -1 Then
                    If Me.IsInTrans Then AnnullaTrans()
                    dbConn.Close()
                    Throw New NTSException(oApp.Tr(Me, 0, "Si è verificato un errore - Routine: LoadCheckFe"))
                End If

            Next drRiga_tabDest


            ' Removed so the reload at the end recreates DT_CHECK_FE from this run only.
            If Not dsCheckFe Is Nothing AndAlso dsCheckFe.Tables.Contains(DT_CHECK_FE) Then
                dsCheckFe.Tables.Remove(DT_CHECK_FE)
            End If

            '==========================================================================
            '  A N A L I S I    I N C O N G R U E N Z E 
            '==========================================================================
            'ChekType: 
            ' CHK = chiamata dal check dati richiamato dal bottone su consolle
            ' INV = chiamata durante un invio dati
            ' API = chiamata dalla routine API
            If Not Me.AnalisiIncongruenze(strChekType, codditt, anno, TipoDoc, daSerie, aSerie, daNumero, aNumero, daConto, aConto, daData, aData, _
                        Stato, StatoDocEasy, TipoCli, bModuloCogeAttivo, instid, dbConn) Then
                Return False
            End If
            '==========================================================================

            strSQL = "select CKC.*,isnull(ALG.NumAllegati,0) as xx_NumAllegati FROM HHNTSPJ_FE_CheckConsolle CKC" & vbCrLf &
                "left Join " & vbCrLf & _
                "   (select ID_DatiGenerali,count(ID_Allegati) as NumAllegati from HHNTSPJ_FE_Allegati group by ID_DatiGenerali) ALG " & vbCrLf & _
                "on " & vbCrLf & _
                "   CKC.hh_id_datigenerali = ALG.ID_DatiGenerali " & vbCrLf & _
                "   and CKC.xx_stato<>'IMP' " & vbCrLf & vbCrLf & _
                "where 1=1 " & vbCrLf & _
                "   and cc_instid = " & instid & vbCrLf & _
                "   and CKC.codditt = " & CStrSQL(codditt) & vbCrLf & _
                "   and (CKC.cc_Anomalia is not null and CKC.cc_Anomalia <>'') " & vbCrLf & _
                "order by hh_anno,hh_numdoc,xx_datdoc,hh_serie,xx_tipork"
            ' Only rows with a non-empty cc_Anomalia are returned, ordered by year, number, date,
            ' serie and type description. The attachment count joins only for rows whose xx_stato
            ' is not 'IMP'; others show 0.
            Me.OpenRecordset(strSQL, , DT_CHECK_FE, dsCheckFe, dbConn)

            ' Committed before the connection is closed, so the copied rows and their anomalies
            ' stay stored until CancellaCheckFe removes the run.
            ChiudiTrans()

            If dbConn.State = ConnectionState.Open Then
                dbConn.Close()
            End If

            Return True

        Catch ex As Exception
            If Me.IsInTrans Then AnnullaTrans()
            If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then
                dbConn.Close()
            End If
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Writes anomaly texts for check run instid into HHNTSPJ_FE_CheckConsolle. CHK adds E101 rows
    ''' for testmag documents missing from the console. CHK and INV both append E102 and E103 to
    ''' existing rows. Texts are appended after Char(10), so one row can carry several codes. All
    ''' statements run on dbConn inside the caller's transaction.
    ''' </summary>
    Public Overridable Function AnalisiIncongruenze(ByVal ChekType As String, ByVal ditta As String, ByVal anno As Integer,
    ByVal TipoDoc As String, ByVal daSerie As String, ByVal aSerie As String,
    ByVal daNumero As Integer, ByVal aNumero As Integer,
    ByVal daConto As Integer, ByVal aConto As Integer,
    ByVal daData As Date, ByVal aData As Date, ByVal Stato As String, ByVal StatoDocEasy As String,
    ByVal TipoCli As String, ByVal bModuloCogeAttivo As Boolean, ByVal instid As Integer, ByRef dbConn As DbConnection) As Boolean

        Dim strSQL As String = ""
        Dim strErrDesc As String = ""
        Dim strErrDescImportoDoc As String = ""
        Dim strErrDescImportoDocImportiDuPari As String = ""
        Dim strTipiCliSoloXonTuttiFalsi As String = ""
        Dim vstrValore As String = ""
        Dim vstrDescrizione As String = ""
        Dim vstrGruppo As String = ""
        Dim dtm_inizio_fatt_elettr_priv As Date
        Dim dtm_inizio_fatt_elettr_pa As Date
        Dim dtm_inizio_fatt_elettr_est As Date

        Try

            ' Maps the console filter to an hh_tipo letter: "%%%%" gives "?", meaning every kind;
            ' "PA" gives "A"; "PR" and any other value give "P".
            Select Case TipoCli
                Case TIPOLOGIA_CLIENTE_TUTTI_COD
                    strTipiCliSoloXonTuttiFalsi = "?"
                Case TIPOLOGIA_CLIENTE_PUBBLICO_COD
                    strTipiCliSoloXonTuttiFalsi = "A"
                Case TIPOLOGIA_CLIENTE_PRIVATO_COD
                    strTipiCliSoloXonTuttiFalsi = "P"
                Case Else
                    strTipiCliSoloXonTuttiFalsi = "P"
            End Select

            'Leggo la data di inizio invio FE Estero
            If Me.GetParamFE(ditta, 0, "inizioFEEstero", vstrValore, vstrDescrizione, vstrGruppo) Then
                dtm_inizio_fatt_elettr_est = CLN__STD.NTSCDate(vstrValore)
            Else
                dtm_inizio_fatt_elettr_est = CLN__STD.NTSCDate("01/01/2019")
            End If

            'Leggo la data di inizio invio FE PA
            dtm_inizio_fatt_elettr_pa = New Date
            If Me.GetParamFE(ditta, 0, "inizioFEPA", vstrValore, vstrDescrizione, vstrGruppo) Then
                dtm_inizio_fatt_elettr_pa = CLN__STD.NTSCDate(vstrValore)
            Else
                dtm_inizio_fatt_elettr_pa = CLN__STD.NTSCDate("06/06/2014")
            End If

            'Leggo la data di inizio invio FE PR
            dtm_inizio_fatt_elettr_priv = New Date
            If Me.GetParamFE(ditta, 0, "inizioFEPR", vstrValore, vstrDescrizione, vstrGruppo) Then
                dtm_inizio_fatt_elettr_priv = CLN__STD.NTSCDate(vstrValore)
            Else
                dtm_inizio_fatt_elettr_priv = CLN__STD.NTSCDate("01/01/2019")
            End If

            '*******  C H K   ******************************************************************
            ' Controllo documento in testmag non presente in consolle
            If ChekType = "CHK" Then

                strErrDesc = "E101 - Documento non presente in consolle"

                ' E101 rows carry Id_DatiGenerali 0 and an empty file name and state. hh_xxconto
                ' is tm_contfatt when COGE is on and it is non-zero, else tm_conto. xx_tipo is
                ' CLIU.hh_tipo, or '?' when the account has no destdiv-0 AnagraExt row.
                strSQL = "insert into HHNTSPJ_FE_CheckConsolle " & vbCrLf & _
                        "   (cc_instid,codditt,cc_Anomalia,hh_xxconto,hh_xxconto_des,xx_tipo,hh_tipork,xx_tipork,hh_anno,hh_serie,hh_numdoc,xx_datdoc,hh_xxtotdoc,hh_id_datigenerali,xx_nome_file_orig,xx_stato) " & vbCrLf & _
                        "select " & vbCrLf & _
                        "   " & instid & " as cc_instid " & vbCrLf & _
                        "   ," & CStrSQL(ditta) & " as codditt " & vbCrLf & _
                        "   ," & CStrSQL(strErrDesc) & " as cc_Anomalia " & vbCrLf & _
                        "   ,case when (" & CStrSQL(IIf(bModuloCogeAttivo, "1", "0")) & "=" & CStrSQL("1") & " and tm_contfatt<>0) THEN tm_contfatt " & vbCrLf & _
                        "         else tm_conto " & vbCrLf & _
                        "    end as hh_xxconto " & vbCrLf & _
                        "   ,CLI.an_descr1 as hh_xxconto_des " & vbCrLf & _
                        "   ,isnull(CLIU.hh_tipo ,'?') as xx_tipo " & vbCrLf & _
                        "   ,TM.tm_tipork as hh_tipork " & vbCrLf & _
                        "   ,DesTipoDoc.hh_descr as xx_tipork  " & vbCrLf & _
                        "   ,TM.tm_anno as hh_anno " & vbCrLf & _
                        "   ,TM.tm_serie as hh_serie " & vbCrLf & _
                        "   ,TM.tm_numdoc as hh_numdoc " & vbCrLf & _
                        "   ,TM.tm_datdoc as xx_datdoc " & vbCrLf & _
                        "   ,TM.tm_totdoc as hh_xxtotdoc " & vbCrLf & _
                        "   ,0 as hh_id_datigenerali " & vbCrLf & _
                        "   ," & CStrSQL("") & " as xx_nome_file_orig " & vbCrLf & _
                        "   ," & CStrSQL("") & " as xx_stato " & vbCrLf & _
                        ""

                strSQL = strSQL & vbCrLf & "-----------------------------" & vbCrLf & _
                            "-- Leggo record di [testmag] " & vbCrLf & _
                            "from testmag TM " & vbCrLf & _
                            ""

                ' PAFE joins only when the tipobf value is configured under a single code
                ' (ValoreDuplicato 'N'). The type description then uses that value, or tm_tipork
                ' when nothing joined.
                strSQL = strSQL & vbCrLf & "-----------------------------------------------------------------" & vbCrLf & _
                            "-- Leggo [HHNTSPJ_FE_Parametri] per determinare il Tipo Documento" & vbCrLf & _
                            "left join ( " & vbCrLf & _
                            "   select " & vbCrLf & _
                            "       codditt,isnull(hh_valore,0) as hh_tipobf " & vbCrLf & _
                            "		,case when (count(*)=1 OR hh_valore=0) then 'N'	else 'S' end as ValoreDuplicato " & vbCrLf & _
                            "	from [HHNTSPJ_FE_Parametri] " & vbCrLf & _
                            "	where 1=1 " & vbCrLf & _
                            "	    and codditt=" & CStrSQL(ditta) & " " & vbCrLf & _
                            "		and hh_anno=0 " & vbCrLf & _
                            "	    and hh_gruppo='QQCOFE' " & vbCrLf & _
                            "		and hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura') " & vbCrLf & _
                            "   group by " & vbCrLf & _
                            "	    codditt,hh_valore " & vbCrLf & _
                            "   union " & vbCrLf & _
                            "	select " & CStrSQL(ditta) & ",'0','N' " & vbCrLf & _
                            "	) PAFE" & vbCrLf & _
                            "on " & vbCrLf & _
                            "   TM.codditt=PAFE.codditt " & vbCrLf & _
                            "	and TM.tm_tipobf=PAFE.hh_tipobf " & vbCrLf & _
                            "	and PAFE.valoreduplicato='N' " & vbCrLf & _
                            ""


                strSQL = strSQL & vbCrLf & "---------------------------" & vbCrLf & _
                            "-- Leggo decodifica TipoDoc" & vbCrLf & _
                            "left join HHNTSPJ_FE_TabTipork DesTipoDoc " & vbCrLf & _
                            "on " & vbCrLf & _
                            "   DesTipoDoc.hh_tipork=" & vbCrLf & _
                            "case " & vbCrLf & _
                            "   when PAFE.hh_tipobf is null then TM.tm_tipork" & vbCrLf & _
                            "   when PAFE.hh_tipobf is not null and ValoreDuplicato='N' then PAFE.hh_tipobf " & vbCrLf & _
                            "   when PAFE.hh_tipobf is not null and ValoreDuplicato='S' then '?' " & vbCrLf & _
                            "   else '?' " & vbCrLf & _
                            "end " & vbCrLf & _
                            ""

                ' Customer from anagra, on the billing account chosen the same way as hh_xxconto.
                strSQL = strSQL & vbCrLf & "-------------------------------------------------------------------------" & vbCrLf & _
                            "-- Leggo record di [anagra] collegato al conto fatturazione del documento" & vbCrLf & _
                            "left Join " & vbCrLf & _
                            "       (SELECT NULL AS an_coduffpa, NULL as an_emailpec) AS dummycli " & vbCrLf & _
                            "       CROSS APPLY " & vbCrLf & _
                            "       (select " & vbCrLf & _
                            "           codditt,an_conto,an_persfg,an_pariva,an_codfis,an_tpsogiva,an_descr1," & vbCrLf & _
                            "           ltrim(rtrim(ISNULL(an_coduffpa,''))) as cod_dest," & vbCrLf & _
                            "           Case when an_tpsogiva in ('I','E','R') Then 'S' else 'N' end as sog_estero" & vbCrLf & _
                            "        from anagra" & vbCrLf & _
                            "       ) CLI " & vbCrLf & _
                            "on " & vbCrLf & _
                            "   TM.codditt=CLI.codditt " & vbCrLf & _
                            "   and (" & vbCrLf & _
                            "       CLI.an_conto=" & vbCrLf & _
                            "       case " & vbCrLf & _
                            "           when (" & CStrSQL(IIf(bModuloCogeAttivo, "1", "0")) & "=" & CStrSQL("1") & " and tm_contfatt<>0) THEN tm_contfatt " & vbCrLf & _
                            "           else TM.tm_conto " & vbCrLf & _
                            "       end " & vbCrLf & _
                            "       ) " & vbCrLf & _
                            ""

                ' CLIU is the destdiv-0 AnagraExt record of that account; its hh_coddest and
                ' hh_tipo decide the customer kind in the date filter below.
                strSQL = strSQL & vbCrLf & "---------------------------------------------------------------------------" & vbCrLf & _
                            "-- Leggo record di AnagraExt con dest.div=0 collegato al conto fatturazione" & vbCrLf & _
                            "left Join " & vbCrLf & _
                            "   HHNTSPJ_vw_AnagraExt CLIU " & vbCrLf & _
                            "on " & vbCrLf & _
                            "   CLI.codditt = CLIU.codditt " & vbCrLf & _
                            "   and CLI.an_conto=CLIU.hh_conto " & vbCrLf & _
                            "   and CLIU.hh_destdiv=0 " & vbCrLf & _
                            ""


                ' Anti-join: the WHERE keeps only documents that have no HHNTSPJ_FE_TestMag row.
                strSQL = strSQL & vbCrLf & "-------------------------------------------------------------------" & vbCrLf & _
                            "-- Controllo esistenza record di consolle Fe collegato al documento" & vbCrLf & _
                            "left Join HHNTSPJ_FE_TestMag CFE " & vbCrLf & _
                            "on " & vbCrLf & _
                            "   TM.codditt=CFE.codditt" & vbCrLf & _
                            "   and TM.tm_tipork=CFE.hh_tipork " & vbCrLf & _
                            "   and TM.tm_anno=CFE.hh_anno " & vbCrLf & _
                            "   and TM.tm_serie=CFE.hh_serie " & vbCrLf & _
                            "   and TM.tm_numdoc=CFE.hh_numdoc " & vbCrLf & _
                            ""

                ' The year test compares tm_anno with anno when anno is non-zero, and with itself
                ' when anno is 0, so 0 means all years. Serie, number, date and account ranges are
                ' inclusive.
                strSQL = strSQL & vbCrLf &
                            "where " & vbCrLf & _
                            "   CFE.codditt is null " & vbCrLf & _
                            "   and TM.codditt = " & CStrSQL(ditta) & " " & vbCrLf & _
                            "   and TM.tm_anno=" & vbCrLf & _
                            "       case " & vbCrLf & _
                            "           when (" & CStrSQL(IIf(anno = 0, "1", "0")) & "=" & CStrSQL("0") & ") THEN " & anno & " " & vbCrLf & _
                            "           else TM.tm_anno " & vbCrLf & _
                            "       end " & vbCrLf & _
                            "   and TM.tm_serie BETWEEN " & CStrSQL(daSerie) & " and " & CStrSQL(aSerie) & " " & _
                            "  and TM.tm_numdoc BETWEEN " & daNumero & " and " & aNumero & " " & _
                            "  and TM.tm_datdoc BETWEEN " & CDataSQL(daData) & " and " & CDataSQL(aData) & " " & _
                            "  and TM.tm_conto BETWEEN " & daConto & " and " & aConto & " " & vbCrLf & _
                            vbCrLf

                ' Same type rule as the import search: LIKE for a given type; otherwise, types
                ' with hh_import 'S' or a configured self-billing or autofattura tipobf.
                If TipoDoc <> "%" AndAlso TipoDoc <> "" Then
                    strSQL = strSQL & " AND TM.tm_tipork  LIKE  " & CStrSQL(TipoDoc) & vbCrLf
                Else
                    strSQL = strSQL & " AND (TM.tm_tipork IN (SELECT hh_tipork FROM HHNTSPJ_FE_TabTipork where hh_import = 'S') OR isnull(PAFE.hh_tipobf,'') <> '') " & vbCrLf
                End If

                ' Each branch compares CLIU.hh_tipo with 'P' or 'A' only when TipoCli allows that
                ' kind, otherwise with 'X', which switches the branch off. Example: TipoCli "PA"
                ' keeps the PA branch and turns off the foreign and private ones. The last branch,
                ' for accounts without CLIU, is never switched off and uses the private start date
                ' for any TipoCli.
                strSQL = strSQL &
                            "   -- Applico a TM.tm_datdoc docmag il filtro delle date di inizio FE per i diversi tipi di cliente : PA,PR,Estero" & vbCrLf & _
                            "   AND (" & vbCrLf & _
                            "           -- CASO : cliente estero " & vbCrLf & _
                            "           (" & vbCrLf & _
                            "           CLIU.codditt is not null " & vbCrLf & _
                            "           and CLIU.hh_coddest='XXXXXXX' " & vbCrLf & _
                            "           and CLIU.hh_tipo=" & vbCrLf & _
                            "               case " & vbCrLf & _
                            "                   when (" & CStrSQL(IIf(strTipiCliSoloXonTuttiFalsi = "P" Or strTipiCliSoloXonTuttiFalsi = "?", TIPOLOGIA_CLIENTE_PRIVATO_COD, "X").ToString) & "=" & CStrSQL(TIPOLOGIA_CLIENTE_PRIVATO_COD) & ") THEN 'P' " & vbCrLf & _
                            "                   else 'X' " & vbCrLf & _
                            "               end " & vbCrLf & _
                            "           and TM.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_est) & vbCrLf & _
                            "           )" & vbCrLf & _
                            "           or " & vbCrLf & _
                            "           -- CASO : cliente italia PA " & vbCrLf & _
                            "           (" & vbCrLf & _
                            "           CLIU.codditt is not null " & vbCrLf & _
                            "           and len(CLIU.hh_coddest)=6" & vbCrLf & _
                            "           and CLIU.hh_coddest<>" & CStrSQL("000000") & " " & vbCrLf & _
                            "           and CLIU.hh_tipo=" & vbCrLf & _
                            "               case " & vbCrLf & _
                            "                   when (" & CStrSQL(IIf(strTipiCliSoloXonTuttiFalsi = "A" Or strTipiCliSoloXonTuttiFalsi = "?", TIPOLOGIA_CLIENTE_PUBBLICO_COD, "X").ToString) & "=" & CStrSQL(TIPOLOGIA_CLIENTE_PUBBLICO_COD) & ") THEN 'A' " & vbCrLf & _
                            "                   else 'X' " & vbCrLf & _
                            "               end " & vbCrLf & _
                            "           and TM.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_pa) & vbCrLf & _
                            "           )" & vbCrLf & _
                            "           or " & vbCrLf & _
                            "           -- CASO : cliente italia PR per esclusione dei casi Estero e PA" & vbCrLf & _
                            "           (" & vbCrLf & _
                            "           CLIU.codditt is not null " & vbCrLf & _
                            "           and CLIU.hh_coddest<>'XXXXXXX' " & vbCrLf & _
                            "           and (" & vbCrLf & _
                            "                   len(CLIU.hh_coddest)<>6" & vbCrLf & _
                            "                   or CLIU.hh_coddest=" & CStrSQL("000000") & " " & vbCrLf & _
                            "               )" & vbCrLf & _
                            "           and CLIU.hh_tipo=" & vbCrLf & _
                            "               case " & vbCrLf & _
                            "                   when (" & CStrSQL(IIf(strTipiCliSoloXonTuttiFalsi = "P" Or strTipiCliSoloXonTuttiFalsi = "?", TIPOLOGIA_CLIENTE_PRIVATO_COD, "X").ToString) & "=" & CStrSQL(TIPOLOGIA_CLIENTE_PRIVATO_COD) & ") THEN 'P' " & vbCrLf & _
                            "                   else 'X' " & vbCrLf & _
                            "               end " & vbCrLf & _
                            "           and TM.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_priv) & vbCrLf & _
                            "           )" & vbCrLf & _
                            "           or " & vbCrLf & _
                            "           -- CASO : cliente con non censito in AnagraExt per hh_destdiv=0 : viene considerato PR" & vbCrLf & _
                            "           (" & vbCrLf & _
                            "           CLIU.codditt is null " & vbCrLf & _
                            "           and TM.tm_datdoc >= " & CDataSQL(dtm_inizio_fatt_elettr_priv) & vbCrLf & _
                            "           )" & vbCrLf & _
                            "       )" & vbCrLf


                Me.Execute(strSQL, , dbConn)

            End If
            '*******  F I N E   C H K ********************************************************


            '*******  C H K   o   I N V  *****************************************************
            ' Documento di magazzino e/o registrazione di Prima Nota inesistente 
            If ChekType = "CHK" Or ChekType = "INV" Then

                ' E102 is appended when the console row's testmag document is missing or, with
                ' COGE on, when its prima nota registration (tm_datregef, tm_numregef) is missing.
                strErrDesc = "E102 - Documento di magazzino e/o registrazione di Prima Nota inesistente"

                strSQL = "update HHNTSPJ_FE_CheckConsolle " & vbCrLf & _
                        "set " & vbCrLf & _
                        "   cc_Anomalia = " & vbCrLf & _
                        "   case " & vbCrLf & _
                        "       when isnull(cc_Anomalia,'')='' then " & CStrSQL(strErrDesc) & vbCrLf & _
                        "       else cc_Anomalia + Char(10) + " & CStrSQL(strErrDesc) & vbCrLf & _
                        "   end " & vbCrLf & _
                        "from HHNTSPJ_FE_CheckConsolle CKC " & vbCrLf & _
                        "left Join testmag TM " & vbCrLf & _
                        "on " & vbCrLf & _
                        "   CKC.codditt = TM.codditt " & vbCrLf & _
                        "   and CKC.hh_tipork=TM.tm_tipork " & vbCrLf & _
                        "   and CKC.hh_anno=TM.tm_anno " & vbCrLf & _
                        "   and CKC.hh_serie=TM.tm_serie " & vbCrLf & _
                        "   and CKC.hh_numdoc=TM.tm_numdoc " & vbCrLf & _
                        "left Join prinot PN " & vbCrLf & _
                        "on " & vbCrLf & _
                        "   TM.codditt = PN.codditt " & vbCrLf & _
                        "   and TM.tm_datregef=PN.pn_datreg " & vbCrLf & _
                        "   and TM.tm_numregef=PN.pn_numreg " & vbCrLf & _
                        "   and " & CStrSQL(IIf(bModuloCogeAttivo, "1", "0")) & "=" & CStrSQL("1") & vbCrLf & _
                        "where " & vbCrLf & _
                        "   CKC.cc_instid = " & instid & " " & vbCrLf & _
                        "   and (" & vbCrLf & _
                        "   TM.codditt is null " & vbCrLf & _
                        "   or (PN.codditt is null and " & CStrSQL(IIf(bModuloCogeAttivo, "1", "0")) & "=" & CStrSQL("1") & ") " & vbCrLf & _
                        "   ) " & vbCrLf & _
                        vbCrLf
                Me.Execute(strSQL, , dbConn)

            End If
            '*******  F I N E   C H K ********************************************************


            '*******  C H K   o   I N V  *****************************************************
            ' Incongruenze su Importo Documento col suo riepilogo IVA che è fondamentale 
            ' che coincidano
            If ChekType = "CHK" Or ChekType = "INV" Then

                ' E103 compares totals for rows with a generated file and xx_stato other than
                ' 'IMP'. The totals are testmag tm_totdoc, the XML total as the sum of
                ' ImponibileImporto plus Imposta over HHNTSPJ_FE_DatiRiepilogo, and, with COGE on,
                ' the pn_importo of the registration's first prima nota line. For tipork 'N' or
                ' '£' that amount is negated. Example: tipork 'N', pn_importo -122.00 and both
                ' other totals 122.00 give no anomaly.
                strErrDesc = "            'E103 - Incongruenza su importo documento'"
                strErrDescImportoDoc = "           'E103 - Incongruenza su importo documento: ' + " & vbCrLf & _
                "               'Tot.doc.mag.=' + cast(TM.tm_totdoc as varchar(20)) + ' , ' + " & vbCrLf & _
                "               'Tot.doc.XML=' + cast(DG.ImportoTotaleDocumento as varchar(20))"

                strErrDescImportoDocImportiDuPari = "           'E103 - Incongruenza su importo documento: ' + " & vbCrLf & _
                "               'Tot.doc.mag.=' + cast(TM.tm_totdoc as varchar(20)) + ' , ' + " & vbCrLf & _
                "               'Tot.Prima.nota=' + " & vbCrLf & _
                "               case " & vbCrLf & _
                "                   when (tm_tipork='N' or tm_tipork='£') then cast(PN.pn_importo*-1 As varchar(20)) " & vbCrLf & _
                "                   else cast(PN.pn_importo As varchar(20)) " & vbCrLf & _
                "               end + ' , ' + " & vbCrLf & _
                "               'Tot.doc.XML=' + cast(DG.ImportoTotaleDocumento as varchar(20))"


                ' The message lists two totals, or three when a prima nota line was found. The
                ' INNER JOIN to the summary means documents without any DatiRiepilogo row are not
                ' compared. ROW_NUMBER keeps only the lowest pn_riga per registration date and
                ' number.
                strSQL = "update HHNTSPJ_FE_CheckConsolle " & vbCrLf & _
                        "set " & vbCrLf & _
                        "   cc_Anomalia = " & vbCrLf & _
                        "   case " & vbCrLf & _
                        "       when isnull(cc_Anomalia,'')<>'' then cc_Anomalia + Char(10) " & vbCrLf & _
                        "       else '' " & vbCrLf & _
                        "   end + " & vbCrLf & _
                        "   case " & vbCrLf & _
                        "       when isnull(PN.pn_importo,'')='' then " & vbCrLf & _
                        strErrDescImportoDoc & vbCrLf & _
                        "       when not isnull(PN.pn_importo,'')='' then " & vbCrLf & _
                        strErrDescImportoDocImportiDuPari & vbCrLf & _
                        "       else cc_Anomalia + Char(10) + " & vbCrLf & _
                        strErrDesc & vbCrLf & _
                        "   end " & vbCrLf & _
                        "from HHNTSPJ_FE_CheckConsolle CKC " & vbCrLf & _
                        "inner Join " & vbCrLf & _
                        "   (select codditt,tm_tipork,tm_anno,tm_serie,tm_numdoc,tm_totdoc,tm_numregef,tm_datregef from testmag) TM " & vbCrLf & _
                        "on " & vbCrLf & _
                        "   CKC.codditt = TM.codditt " & vbCrLf & _
                        "   and CKC.hh_tipork=TM.tm_tipork " & vbCrLf & _
                        "   and CKC.hh_anno=TM.tm_anno " & vbCrLf & _
                        "   and CKC.hh_serie=TM.tm_serie " & vbCrLf & _
                        "   and CKC.hh_numdoc=TM.tm_numdoc " & vbCrLf & _
                        "   and CKC.xx_stato<>'IMP' " & vbCrLf & _
                        "inner Join " & vbCrLf & _
                        "   (" & vbCrLf & _
                        "   select " & vbCrLf & _
                        "       ID_DatiGenerali,SUM(ImponibileImporto+Imposta) as ImportoTotaleDocumento " & vbCrLf & _
                        "   from HHNTSPJ_FE_DatiRiepilogo " & vbCrLf & _
                        "   group by ID_DatiGenerali " & vbCrLf & _
                        "   ) DG " & vbCrLf & _
                        "on " & vbCrLf & _
                        "   CKC.hh_id_datigenerali = DG.ID_DatiGenerali " & vbCrLf & _
                        "left Join " & vbCrLf & _
                        "   ( " & vbCrLf & _
                        "   select * from " & vbCrLf & _
                        "       (select " & vbCrLf & _
                        "       ROW_NUMBER() OVER(PARTITION BY pn_datreg, pn_numreg ORDER BY pn_riga ASC) AS xx_num " & vbCrLf & _
                        "       ,codditt,pn_numreg,pn_datreg,pn_conto,pn_importo " & vbCrLf & _
                        "       from prinot " & vbCrLf & _
                        "       where " & vbCrLf & _
                        "	    codditt=" & CStrSQL(ditta) & ") PRPN " & vbCrLf & _
                        "   where PRPN.xx_num=1 " & vbCrLf & _
                        "   ) PN " & vbCrLf & _
                        "on " & vbCrLf & _
                        "   TM.codditt = PN.codditt " & vbCrLf & _
                        "   and TM.tm_datregef=PN.pn_datreg " & vbCrLf & _
                        "   and TM.tm_numregef=PN.pn_numreg " & vbCrLf & _
                        "   and " & CStrSQL(IIf(bModuloCogeAttivo, "1", "0")) & "=" & CStrSQL("1") & vbCrLf & _
                        "where " & vbCrLf & _
                        "   CKC.cc_instid = " & instid & " " & vbCrLf & _
                        "   and CKC.xx_nome_file_orig Is Not null" & vbCrLf & _
                        "   and CKC.xx_nome_file_orig<>'' " & vbCrLf & _
                        "   and (" & vbCrLf & _
                        "       1=2 " & vbCrLf & _
                        "       or TM.tm_totdoc<>isnull(DG.ImportoTotaleDocumento,0) " & vbCrLf & _
                        "       or (" & vbCrLf & _
                        "           PN.pn_importo is not null " & vbCrLf & _
                        "           and " & vbCrLf & _
                        "           case " & vbCrLf & _
                        "               when (tm_tipork='N' or tm_tipork='£') and isnull(PN.pn_importo,0)*-1<>TM.tm_totdoc then 1" & vbCrLf & _
                        "               when (tm_tipork<>'N' and tm_tipork<>'£') and isnull(PN.pn_importo,0)<>TM.tm_totdoc then 1" & vbCrLf & _
                        "               else 0" & vbCrLf & _
                        "           end = 1" & vbCrLf & _
                        "           ) " & vbCrLf & _
                        "       or (" & vbCrLf & _
                        "           PN.pn_importo is not null " & vbCrLf & _
                        "           and " & vbCrLf & _
                        "           case " & vbCrLf & _
                        "               when (tm_tipork='N' or tm_tipork='£') and isnull(PN.pn_importo,0)*-1<>DG.ImportoTotaleDocumento then 1" & vbCrLf & _
                        "               when (tm_tipork<>'N' and tm_tipork<>'£') and isnull(PN.pn_importo,0)<>DG.ImportoTotaleDocumento then 1" & vbCrLf & _
                        "               else 0" & vbCrLf & _
                        "           end = 1" & vbCrLf & _
                        "           ) " & vbCrLf & _
                        "       )" & vbCrLf & _
                        vbCrLf

                Me.Execute(strSQL, , dbConn)
            End If
            '*******  F I N E   C H K ********************************************************

            '*******  C H K   o   I N V  *****************************************************
            ' Il doc magz è stato modificato dopo la generazione del file FE xml 
            If ChekType = "CHK" Or ChekType = "INV" Then

                strErrDesc = "E104 - Il documento di magazzino è stato modificato dopo la generazione del file FE XML"

                strSQL = "update HHNTSPJ_FE_CheckConsolle " & vbCrLf & _
                        "set " & vbCrLf & _
                        "   cc_Anomalia = " & vbCrLf & _
                        "   case " & vbCrLf & _
                        "       when isnull(cc_Anomalia,'')='' then " & CStrSQL(strErrDesc) & vbCrLf & _
                        "       else cc_Anomalia + Char(10) + " & CStrSQL(strErrDesc) & vbCrLf & _
                        "   end " & vbCrLf & _
                        "from HHNTSPJ_FE_CheckConsolle CKC " & vbCrLf & _
                        "inner Join testmag TM " & vbCrLf & _
                        "on " & vbCrLf & _
                        "   CKC.codditt = TM.codditt " & vbCrLf & _
                        "   and CKC.hh_tipork=TM.tm_tipork " & vbCrLf & _
                        "   and CKC.hh_anno=TM.tm_anno " & vbCrLf & _
                        "   and CKC.hh_serie=TM.tm_serie " & vbCrLf & _
                        "   and CKC.hh_numdoc=TM.tm_numdoc " & vbCrLf & _
                        "   and CKC.xx_stato<>'IMP' " & vbCrLf & _
                        "inner Join HHNTSPJ_FE_TestMag CFE " & vbCrLf & _
                        "on " & vbCrLf & _
                        " CKC.hh_id_datigenerali = CFE.hh_Id_DatiGenerali " & vbCrLf & _
                        "where " & vbCrLf & _
                        "   CKC.cc_instid = " & instid & " " & vbCrLf & _
                        "   and CKC.codditt=CFE.codditt" & vbCrLf & _
                        "   and CKC.xx_nome_file_orig Is Not null" & vbCrLf & _
                        "   and CKC.xx_nome_file_orig<>''" & vbCrLf & _
                        "   and TM.tm_ultagg > CFE.hh_datacreazione" & vbCrLf & _
                        vbCrLf

            End If
            '*******  F I N E   C H K ********************************************************


            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the rows of one check run; any exception is swallowed and the function falls to
    ''' False.
    ''' </summary>
    Public Overridable Function CancellaCheckFe(ByVal instid As Integer) As Boolean
        Try
            Dim strSQL As String = "DELETE FROM HHNTSPJ_FE_CheckConsolle" & " WHERE cc_instid=" & instid
            Execute(strSQL)

            Return True

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads the first HHNTSPJ_FE_Parametri row returned for the company and code. The outputs are
    ''' cleared first. When no row exists, Rows(0) throws, the exception is swallowed and the result
    ''' is False with empty outputs; this is how the date readers know to use their fallback.
    ''' </summary>
    Public Overridable Function GetParamFE(ByVal strDitta As String, _
                                           ByVal intAnno As Integer, _
                                           ByVal strCodice As String, _
                                           ByRef strValore As String, _
                                           ByRef strDescrizione As String, _
                                           ByRef strGruppo As String) As Boolean

        Dim strSQL As String = ""
        Dim dttFe As DataTable = Nothing

        Try

            strValore = ""
            strDescrizione = ""
            strGruppo = ""
            strSQL = "select * from [HHNTSPJ_FE_Parametri] " & _
                    "where " & _
                    "codditt=" & CStrSQL(strDitta) & _
                    " and hh_codice=" & CStrSQL(strCodice)
            dttFe = Me.OpenRecordset(strSQL)

            strValore = dttFe.Rows(0)("hh_valore").ToString
            strDescrizione = dttFe.Rows(0)("hh_descrizione").ToString
            strGruppo = dttFe.Rows(0)("hh_gruppo").ToString

            Return True
        Catch ex As Exception

        End Try
    End Function

End Class
