' Handles the grid actions of an electronic-invoice console: it views an invoice, its XML or its
' attachments, manually adds an invoice file or a notification, maps document type codes, lists
' deletable states, reads an option flag and calculates due dates. Most actions take a grid row
' and branch on its xx_stato and hh_Id_BusinessFile columns, then hand the work to the ObjBusf,
' _ocleBusF or oCldCofe objects, always passing strDittaCorrente. Many methods share one error
' pattern: when GestErrorCallThrow is true the formatted error is rethrown as NTSException,
' otherwise it is raised as a remote event and the method ends normally. Invoices added manually
' leave their non-zero general-data id in the class-level list l_idDatiGenerali.
Imports System.IO
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports System.Xml
Imports System.Collections.Generic
Imports System.Linq


Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

#Region " Codice Env "

#End Region

#Region "Visualizza Fattura"

    ''' <summary>
    ''' Opens the invoice in the viewer only for rows that are past the imported state and have a
    ''' BusinessFile id; otherwise it raises a message event and returns without calling the viewer.
    ''' </summary>
    Public Overridable Sub VisualizzaFatturaConVisualizzatore(ByVal drRow As DataRow)

        ' The viewer call takes a list of ids, but here the list always holds exactly one.
        Dim lidBusinessFile As New List(Of Integer)

        Try
            ' The state is compared case-insensitively here, unlike the plain comparison in
            ' VisualizzaXml and the attachment methods.
            If NTSCStr(drRow("xx_stato")).ToUpper = STATO_IMPORTATO_COD.ToUpper Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "La fattura elettronica non è ancora stata generata"))
                Exit Sub
            End If

            ' A zero id means the row has no BusinessFile, so there is nothing to show.
            If NTSCInt(drRow("hh_Id_BusinessFile")) = 0 Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", "ID BusinessFile della fattura non trovato"))
                Exit Sub
            End If

            lidBusinessFile.Add(NTSCInt(drRow("hh_Id_BusinessFile")))
            ObjBusf.FattElettr_Console_Visualizzatore(strDittaCorrente, lidBusinessFile)

        Catch ex As Exception
            ' If no rethrow is requested, the error only reaches the client as an event and the
            ' sub returns normally.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

#End Region

#Region "Aggiunta manuale documento"

