Imports SytaVan.CLN__STD

Public Class CLDHHZOOM
    Inherits CLD__BASE
    Public Overridable Function GetData(ByVal strNomeZoom As String, _
                            ByRef dsHltb As DataSet, _
                            ByVal strDitta As String, _
                            ByVal strDescr As String, _
                            ByVal strCodPdc As String, _
                            ByVal nAnno As Integer, _
                            ByVal nEscomp As Integer, _
                            ByVal lConto As Integer, _
                            ByVal lCommessa As Integer, _
                            ByVal strTipork As String, _
                            ByVal StrZoom As String, _
                            Optional ByVal strWhereSql As String = "", _
                            Optional ByVal CampoDescrizioneDB As String = "", _
                            Optional ByVal bPrc As Boolean = False, _
                            Optional ByVal strOrderBy As String = "", _
                            Optional ByVal strGroupbySql As String = "") As Boolean
        Dim strSQL As String = ""
        Dim cWrk As String = ""
        Dim strFiltro As String = ""
        Dim aWrk() As String = Nothing
        Try
            strSQL = StrZoom
            strSQL &= strWhereSql

            If strDescr <> "" Then   'controlo se mi ha già passato qls nella forma 'Primo%Secondo'
                If strWhereSql = "" Then
                    strSQL &= " WHERE " & CampoDescrizioneDB & "  LIKE " & CStrSQL(strDescr)
                Else
                    strSQL &= " and  " & CampoDescrizioneDB & " LIKE " & CStrSQL(strDescr)
                End If
            End If

            If NTSCStr(strGroupbySql).Trim <> "" Then
                strSQL &= strGroupbySql
            End If

            If NTSCStr(strOrderBy).Trim <> "" Then
                strSQL &= " Order By " & strOrderBy
            End If

            If bPrc = True Then
                dsHltb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC, strNomeZoom, Nothing, Nothing)
            Else
                dsHltb = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAPPO, strNomeZoom, Nothing, Nothing)
            End If

            GetData = True

        Catch ex As Exception

            GestErr(ex, Me, "")

        End Try

    End Function


End Class

Public Class CLEHHZOOM
    Inherits CLE__BASN

    Public oCldHltb As CLDHHZOOM
    Public bHlecHasChanges As Boolean
    Public dsShared As DataSet

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDHHZOOM"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
        oCldHltb = CType(ocldBase, CLDHHZOOM)
        oCldHltb.Init(oApp)
        Return True
    End Function


    Public Overridable Function Apri(ByVal strNomeZoom As String, _
                                     ByRef dsHltb As DataSet, _
                                     ByVal strDitta As String, _
                                     ByVal strDescr As String, _
                                     ByVal strCodPdc As String, _
                                     ByVal nAnno As Integer, _
                                     ByVal nEscomp As Integer, _
                                     ByVal lConto As Integer, _
                                     ByVal lCommessa As Integer, _
                                     ByVal strTipork As String, _
                                     ByVal StrZoom As String, _
                                     Optional ByVal strWhereSql As String = "", _
                                     Optional ByVal CampoDescrizioneDB As String = "", _
                                     Optional ByVal bInArcproc As Boolean = False, _
                                     Optional ByVal strOrderBy As String = "", _
                                     Optional ByVal strGroupBySql As String = "") As Boolean


        Dim bRet As Boolean = False

        Try

            strDittaCorrente = strDitta

            oCldHltb.Init(oApp)
            bRet = oCldHltb.GetData(strNomeZoom, dsHltb, strDittaCorrente, strDescr, strCodPdc, nAnno, nEscomp, lConto, lCommessa, strTipork, StrZoom, strWhereSql, CampoDescrizioneDB, bInArcproc, strOrderBy, strGroupBySql)
            dsShared = dsHltb

            Return bRet

        Catch ex As Exception

            GestErr(ex, Me, "")
            Exit Function

        End Try

    End Function
End Class
