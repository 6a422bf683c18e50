Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports BEHHBUSF
Imports BEQQREMF

''' <summary>
''' Pairs a user name with a numeric lock id; UnlockExec compares both fields to decide whether a
''' release request matches the lock currently held.
''' </summary>
Public Class LockInfo
  Public Procedure As String
  Public UserName As String
  Public LockID As Long
End Class

Public Class LogHandler
  Inherits CLE__BASN

  ''' <summary>
  ''' Data object set by InitExt; every log write, table load and history load goes through it, so
  ''' InitExt has to run before PutLog, ResetLogTable or CaricaStoricoLog.
  ''' </summary>
  Dim _oCldLog As CLDQQREMF
  ''' <summary>
  ''' Lock taken by the latest successful LockExec on this instance; UnlockExec clears it when it
  ''' releases.
  ''' </summary>
  Dim _oLockInfo As LockInfo

  Private _dttLogTable As DataTable
  ''' <summary>
  ''' Number of spaces put before each message, always twice the level given to SetLivLog; for
  ''' example, level 3 gives 6 spaces.
  ''' </summary>
  Dim _nLivLog As Integer
  Dim _strLogFolder As String

  ''' <summary>
  ''' PutLog stores these as the single letters I, E and W in lg_tipo.
  ''' </summary>
  Enum LogTypeEnum
    LOGMSG_INF = 0
    LOGMSG_ERR = 1
    LOGMSG_WAR = 2
  End Enum


  ''' <summary>
  ''' When False, PutLog returns at once, adding no row and raising no event.
  ''' </summary>
  Public LogActive As Boolean = True

  ''' <summary>
  ''' Reads and writes go to the data object; before InitExt the getter returns an empty string and
  ''' the setter drops the value.
  ''' </summary>
  Public Property LogTableName() As String
    Get
      If Not (_oCldLog Is Nothing) Then
        Return _oCldLog.LogTableName
      End If
      Return String.Empty
    End Get
    Set(ByVal Value As String)
      If Not (_oCldLog Is Nothing) Then
        _oCldLog.LogTableName = Value
      End If
    End Set
  End Property

  Public ReadOnly Property LogTable() As DataTable
    Get
      Return _dttLogTable
    End Get
  End Property

  Public Overridable Function InitExt(ByRef oCld As CLDQQREMF) As Boolean
    _oCldLog = oCld
    Return True
  End Function

  ''' <summary>
  ''' Builds one row from the current company, today's date as dd/MM/yyyy, the time as HH:mm:ss and
  ''' the user name, adds it to the in-memory table, writes it through the data object, then raises
  ''' a remote event. The table is loaded on the first call through ResetLogTable.
  ''' </summary>
  Public Sub PutLog(ByVal Tipo As LogTypeEnum, ByVal strMessaggio As String, Optional ByVal strOperazione As String = "", Optional ByVal nRecord As String = "")
    Try
      If Not (LogActive) Then Exit Sub
      If _dttLogTable Is Nothing Then
        ResetLogTable()
      End If
      If Not (_dttLogTable Is Nothing) Then
        Dim oNewRow As DataRow
        oNewRow = _dttLogTable.NewRow()
        With oNewRow
          .Item("codditt") = strDittaCorrente
          .Item("lg_data") = Date.Today().ToString("dd/MM/yyyy")
          .Item("lg_ora") = Date.Now.ToString("HH:mm:ss")
          .Item("lg_utente") = oApp.User.Nome
          .Item("lg_record") = nRecord
          .Item("lg_operazione") = strOperazione
          ' Semicolons become commas and CRLF pairs become {CRLF}, so the stored text is a single
          ' line with no semicolons; at level 1, "a;b" is stored as "  a,b". The event raised
          ' afterwards carries the indented text without these replacements.
          .Item("lg_descrizione") = New String(" "c, _nLivLog) & strMessaggio.Replace(";", ",").Replace(ControlChars.CrLf, "{CRLF}")
          Select Case Tipo
            Case LogTypeEnum.LOGMSG_INF
              .Item("lg_tipo") = "I"
            Case LogTypeEnum.LOGMSG_ERR
              .Item("lg_tipo") = "E"
            Case LogTypeEnum.LOGMSG_WAR
              .Item("lg_tipo") = "W"
          End Select
          _dttLogTable.Rows.Add(oNewRow)
          _oCldLog.InsertLogRecord(strDittaCorrente, oNewRow)

          'SE HO UN CLIENTE CHE RISPONDE ALL'EVENTO LOG LO LANCIO
          ThrowRemoteEvent(New NTSEventArgs(Tipo.ToString, New String(" "c, _nLivLog) & strMessaggio))
        End With
      End If

    Catch ex As Exception
      ' If GestErrorCallThrow is set, the error is wrapped and rethrown to the caller; otherwise
      ' it is only reported through a remote event.
      If CLN__STD.GestErrorCallThrow Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
      End If
      ThrowRemoteEvent(New NTSEventArgs("LOGMSG_ERR", CLN__STD.GestError(ex, Me, , ex.Message & oApp.InfoError)))
    End Try
  End Sub

  ''' <summary>
  ''' The level set here stays after the call, so later plain PutLog calls keep the same indent.
  ''' </summary>
  Public Sub PutLog(ByVal Tipo As LogTypeEnum, ByVal strMessaggio As String, ByVal nLiv As Integer, Optional ByVal strOperazione As String = "", Optional ByVal nRecord As String = "")
    SetLivLog(nLiv)
    PutLog(Tipo, strMessaggio, strOperazione, nRecord)
  End Sub

  ''' <summary>
  ''' Logs at nLivBefore and then leaves the level at nLivAfter, such as a heading at 0 followed by
  ''' entries at 1.
  ''' </summary>
  Public Sub PutLog(ByVal Tipo As LogTypeEnum, ByVal strMessaggio As String, ByVal nLivBefore As Integer, ByVal nLivAfter As Integer, Optional ByVal strOperazione As String = "", Optional ByVal nRecord As String = "")
    SetLivLog(nLivBefore)
    PutLog(Tipo, strMessaggio, strOperazione, nRecord)
    SetLivLog(nLivAfter)
  End Sub
  ''' <summary>
  ''' Moves down one level, two spaces, without the doubling that SetLivLog applies.
  ''' </summary>
  Public Sub IncLivLog()
    _nLivLog += 2
  End Sub
  Public Sub SetLivLog(ByVal nLiv As Integer)
    _nLivLog = nLiv * 2
  End Sub

  ''' <summary>
  ''' Asks the data object for the company's log table into _dttLogTable; PutLog calls this whenever
  ''' that table is Nothing.
  ''' </summary>
  Public Overridable Sub ResetLogTable()
    Try
      _oCldLog.GetLogTable(strDittaCorrente, _dttLogTable)
    Catch ex As Exception
      If CLN__STD.GestErrorCallThrow Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
    End Try
  End Sub
  ''' <summary>
  ''' Fills the same _dttLogTable that LogTable exposes with entries in the date and time range,
  ''' filtered by user and references.
  ''' </summary>
  Public Overridable Sub CaricaStoricoLog(ByVal dtDaData As Date, ByVal strDaOra As String, ByVal dtAData As Date, ByVal strAOra As String, Optional ByVal strUtente As String = "", Optional ByVal strRiferimenti As String = "", Optional ByVal bOptimisticSearch As Boolean = False)
    Try
      _oCldLog.CaricaStoricoLog(strDittaCorrente, dtDaData, strDaOra, dtAData, strAOra, _dttLogTable, strUtente, strRiferimenti, bOptimisticSearch)
    Catch ex As Exception
      If CLN__STD.GestErrorCallThrow Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
    End Try
  End Sub

  ''' <summary>
  ''' Reads the ExecUser and ExecID settings stored under the procedure name; when they are missing,
  ''' the user is empty and the id is 0. If an error is reported but not thrown, the object returned
  ''' may be only partly filled.
  ''' </summary>
  Public Function GetLockInfo(ByVal ProcedureName As String) As LockInfo
    Dim oLockInfo As LockInfo = Nothing
    Try
      oLockInfo = New LockInfo
      oLockInfo.UserName = ocldBase.GetSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecUser", "", " ", "").Trim()
      oLockInfo.LockID = CLN__STD.NTSCLng(ocldBase.GetSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecID", "0", " ", "0").Trim())
    Catch ex As Exception
      If CLN__STD.GestErrorCallThrow Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
    End Try
    Return oLockInfo
  End Function

  Public Function LockExec(ByVal ProcedureName As String) As LockInfo
    ' The id is the current time as a 14-digit number in yyyyMMddHHmmss form, so two locks taken
    ' in the same second get the same id.
    Dim strLockID As String = Date.Now.ToString("yyyyMMddHHmmss")
    Try
      ' AndAlso saves ExecID only after ExecUser was saved; _oLockInfo is replaced only when both
      ' saves succeed, otherwise the earlier value, possibly Nothing, is returned.
      If ocldBase.SaveSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecUser", oApp.User.Nome, " ", "...", "...", "...") AndAlso ocldBase.SaveSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecID", strLockID, " ", "...", "...", "...") Then
        _oLockInfo = New LockInfo
        With _oLockInfo
          .UserName = oApp.User.Nome
          .LockID = CLN__STD.NTSCLng(strLockID)
        End With
      End If
    Catch ex As Exception
      If CLN__STD.GestErrorCallThrow Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
    End Try
    Return _oLockInfo
  End Function

  Public Sub UnlockExec(ByVal oLockInfo As LockInfo, ByVal ProcedureName As String, Optional ByVal bForce As Boolean = False)
    Try
      ' The release happens only when the given lock matches the held one on both user and id, or
      ' when bForce is set.
      If (Not oLockInfo Is Nothing AndAlso Not _oLockInfo Is Nothing AndAlso oLockInfo.UserName = _oLockInfo.UserName AndAlso oLockInfo.LockID = _oLockInfo.LockID) Or bForce Then
        ' Empty user and id 0 are the same values GetLockInfo returns when nothing is stored.
        ocldBase.SaveSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecUser", String.Empty, " ", "...", "...", "...")
        ocldBase.SaveSettingBus("BSHHNTUT", "Opzioni", ProcedureName, "ExecID", "0", " ", "...", "...", "...")
        _oLockInfo = Nothing
      End If
    Catch ex As Exception
      If CLN__STD.GestErrorCallThrow Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, , oApp.InfoError))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, , oApp.InfoError)))
    End Try

  End Sub

End Class
