''' <summary>
''' Entity of the e-invoice parameters (BEQQFEPA): the rows of HHNTSPJ_FE_Parametri of the company
''' (year, group, code, value), all of them or those of one year and group when the import console
''' opens the program for them.
''' </summary>
Public Class CLEQQFEPA
    Inherits CLE__BASE

    Public ocleBusF As CLEHHBUSF = Nothing
    Public bBusinessFileNonTrovato As Boolean = False
    ''' <summary>
    ''' True when the program was opened for one year and group (from the import console).
    ''' </summary>
    Public bDaConsoleImportazione As Boolean = False

    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            If ObjBusf.IsBusinessFileAggiornato = False Then Return False
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return False
    End Function

    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Return ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

    Public Overridable ReadOnly Property ObjBusf() As CLEHHBUSF
        Get
            If IstanziaObjInterfacciaBF() = False Then Return Nothing
            Return ocleBusF
        End Get
    End Property

    Public Overridable Function IstanziaObjInterfacciaBF() As Boolean
        Dim strErrore As String = ""
        Dim clsBF As Object = Nothing

        If ocleBusF IsNot Nothing Then Return True
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQFEPA", "BEHHBUSF", clsBF, strErrore, False, "", "") = False Then
            bBusinessFileNonTrovato = True
            Return False
        End If
        ocleBusF = clsBF
        RemoveHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        AddHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        If ocleBusF.Init(oApp, oScript, oCleComm, "", False, "", "") = False Then
            ocleBusF = Nothing
            Return False
        End If
        ocleBusF.Entity = Me
        Return True
    End Function

    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
        ThrowRemoteEvent(e)
    End Sub

    ''' <summary>
    ''' Reads the parameters of strDitta into ds (table HHNTSPJ_FE_Parametri). With a group, only the
    ''' rows of that year and group are kept (the others are not written back by Salva).
    ''' </summary>
    Public Overridable Function LoadDati(ByVal strDitta As String, ByRef ds As DataSet, ByVal nAnno As Integer, ByVal strGruppo As String) As Boolean
        Try
            bDaConsoleImportazione = NTSCStr(strGruppo).Trim <> ""
            If Not Apri(strDitta, ds) Then Return False
            If bDaConsoleImportazione Then
                For Each dr As DataRow In ds.Tables(strNomeTabella).Select("hh_anno <> " & nAnno & " OR hh_gruppo <> " & CStrSQL(strGruppo))
                    ds.Tables(strNomeTabella).Rows.Remove(dr)
                Next
                ' Default values of new rows: the year and group the program was opened for.
                ds.Tables(strNomeTabella).Columns("hh_anno").DefaultValue = nAnno
                ds.Tables(strNomeTabella).Columns("hh_gruppo").DefaultValue = strGruppo
            End If
            bHasChanges = False
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return False
    End Function

End Class