#Region "Query per verificare quante righe ha il cursore"

    ''' <summary>
    ''' Convenience overload: the error message is discarded and the call behaves like the next
    ''' overload.
    ''' </summary>
    Public Overridable Function AggiuntaManualeDocumento(ByVal strPathFattura As String) As Boolean
        Dim strMsgErrore As String = ""
        Return AggiuntaManualeDocumento(strPathFattura, strMsgErrore)
    End Function

    ''' <summary>
    ''' Warnings are discarded and errors are shown, because visualizzaErrori is passed as True.
    ''' </summary>
    Public Overridable Function AggiuntaManualeDocumento(ByVal strPathFattura As String, ByRef strMsg As String) As Boolean
        Dim strWarning As String = ""
        Return AggiuntaManualeDocumento(strPathFattura, strMsg, strWarning, True)
    End Function

    ''' <summary>
    ''' Runs three steps in order and stops at the first that fails, leaving its reason in strMsg: a
    ''' duplicate file-name check, registering the file through ObjBusf, and inserting the sales XML
    ''' data. Step two fills the ByRef header fields that step three consumes. For example, a
    ''' TipoDoc of TD04 reaches InsertXML_Vendita as "N".
    ''' </summary>
    Public Overridable Function AggiuntaManualeDocumento(ByVal strPathFattura As String, ByRef strMsg As String, ByRef strWarning As String, ByVal visualizzaErrori As Boolean) As Boolean
        Dim ID_BusinessFile As Integer = 0
        ' These defaults are only placeholders; the registration call overwrites them through its
        ' ByRef parameters.
        Dim DataDocumento As Date = #1/1/1900#
        Dim NumeroDocumento As String = ""
        Dim Serie As String = ""
        Dim TipoSoggetto As String = ""
        Dim CodSoggetto As String = ""
        Dim TipoDoc As String = ""
        Dim PIva As String = ""
        Dim VenAC As Integer = 0
        Dim idDatiGenerali As Integer = 0
        Try
            ' The duplicate check runs first, so a file that was already imported is rejected
            ' before anything is registered.
            If Not checkPresenzaFile(strPathFattura, strMsg) Then Return False
            If Not ObjBusf.FattElettr_Console_AggiuntaManualeDocumento(strDittaCorrente, strPathFattura, True,
                     ID_BusinessFile, TipoDoc, DataDocumento, NumeroDocumento, Serie, TipoSoggetto, CodSoggetto,
                     PIva, VenAC, visualizzaErrori, strWarning, strMsg) Then Return False

            If Not ObjBusf.InsertXML_Vendita(strPathFattura, ID_BusinessFile, DecodificaInversaTipork(TipoDoc), DataDocumento, NumeroDocumento,
                                             Serie, TipoSoggetto, CodSoggetto, PIva, VenAC, idDatiGenerali, strMsg) Then

                idDatiGenerali = 0
                Return False
            End If
            ' Only non-zero ids are recorded. The list lives on the class, so it keeps growing
            ' across calls, and nothing in this method clears it.
            If idDatiGenerali <> 0 Then
                l_idDatiGenerali.Add(idDatiGenerali)
            End If

            Return True
        Catch ex As Exception
            ' The exception text is copied into strMsg even when errors are not shown, so silent
            ' callers still get a reason. Unless the error is rethrown, the function then returns
            ' False.
            strMsg = ex.Message
            If visualizzaErrori Then
                If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns True only when no console row already has the same original file name. Only the name
    ''' is compared, so C:\a\f.xml and D:\b\f.xml count as the same file. If loading the console
    ''' data fails, it returns False without setting strMsg. After a handled exception that is not
    ''' rethrown, it returns the default False.
    ''' </summary>
    Public Overridable Function checkPresenzaFile(ByVal strPathFattura As String, ByRef strMsg As String) As Boolean
        Dim dttBusinessFile As New DataTable
        Try
            Dim strNomeFile As String = Path.GetFileName(strPathFattura)
            If Not ObjBusf.FattElettr_Console_GetDatiConsoleBF(strDittaCorrente, Nothing, dttBusinessFile) Then Return False
            ' The column names are adjusted before filtering so that the xx_nome_file_orig column
            ' can be referenced in the Select expression.
            AdeguaNomiColonneTabellaConsoleBF(dttBusinessFile)
            ' The file name passes through CStrSQL before it is placed in the DataTable filter
            ' expression.
            If dttBusinessFile.Select("xx_nome_file_orig = " & CStrSQL(strNomeFile)).Length > 0 Then
                strMsg = "Il file " & strNomeFile & " è già stato importato in precedenza"
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#End Region

#Region "Aggiunta Manuale Notifica"

    ''' <summary>
    ''' Attaches the notification file to the invoice whose BusinessFile id is taken from the row
    ''' and returns the business call's result. The id is not checked for zero here. After a handled
    ''' exception that is not rethrown, it returns the default False.
    ''' </summary>
    Public Overridable Function AggiuntaManualeNotifica(ByVal strPathNotifica As String, ByVal drRow As DataRow) As Boolean
        Try
            If Not ObjBusf.FattElettr_Console_AggiuntaManualeNotifica(strDittaCorrente,
                NTSCInt(drRow("hh_Id_BusinessFile")), strPathNotifica, True) Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

#End Region

