' Saves the parts of an electronic invoice into the HHNTSPJ_FE_* tables under one ID_DatiGenerali
' key and reads some of them back. Insert_Linea and Insert_DatiPagamento first read their own next
' key with a SELECT max+1, insert the parent row, then pass that key to the per-item inserts for
' their child arrays. The remaining inserts compute the next key inside a single INSERT ... SELECT
' over the target table. Every insert works on the caller's connection and, on an exception,
' returns False with the message in msg, so a parent stops at the first child that fails. The Get
' methods open recordsets without passing a connection.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports SytaVan.StandardConversions

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE


    ''' <summary>
    ''' Writes one invoice detail line plus its article codes, discounts/surcharges and other
    ''' management data, all keyed by idDatiGenerali and the new ID_DettaglioLinee. Unset optional
    ''' values are written as the literal SQL NULL, and out-of-range numbers are clamped before the
    ''' SQL text is concatenated.
    ''' </summary>
    Public Overridable Function Insert_Linea(ByVal objLinea As FattElettr_1_2.DettaglioLineeType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSQL As String = ""
        Dim sData As String = "NULL"
        Dim sDataFine As String = "NULL"
        Dim dt As DataTable
        Dim idDettLinee As Integer = 0
        Dim AliquotaIVA As Decimal = 0
        Dim numLinea As Integer = 0
        Dim sNatura As String = "NULL"
        Dim sDescrizione As String = ""
        Try
            ' The next line key counts within the document only, e.g. existing keys 1 and 2 give
            ' 3, and an empty document gives isnull(NULL,0)+1 = 1.
            sSQL = "SELECT  isnull(max(ID_DettaglioLinee),0) + 1 as id FROM HHNTSPJ_FE_DettLinee WHERE ID_DatiGenerali = " & idDatiGenerali
            dt = Me.OpenRecordset(sSQL, , conn)
            If dt.Rows.Count > 0 Then
                idDettLinee = NTSCInt(dt.Rows(0).Item("id"))
            Else
                ' This path returns False without setting msg, so the caller can get a failure
                ' with no message.
                Return False
            End If
            ' Natura is stored only for a zero VAT rate, otherwise it stays NULL. The test uses
            ' the raw rate before the clamp below, so a negative rate leaves Natura NULL even
            ' though the rate is saved as 0.
            If objLinea.AliquotaIVA = 0 Then
                sNatura = CStrSQL(NTSCStr(objLinea.Natura))
            End If
            ' A date equal to Nothing, the type's default, counts as absent and is written as NULL
            ' instead of a formatted date.
            If Not objLinea.DataInizioPeriodo = Nothing Then
                sData = CDataSQL(objLinea.DataInizioPeriodo)
            End If
            If Not objLinea.DataFinePeriodo = Nothing Then
                sDataFine = CDataSQL(objLinea.DataFinePeriodo)
            End If

            'AliquotaIVA
            AliquotaIVA = objLinea.AliquotaIVA
            ' Keeps the rate within 0..100, e.g. 150 is saved as 100 and -5 as 0.
            If AliquotaIVA > 100 Then
                AliquotaIVA = 100
            ElseIf AliquotaIVA < 0 Then
                AliquotaIVA = 0
            End If

            numLinea = NTSCInt(objLinea.NumeroLinea)
            ' Keeps the line number within 0..9999, e.g. 12000 becomes 9999.
            If numLinea > 9999 Then
                numLinea = 9999
            ElseIf numLinea < 0 Then
                numLinea = 0
            End If

            ' Only the exact Environment.NewLine sequence is replaced with a space, so the
            ' description is saved on one line.
            sDescrizione = NTSCStr(objLinea.Descrizione).Replace(Environment.NewLine, " ")

            sSQL = "INSERT INTO HHNTSPJ_FE_DettLinee(ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, TipoCessionePrestazione, " &
                    "Descrizione,  Quantita, UnitaMisura, DataInizioPeriodo, DataFinePeriodo, " &
                    "PrezzoUnitario, PrezzoTotale, AliquotaIVA, Ritenuta, Natura ,RiferimentoAmministrazione) VALUES ( " _
                        & idDatiGenerali & ", " & idDettLinee & ", " & numLinea & ", " & CStrSQL(NTSCStr(objLinea.TipoCessionePrestazione)) _
                        & ", " & CStrSQL(sDescrizione) _
                        & ", " & CDblSQL(NTSCDec(objLinea.Quantita)) _
                        & ", " & CStrSQL(NTSCStr(objLinea.UnitaMisura)) _
                        & ", " & sData & ", " & sDataFine _
                        & ", " & CDblSQL(NTSCDec(objLinea.PrezzoUnitario)) _
                        & ", " & CDblSQL(NTSCDec(objLinea.PrezzoTotale)) _
                        & ", " & CDblSQL(AliquotaIVA) _
                        & "," & CStrSQL(NTSCStr(objLinea.Ritenuta)) _
                        & ", " & sNatura _
                        & ", " & CStrSQL(NTSCStr(objLinea.RiferimentoAmministrazione)) & " )"
            ' The parent row must exist before the child loops run, because each child insert
            ' reuses idDettLinee as its ID_DettaglioLinee.
            Me.Execute(sSQL, , conn)

            ' A Nothing array is skipped. The first child that returns False ends the method,
            ' leaving the rows already inserted on the connection and the child's message in msg.
            If Not objLinea.CodiceArticolo Is Nothing Then
                For i As Integer = 0 To objLinea.CodiceArticolo.Length - 1
                    If Not Me.Insert_Articolo(objLinea.CodiceArticolo(i), conn, idDatiGenerali, idDettLinee, msg) Then Return False
                Next
            End If

            If Not objLinea.ScontoMaggiorazione Is Nothing Then
                For i As Integer = 0 To objLinea.ScontoMaggiorazione.Length - 1
                    If Not Me.Insert_ScontiMaggiorazioneLinea(objLinea.ScontoMaggiorazione(i), conn, idDatiGenerali, idDettLinee, msg) Then Return False
                Next
            End If
            If Not objLinea.AltriDatiGestionali Is Nothing Then
                For i As Integer = 0 To objLinea.AltriDatiGestionali.Length - 1
                    If Not Me.Insert_AltriDatiGest(objLinea.AltriDatiGestionali(i), conn, idDatiGenerali, idDettLinee, msg) Then Return False
                Next
            End If

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function
    Public Overridable Function Insert_Articolo(ByVal objCodiceArticolo As FattElettr_1_2.CodiceArticoloType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal idDettaglioLinee As Integer, ByRef msg As String) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = "INSERT INTO HHNTSPJ_FE_CodiceArticolo(ID_DatiGenerali, " &
                    "ID_DettaglioLinee, ID_CodiceArticolo, CodiceTipo, CodiceValore) " &
                    "SELECT " & idDatiGenerali & ", " & idDettaglioLinee & ", isnull(max(ID_CodiceArticolo),0) + 1, " _
                        & CStrSQL(objCodiceArticolo.CodiceTipo) _
                        & "," & CStrSQL(objCodiceArticolo.CodiceValore) & " FROM HHNTSPJ_FE_CodiceArticolo WHERE ID_DatiGenerali = " & idDatiGenerali
            Me.Execute(sSQL, , conn)

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds one discount or surcharge to a line, numbering ID_ScontoMaggiorazioneRighe per document
    ''' and line, starting at 1.
    ''' </summary>
    Public Overridable Function Insert_ScontiMaggiorazioneLinea(ByVal objScontoMaggiorazione As FattElettr_1_2.ScontoMaggiorazioneType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal idDettaglioLinee As Integer, ByRef msg As String) As Boolean
        Dim sSQL As String = ""
        Dim sPerc As String = "NULL"
        Try
            ' A percentage of 0 is treated as absent and saved as NULL. Other values are clamped,
            ' e.g. 120 gives "100" and -3 gives "0", and 12.5 is formatted by CDblSQL.
            If objScontoMaggiorazione.Percentuale <> 0 Then
                If objScontoMaggiorazione.Percentuale > 100 Then
                    sPerc = "100"
                ElseIf objScontoMaggiorazione.Percentuale < 0 Then
                    sPerc = "0"
                Else
                    sPerc = CDblSQL(objScontoMaggiorazione.Percentuale)
                End If
            End If

            sSQL = "INSERT INTO HHNTSPJ_FE_ScontoMaggRighe(ID_DatiGenerali," _
                    & "ID_DettaglioLinee,ID_ScontoMaggiorazioneRighe,Tipo,Percentuale,Importo) " _
                    & "SELECT " & idDatiGenerali & "," & idDettaglioLinee _
                    & ", isnull(max(ID_ScontoMaggiorazioneRighe),0) + 1, " & CStrSQL(NTSCStr(objScontoMaggiorazione.Tipo)) _
                    & "," & sPerc _
                    & "," & CDblSQL(NTSCDec(objScontoMaggiorazione.Importo)) _
                    & " FROM HHNTSPJ_FE_ScontoMaggRighe WHERE ID_DatiGenerali = " & idDatiGenerali & " AND ID_DettaglioLinee = " & idDettaglioLinee
            Me.Execute(sSQL, , conn)
            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds one other-management-data record to a line, numbering ID_AltriDatiGestionali per
    ''' document and line.
    ''' </summary>
    Public Overridable Function Insert_AltriDatiGest(ByVal objAltriDatiGest As FattElettr_1_2.AltriDatiGestionaliType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal idDettaglioLinee As Integer, ByRef msg As String) As Boolean
        Dim sSQL As String = ""
        Dim sRifNum As String = "NULL"
        Dim sRifData As String = "NULL"
        Dim sRifTesto As String = ""
        Dim sTipoDato As String = ""
        Try
            ' A reference number of 0 is saved as NULL, so a genuine zero cannot be told apart
            ' from an absent value.
            If objAltriDatiGest.RiferimentoNumero <> 0 Then
                sRifNum = CDblSQL(objAltriDatiGest.RiferimentoNumero)
            End If
            If Not objAltriDatiGest.RiferimentoData = Nothing Then
                sRifData = CDataSQL(objAltriDatiGest.RiferimentoData)
            End If
            ' Newline sequences in the free text and the type are flattened to spaces before
            ' quoting.
            sRifTesto = NTSCStr(objAltriDatiGest.RiferimentoTesto).Replace(Environment.NewLine, " ")
            sTipoDato = NTSCStr(objAltriDatiGest.TipoDato).Replace(Environment.NewLine, " ")
            sSQL = "INSERT INTO HHNTSPJ_FE_AltriDatiGest(ID_DatiGenerali, ID_DettaglioLinee, " &
                    "ID_AltriDatiGestionali, TipoDato, RiferimentoTesto, RiferimentoNumero, RiferimentoData) " &
                     "SELECT " & idDatiGenerali & "," & idDettaglioLinee _
                     & ", isnull(max(ID_AltriDatiGestionali),0) + 1, " & CStrSQL(sTipoDato) _
                     & "," & CStrSQL(sRifTesto) _
                     & "," & sRifNum & ", " & sRifData _
                     & " FROM HHNTSPJ_FE_AltriDatiGest WHERE ID_DatiGenerali = " & idDatiGenerali & " AND ID_DettaglioLinee = " & idDettaglioLinee
            Me.Execute(sSQL, , conn)
            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one VAT summary row, numbering ID_DatiRiepilogo per document inside the INSERT ...
    ''' SELECT.
    ''' </summary>
    Public Overridable Function Insert_DatiRiepilogo(ByVal objDatiRiepilogo As FattElettr_1_2.DatiRiepilogoType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSQL As String = ""
        Dim AliquotaIVA As Decimal = 0
        Dim sNatura As String = "NULL"
        Dim sRifNorm As String = ""
        Try
            AliquotaIVA = objDatiRiepilogo.AliquotaIVA
            If AliquotaIVA > 100 Then
                AliquotaIVA = 100
            ElseIf AliquotaIVA < 0 Then
                AliquotaIVA = 0
            End If
            ' Unlike Insert_Linea, this test runs after the clamp, so both a zero rate and a
            ' negative rate (saved as 0) store Natura.
            If AliquotaIVA = 0 Then
                sNatura = CStrSQL(NTSCStr(objDatiRiepilogo.Natura))
            End If
            sRifNorm = NTSCStr(objDatiRiepilogo.RiferimentoNormativo).Replace(Environment.NewLine, " ")
            sSQL = "INSERT INTO HHNTSPJ_FE_DatiRiepilogo(ID_DatiGenerali,ID_DatiRiepilogo,AliquotaIVA,Natura, " &
                    "SpeseAccessorie,Arrotondamento,ImponibileImporto,Imposta,EsigibilitaIVA," _
                    & "RiferimentoNormativo) SELECT " & idDatiGenerali _
                    & ", isnull(max(ID_DatiRiepilogo),0) + 1, " _
                    & CDblSQL(AliquotaIVA) & "," & sNatura _
                    & ", " & CDblSQL(NTSCDec(objDatiRiepilogo.SpeseAccessorie)) _
                    & "," & CDblSQL(NTSCDec(objDatiRiepilogo.Arrotondamento)) _
                    & "," & CDblSQL(NTSCDec(objDatiRiepilogo.ImponibileImporto)) _
                    & "," & CDblSQL(NTSCDec(objDatiRiepilogo.Imposta)) _
                    & "," & CStrSQL(NTSCStr(objDatiRiepilogo.EsigibilitaIVA)) _
                    & "," & CStrSQL(sRifNorm) _
                    & " FROM HHNTSPJ_FE_DatiRiepilogo WHERE ID_DatiGenerali = " & idDatiGenerali
            Me.Execute(sSQL, , conn)
            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes a payment block, then its payment details. The block key is read first because each
    ''' detail needs it as ID_DatiPagamento.
    ''' </summary>
    Public Overridable Function Insert_DatiPagamento(ByVal objDatiPagamento As FattElettr_1_2.DatiPagamentoType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSQL As String = ""
        Dim idDatiPagamento As Integer = 0
        Try
            sSQL = "SELECT  isnull(max(ID_DatiPagamento),0) + 1 as id FROM HHNTSPJ_FE_DatiPagamento WHERE ID_DatiGenerali = " & idDatiGenerali
            Dim dt As DataTable = Me.OpenRecordset(sSQL, , conn)
            ' If the query returned no row, idDatiPagamento stays 0 and the insert still proceeds
            ' with that key.
            If dt.Rows.Count > 0 Then
                idDatiPagamento = NTSCInt(dt.Rows(0).Item("id"))
            End If

            sSQL = "INSERT INTO HHNTSPJ_FE_DatiPagamento(ID_DatiGenerali,ID_DatiPagamento,CondizioniPagamento) VALUES ( " & idDatiGenerali & ", " & idDatiPagamento & ", " _
                    & CStrSQL(NTSCStr(objDatiPagamento.CondizioniPagamento)) & ")"
            Me.Execute(sSQL, , conn)

            ' Details are inserted in array order, and the first failure returns False with that
            ' detail's message in msg.
            If Not objDatiPagamento.DettaglioPagamento Is Nothing Then
                For i As Integer = 0 To objDatiPagamento.DettaglioPagamento.Length - 1
                    If Not Me.Insert_DettaglioPagamento(objDatiPagamento.DettaglioPagamento(i), conn, idDatiGenerali, idDatiPagamento, msg) Then Return False
                Next
            End If

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes one payment detail. The next ID_DettaglioPagamento is computed over the whole
    ''' document, not per payment block, so the numbering continues across blocks.
    ''' </summary>
    Public Overridable Function Insert_DettaglioPagamento(ByVal objDettPagamento As FattElettr_1_2.DettaglioPagamentoType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal idDatiPagamento As Integer, ByRef msg As String) As Boolean
        Dim sSQL As String = ""
        Dim dtRifTermini As String = "NULL"
        Dim dtScadPagamento As String = "NULL"
        Dim dtLimPagAnticip As String = "NULL"
        Dim dtDecorrPenale As String = "NULL"
        Dim sGiorniTermPag As String = "NULL"
        Try
            ' Each date equal to Nothing stays the literal NULL, otherwise it is formatted by
            ' CDataSQL.
            If Not objDettPagamento.DataRiferimentoTerminiPagamento = Nothing Then
                dtRifTermini = CDataSQL(objDettPagamento.DataRiferimentoTerminiPagamento)
            End If

            If Not objDettPagamento.DataScadenzaPagamento = Nothing Then
                dtScadPagamento = CDataSQL(objDettPagamento.DataScadenzaPagamento)
            End If

            If Not objDettPagamento.DataLimitePagamentoAnticipato = Nothing Then
                dtLimPagAnticip = CDataSQL(objDettPagamento.DataLimitePagamentoAnticipato)
            End If

            If Not objDettPagamento.DataDecorrenzaPenale = Nothing Then
                dtDecorrPenale = CDataSQL(objDettPagamento.DataDecorrenzaPenale)
            End If

            ' A days value equal to its type's default stays NULL. Otherwise it is converted to
            ' Short and kept within 0..999, e.g. 1200 is saved as 999.
            If Not objDettPagamento.GiorniTerminiPagamento = Nothing Then
                Dim giorni As Short = NTSCShort(objDettPagamento.GiorniTerminiPagamento)
                If giorni > 999 Then
                    giorni = 999
                ElseIf giorni < 0 Then
                    giorni = 0
                End If
                sGiorniTermPag = giorni.ToString
            End If

            sSQL = "INSERT INTO HHNTSPJ_FE_DettPagamento(ID_DatiGenerali,ID_DatiPagamento,ID_DettaglioPagamento," &
                    "Beneficiario,ModalitaPagamento   ,DataRiferimentoTerminiPagamento,GiorniTerminiPagamento,DataScadenzaPagamento," _
                     & "ImportoPagamento,CodUfficioPostale   ,CognomeQuietanzante,NomeQuietanzante,CFQuietanzante,TitoloQuietanzante," _
                     & "IstitutoFinanziario,IBAN,ABI,CAB,BIC   ,ScontoPagamentoAnticipato,DataLimitePagamentoAnticipato," _
                     & "PenalitaPagamentiRitardati,DataDecorrenzaPenale,CodicePagamento) " _
                     & "SELECT " & idDatiGenerali & ", " & idDatiPagamento & ", isnull(max(ID_DettaglioPagamento),0) + 1, " _
                         & CStrSQL(NTSCStr(objDettPagamento.Beneficiario)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.ModalitaPagamento)) _
                         & "," & dtRifTermini _
                         & "," & sGiorniTermPag & ", " & dtScadPagamento _
                         & "," & CDblSQL(NTSCDec(objDettPagamento.ImportoPagamento)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.CodUfficioPostale)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.CognomeQuietanzante)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.NomeQuietanzante)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.CFQuietanzante)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.TitoloQuietanzante)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.IstitutoFinanziario)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.IBAN)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.ABI)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.CAB)) _
                         & "," & CStrSQL(NTSCStr(objDettPagamento.BIC)) _
                         & "," & CDblSQL(NTSCDec(objDettPagamento.ScontoPagamentoAnticipato)) _
                         & ", " & dtLimPagAnticip _
                         & "," & CDblSQL(NTSCDec(objDettPagamento.PenalitaPagamentiRitardati)) _
                         & "," & dtDecorrPenale _
                         & ", " & CStrSQL(NTSCStr(objDettPagamento.CodicePagamento)) _
                         & " FROM HHNTSPJ_FE_DettPagamento WHERE ID_DatiGenerali = " & idDatiGenerali
            Me.Execute(sSQL, , conn)
            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves one attachment with its binary content. Attachment_path is always written as NULL.
    ''' </summary>
    Public Overridable Function Insert_Allegati(ByVal objAllegati As FattElettr_1_2.AllegatiType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSQL As String = ""
        Try

            sSQL = "INSERT INTO HHNTSPJ_FE_Allegati(ID_DatiGenerali, ID_Allegati, NomeAttachment, AlgoritmoCompressione " _
                    & "  ,FormatoAttachment, DescrizioneAttachment, Attachment_path, Attachment)" _
                    & " SELECT " & idDatiGenerali & ", isnull(max(ID_Allegati),0) + 1, " _
                            & CStrSQL(NTSCStr(objAllegati.NomeAttachment)) _
                            & "," & CStrSQL(NTSCStr(objAllegati.AlgoritmoCompressione)) _
                            & "," & CStrSQL(NTSCStr(objAllegati.FormatoAttachment)) _
                            & "," & CStrSQL(NTSCStr(objAllegati.DescrizioneAttachment)) _
                            & ", NULL, @allegato FROM HHNTSPJ_FE_Allegati WHERE ID_DatiGenerali = " & idDatiGenerali
            ' The statement runs through a SqlCommand, so the binary content goes as a parameter,
            ' not as text. A conn that is not a SqlConnection makes the cast throw, which is
            ' caught and returns False.
            Using cmd As New SqlCommand(sSQL, CType(conn, SqlConnection))

                ' The command is bound to traDb cast to SqlTransaction. ADO.NET rejects a command
                ' on a connection with a pending local transaction unless it carries that
                ' transaction.
                cmd.Transaction = CType(traDb, SqlTransaction)
                ' The byte array is sent as VarBinary through @allegato, which the SELECT list
                ' references.
                cmd.Parameters.Add("@allegato", SqlDbType.VarBinary).Value = objAllegati.Attachment
                cmd.ExecuteNonQuery()
            End Using

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Looks up the document key by invoice name and SdI id. When no row matches, it still returns
    ''' True and leaves idDatiGenerali as the caller passed it, so the caller must preset it to
    ''' recognise "not found".
    ''' </summary>
    Public Overridable Function GetIDDatiGenerali(ByVal nomefattura As String, ByVal idSdi As String, ByRef idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing
        Try
            sSQL = "select ie_Id_DatiGenerali   From HHNTSPJ_FEPA_Fatture  " &
                   " where ie_nome_fattura = " & CStrSQL(NTSCStr(nomefattura)) &
                    "   And ie_id_sdi = " & CStrSQL(NTSCStr(idSdi))
            dt = Me.OpenRecordset(sSQL)
            If dt.Rows.Count <> 0 Then

                ' Only the first matching row is used if several invoices share the name and SdI
                ' id.
                idDatiGenerali = NTSCInt(dt.Rows(0).Item("ie_Id_DatiGenerali"))
            End If
            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads all detail lines of one document into dtDettagli. The empty table created for a
    ''' Nothing argument is replaced by the recordset when the query succeeds. On failure it returns
    ''' False without a message.
    ''' </summary>
    Public Overridable Function GetDettagli(ByVal idDatiGenerali As Integer, ByRef dtDettagli As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            If dtDettagli Is Nothing Then
                dtDettagli = New DataTable
            End If

            sSQL = "select * from HHNTSPJ_FE_DettLinee where ID_DatiGenerali = " & idDatiGenerali
            dtDettagli = Me.OpenRecordset(sSQL)

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Loads the general-data row of one document. The table is replaced by the query result the
    ''' same way as in GetDettagli.
    ''' </summary>
    Public Overridable Function GetDatiGenerali(ByVal idDatiGenerali As Integer, ByRef dtDatiGenerali As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            If dtDatiGenerali Is Nothing Then
                dtDatiGenerali = New DataTable
            End If
            sSQL = "select * from HHNTSPJ_FE_DatiGenerali where ID_DatiGenerali = " & idDatiGenerali
            dtDatiGenerali = Me.OpenRecordset(sSQL)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads all VAT summary rows of one document. It returns False with no message on any
    ''' exception.
    ''' </summary>
    Public Overridable Function GetDatiRiepilogo(ByVal idDatiGenerali As Integer, ByRef dtDatiRiepilogo As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            If dtDatiRiepilogo Is Nothing Then
                dtDatiRiepilogo = New DataTable
            End If

            sSQL = "select * from HHNTSPJ_FE_DatiRiepilogo where ID_DatiGenerali = " & idDatiGenerali
            dtDatiRiepilogo = Me.OpenRecordset(sSQL)

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
