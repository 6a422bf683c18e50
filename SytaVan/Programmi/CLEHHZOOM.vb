''' <summary>
''' Fetches a dataset through a data-layer object held in oCldHltb. Init runs the base
''' initialization, then binds oCldHltb to ocldBase and initializes it, and Apri relies on that
''' order because it calls oCldHltb directly. Apri stores the company code, has GetData fill the
''' caller's DataSet, and keeps that DataSet in dsShared.
''' </summary>
Public Class CLEHHZOOM
    Inherits CLE__BASN

	Public oCldHltb As CLDHHZOOM
    Public bHlecHasChanges As Boolean
	Public dsShared As DataSet

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' A default BD__BASE name is replaced by BDHHZOOM before MyBase.Init runs; any other name
        ' is left as set.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDHHZOOM"
        End If

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldHltb = ocldBase

        oCldHltb.Init(oApp)

        Return True
    End Function

	Public Overridable Function Apri(ByVal strNomeZoom As String, ByRef dsHltb As DataSet, _
	  ByVal strDitta As String, ByVal strDescr As String, ByVal strCodPdc As String, _
	  ByVal nAnno As Integer, ByVal nEscomp As Integer, ByVal lConto As Integer, ByVal lCommessa As Integer, ByVal strTipork As String, _
	  ByVal StrZoom As String, Optional ByVal strWhereSql As String = "",Optional ByVal CampoDescrizioneDB As String = "", Optional ByVal bInArcproc As Boolean = False, Optional ByVal strOrderBy As String = "", Optional ByVal strGroupBySql As String = "") As Boolean

        Dim bRes As Boolean

        bRes = False
        Try
            strDittaCorrente = strDitta
            oCldHltb.Init(oApp)
            bRes = oCldHltb.GetData(strNomeZoom, dsHltb, strDittaCorrente, strDescr, strCodPdc, nAnno, nEscomp, lConto, lCommessa, strTipork, StrZoom, strWhereSql, CampoDescrizioneDB, bInArcproc, strOrderBy, strGroupBySql)
            ' Taken after GetData, so dsShared holds whatever DataSet the ByRef argument ends up
            ' pointing to.
            dsShared = dsHltb
            Return bRes
        Catch ex As Exception
            'Rilancio
            If CLN__STD.GestErrorCallThrow Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
        Return False
    End Function
End Class