#Region "Decodifica inversa Tipo Rk"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Decodifica inversa dei tipi rk
    ''' TD01, TD02 = A
    ''' TD04 = N
    ''' TD05 = E
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Function DecodificaInversaTipork(ByVal tipoDocFattElettr As String) As String
        Try
            ' The upper-casing makes td01 match as well. Unknown codes such as TD06 yield a single
            ' space. A Nothing argument throws inside the Try and, unless it is rethrown, also
            ' yields a single space.
            Select Case tipoDocFattElettr.ToUpper
                Case "TD01", "TD02"
                    Return "A"
                Case "TD04"
                    Return "N"
                Case "TD05"
                    Return "E"
                Case Else
                    Return " "
            End Select
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Return " "
        End Try
    End Function

#End Region

#Region "Visualizza Xml"

    ''' <summary>
    ''' Imported rows open the simulated XML path stored in the row. Other rows ask the business
    ''' layer for the XML path of their BusinessFile and check that the file exists.
    ''' </summary>
    Public Overridable Sub VisualizzaXml(ByVal drRow As DataRow)
        Dim idBusinessFile As Integer = 0
        Dim strPath As String = ""
        Try
            If drRow Is Nothing Then Exit Sub
            If NTSCStr(drRow("xx_stato")) = STATO_IMPORTATO_COD Then
                If (NTSCStr(drRow("hh_path_xml_sim")).Trim = "") Then
                    oApp.MsgBoxInfo("File XML non disponibile")
                    Exit Sub
                End If

                ' In SBC mode the path goes to the client as an EVENTO_APERTURA_FILE_SBC event;
                ' otherwise Process.Start opens it with its associated program on the machine
                ' running this code.
                If IsSbc() Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, NTSCStr(drRow("hh_path_xml_sim")).Trim))
                Else
                    Process.Start(NTSCStr(drRow("hh_path_xml_sim")).Trim)
                End If
            Else
                idBusinessFile = CInt(NTSCInt(drRow("hh_Id_BusinessFile")))
                If idBusinessFile <> 0 Then
                    ' If the path lookup fails, the sub exits with no message of its own.
                    If Not ObjBusf.FattElettr_Console_GetFileXmlFattElettr(strDittaCorrente, idBusinessFile, strPath) Then Exit Sub
                    If Not System.IO.File.Exists(strPath) Then
                        oApp.MsgBoxInfo("File XML non disponibile")
                        Exit Sub
                    End If

                    If IsSbc() Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, strPath))
                    Else
                        Process.Start(strPath)
                    End If
                Else
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", "ID BusinessFile della fattura non trovato"))
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' For imported rows the only action is a message when the simulated path is empty. The
    ''' attachment viewer through _ocleBusF is called only for other rows with a non-zero id, and
    ''' any failure text it returns is shown as an error box.
    ''' </summary>
    Public Overridable Sub VisualizzaAllegati(ByVal drRow As DataRow)
        Dim idBusinessFile As Integer = 0
        Dim strMsg As String = ""
        Try
            If drRow Is Nothing Then Exit Sub
            If NTSCStr(drRow("xx_stato")) = STATO_IMPORTATO_COD Then
                If (NTSCStr(drRow("hh_path_xml_sim")).Trim = "") Then
                    oApp.MsgBoxInfo("File XML non è stato ancora generato")
                    Exit Sub
                End If
            Else
                idBusinessFile = CInt(NTSCInt(drRow("hh_Id_BusinessFile")))
                If idBusinessFile <> 0 Then
                    If Not _ocleBusF.FattElettr_VisualizzaAllegati(strDittaCorrente, idBusinessFile, strMsg) Then
                        oApp.MsgBoxErr(strMsg)
                    End If
                Else
                    oApp.MsgBoxInfo("File XML non è stato ancora generato")
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same branching as VisualizzaAllegati, but calls the download routine instead of
    ''' the viewer.
    ''' </summary>
    Public Overridable Sub ScaricaAllegati(ByVal drRow As DataRow)
        Dim idBusinessFile As Integer = 0
        Dim strMsg As String = ""
        Try
            If drRow Is Nothing Then Exit Sub
            If NTSCStr(drRow("xx_stato")) = STATO_IMPORTATO_COD Then
                If (NTSCStr(drRow("hh_path_xml_sim")).Trim = "") Then
                    oApp.MsgBoxInfo("File XML non è stato ancora generato")
                    Exit Sub
                End If
            Else
                idBusinessFile = CInt(NTSCInt(drRow("hh_Id_BusinessFile")))
                If idBusinessFile <> 0 Then
                    If Not _ocleBusF.FattElettr_ScaricaAllegati(strDittaCorrente, idBusinessFile, strMsg) Then
                        oApp.MsgBoxErr(strMsg)
                    End If
                Else
                    oApp.MsgBoxInfo("File XML non è stato ancora generato")
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of CStrSQL-quoted StatoDocEasy values from the dttStati rows
    ''' whose IsCancellabileDocEasy flag is S, ignoring case. Two flagged states X and Y give
    ''' CStrSQL(X),CStrSQL(Y). If no row is flagged, the result is an empty string.
    ''' </summary>
    Public Overridable Function StatiDocEasyCancellabili() As String
        Dim strStatiCanc As String = ""
        Try
            For Each dtrRow As DataRow In dttStati.Rows
                If NTSCStr(dtrRow("IsCancellabileDocEasy")).ToUpper = "S" Then
                    ' The comma is added only once the list already has content, so there is no
                    ' leading separator.
                    strStatiCanc &= IIf(strStatiCanc.Trim = "", "", ",").ToString & CStrSQL(NTSCStr(dtrRow("StatoDocEasy")))
                End If
            Next
            Return strStatiCanc
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Return ""
        End Try
    End Function

    Public Overridable Function CancellaRicerca(ByVal instid As Integer) As Boolean
        Return oCldCofe.CancellaRicerca(instid)
    End Function
    ''' <summary>
    ''' Il controllo si attiva leggendo la variabile BNQQCOFE HHNTSPJ_ControlloAngraExt.
    ''' Se la variabile è popolata e ha il valore "S", allora si vuole attivare il controllo
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function OpenControlloAnagraExt() As Boolean
        ' Reads the HHNTSPJ_ControlloAngraExt option for the current company. The check is True
        ' only for S, ignoring case; an empty value, Nothing or any other value gives False, and
        ' so does a handled exception that is not rethrown.
        Try
            Dim strValoreVar As String
            strValoreVar = NTSCStr(oCldCofe.GetSettingBusDitt(strDittaCorrente, "BNQQCOFE", "OPZIONI", ".", "HHNTSPJ_ControlloAngraExt", " ", " ", " "))
            If Not String.IsNullOrEmpty(strValoreVar) AndAlso strValoreVar.ToUpper = "S" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            MyBase.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Loads the documents that need due-date calculation. If loading fails or returns no rows, the
    ''' result is still True, so only ControlloScadenze or an exception can make it False. Here the
    ''' exception text is appended to strError rather than replacing it.
    ''' </summary>
    Public Overridable Function CalcolaScadenze(ByRef strError As String) As Boolean
        Dim dttDocXScadenze As DataTable = Nothing
        Try
            If oCldCofe.GetDocumentiXScadenze(dttDocXScadenze) Then
                If dttDocXScadenze IsNot Nothing AndAlso dttDocXScadenze.Rows.Count > 0 Then
                    ' An empty filter returns every row, which converts the table into the array
                    ' that the third overload expects.
                    Dim datrTabella As DataRow() = dttDocXScadenze.Select("")
                    Return CalcolaScadenze(datrTabella, strError)
                End If
                Return True
            Else
                Return True
            End If
        Catch ex As Exception
            strError = strError & ex.Message
            Return False
        End Try
    End Function


    Public Overridable Function CalcolaScadenze(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String,
                                                ByVal numero As Integer, ByRef strError As String) As Boolean
        Dim tabellaScadenze As DataTable = Nothing
        Try
            ' Because AndAlso short-circuits, the document is not read at all when the COGE module
            ' is active, and the method returns True without calculating anything.
            If bModuloCOGEAttivo = False AndAlso oCldCofe.GetDocumento(codditt, tipork, anno, serie, numero, tabellaScadenze) Then
                If tabellaScadenze IsNot Nothing AndAlso tabellaScadenze.Rows.Count > 0 Then
                    Dim datrTabella As DataRow() = tabellaScadenze.Select("")
                    Return CalcolaScadenze(datrTabella, strError)
                End If
                Return True
            Else
                Return True
            End If
        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Passes the current bModuloCOGEAttivo flag on to ControlloScadenze and returns its outcome.
    ''' An exception turns into False, with its message placed in strError.
    ''' </summary>
    Public Overridable Function CalcolaScadenze(ByVal dtrRow As DataRow(), ByRef strError As String) As Boolean
        Try
            If Not ControlloScadenze(dtrRow, bModuloCOGEAttivo, strError) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function

    End Class
