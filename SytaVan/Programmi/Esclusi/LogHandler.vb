' Records log entries in an in-memory DataTable and passes each one to the _oCldLog data object.
' It also manages a per-procedure execution lock kept as two business settings. InitExt must run
' first so that _oCldLog is set. PutLog loads the table through ResetLogTable on first use and
' indents each description by the shared level in _nLivLog. LockExec writes the current user and a
' timestamp ID and remembers them in _oLockInfo. UnlockExec clears the settings only for that
' remembered lock, or when forced.
Imports System.Data.OleDb

''' <summary>
''' Who holds a procedure lock and its ID, as read from or written to the settings.
''' </summary>
Public Class LockInfo
  Public Procedure As String
  Public UserName As String
  Public LockID As Long
End Class

Public Class LogHandler
  Inherits CLE__BASN
  Public LogActive As Boolean = True
  Private _oCldLog As CLDQQREMF
  Private _oLockInfo As LockInfo
  Private _dttLogTable As DataTable
  ''' <summary>
  ''' Leading spaces for descriptions, always an even count because levels are doubled: level 3
  ''' gives six spaces.
  ''' </summary>
  Private _nLivLog As Integer
  Private _strLogFolder As String

  Public Enum LogTypeEnum
    LOGMSG_INF = 0
    LOGMSG_ERR = 1
    LOGMSG_WAR = 2
  End Enum

  ''' <summary>
  ''' Before InitExt, reading returns an empty string and writing is ignored.
  ''' </summary>
  Public Property LogTableName As String
    Get
      If Not _oCldLog Is Nothing Then
        Return _oCldLog.LogTableName
      End If
      Return String.Empty
    End Get
    Set(value As String)
      If Not _oCldLog Is Nothing Then
        _oCldLog.LogTableName = value
      End If
    End Set
  End Property

  Public ReadOnly Property LogTable As DataTable
    Get
      Return _dttLogTable
    End Get
  End Property

  Public Overridable Function InitExt(ByRef oCld As CLDQQREMF) As Boolean
    _oCldLog = oCld
    Return True
  End Function

  Public Sub PutLog(ByVal Tipo As LogTypeEnum, ByVal strMessaggio As String, Optional ByVal strOperazione As String = "", Optional ByVal nRecord As String = "")
    Try
      If LogActive = False Then Exit Sub

      ' The table is loaded on the first logged message.
      If _dttLogTable Is Nothing Then
        ResetLogTable()
      End If

      If Not _dttLogTable Is Nothing Then
        Dim objLogRow As DataRow = _dttLogTable.NewRow
        With objLogRow
          .Item("codditt") = strDittaCorrente
          .Item("lg_data") = Date.Today.ToString("dd/MM/yyyy")
          .Item("lg_ora") = DateTime.Now.ToString("HH:mm:ss")
          .Item("lg_utente") = oApp.User.Nome
          .Item("lg_record") = nRecord
          .Item("lg_operazione") = strOperazione
          ' Semicolons become commas and CRLF becomes "{CRLF}", so the stored text has neither; at
          ' level 1, "a;b" is stored as "  a,b".
          .Item("lg_descrizione") = StrDup(_nLivLog, " ") & strMessaggio.Replace(";", ",").Replace(vbCrLf, "{CRLF}")

          Select Case Tipo
            Case LogTypeEnum.LOGMSG_INF
              .Item("lg_tipo") = "I"
            Case LogTypeEnum.LOGMSG_ERR
              .Item("lg_tipo") = "E"
            Case LogTypeEnum.LOGMSG_WAR
              .Item("lg_tipo") = "W"
          End Select

          ' The row is kept locally and also handed to InsertLogRecord; the raised event carries
          ' the indented but unescaped message.
          _dttLogTable.Rows.Add(objLogRow)
          _oCldLog.InsertLogRecord(strDittaCorrente, objLogRow)

          ThrowRemoteEvent(New NTSEventArgs(Tipo.ToString, StrDup(_nLivLog, " ") & strMessaggio))
        End With
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Sets the level before logging, and the level stays set for later calls.
  ''' </summary>
  Public Sub PutLog(ByVal Tipo As LogTypeEnum, ByVal strMessaggio As String, ByVal nLiv As Integer, Optional ByVal strOperazione As String = "", Optional ByVal nRecord As String = "")
    SetLivLog(nLiv)
    PutLog(Tipo, strMessaggio, strOperazione, nRecord)
  End Sub

  ''' <summary>
  ''' nLivBefore applies to this message only; nLivAfter then remains in force for later messages.
  ''' </summary>
  Public Sub PutLog(ByVal Tipo As LogTypeEnum, ByVal strMessaggio As String, ByVal nLivBefore As Integer, ByVal nLivAfter As Integer, Optional ByVal strOperazione As String = "", Optional ByVal nRecord As String = "")
    SetLivLog(nLivBefore)
    PutLog(Tipo, strMessaggio, strOperazione, nRecord)
    SetLivLog(nLivAfter)
  End Sub

  Public Sub IncLivLog()
    ' Adds one level, two spaces, to whatever is current.
    _nLivLog += 2
  End Sub

  Public Sub SetLivLog(ByVal nLiv As Integer)
    _nLivLog = nLiv * 2
  End Sub

  Public Overridable Sub ResetLogTable()
    Try
      _oCldLog.GetLogTable(strDittaCorrente, _dttLogTable)
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Fills _dttLogTable with stored entries between the given dates and times, optionally filtered
  ''' by user and references.
  ''' </summary>
  Public Overridable Sub CaricaStoricoLog(ByVal dtDaData As Date, ByVal strDaOra As String, ByVal dtAData As Date, ByVal strAOra As String, Optional ByVal strUtente As String = "", Optional ByVal strRiferimenti As String = "", Optional ByVal bOptimisticSearch As Boolean = False)
    Try
      _oCldLog.CaricaStoricoLog(strDittaCorrente, dtDaData, strDaOra, dtAData, strAOra, _dttLogTable, strUtente, strRiferimenti, bOptimisticSearch)
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  Public Function GetLockInfo(ByVal ProcedureName As String) As LockInfo
    Dim oLockInfo As LockInfo = Nothing
    Try
      oLockInfo = New LockInfo()
      ' Missing settings yield an empty user and ID 0, the same values UnlockExec writes when it
      ' clears a lock.
      oLockInfo.UserName = ocldBase.GetSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecUser", "", " ", "").Trim
      oLockInfo.LockID = NTSCLng(ocldBase.GetSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecID", "0", " ", "0").Trim())
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
    Return oLockInfo
  End Function

  Public Function LockExec(ByVal ProcedureName As String) As LockInfo
    ' The ID is the current time as yyyyMMddHHmmss, a 14-digit number that fits in a Long.
    Dim strExecID As String = Date.Now.ToString("yyyyMMddHHmmss")
    Try
      ' AndAlso writes the ID only if the user was saved. If either save fails, the previous
      ' _oLockInfo, possibly Nothing, is returned unchanged.
      If ocldBase.SaveSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecUser", oApp.User.Nome, " ", False, False, False) AndAlso
        ocldBase.SaveSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecID", strExecID, " ", False, False, False) Then
        _oLockInfo = New LockInfo()
        With _oLockInfo
          .UserName = oApp.User.Nome
          .LockID = NTSCLng(strExecID)
        End With
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
    Return _oLockInfo
  End Function

  Public Sub UnlockExec(ByVal oLockInfo As LockInfo, ByVal ProcedureName As String, Optional ByVal bForce As Boolean = False)
    Try
      ' The lock is cleared only if the caller's LockInfo matches the one this instance recorded
      ' by user and ID. bForce skips that check, and the null checks keep a missing LockInfo from
      ' being compared.
      If (Not oLockInfo Is Nothing AndAlso Not _oLockInfo Is Nothing AndAlso oLockInfo.UserName = _oLockInfo.UserName AndAlso oLockInfo.LockID = _oLockInfo.LockID) Or bForce Then
        ocldBase.SaveSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecUser", String.Empty, " ", False, False, False)
        ocldBase.SaveSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecID", "0", " ", False, False, False)
        _oLockInfo = Nothing
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

End Class
