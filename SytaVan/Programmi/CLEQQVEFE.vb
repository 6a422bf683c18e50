Imports System.Data.SqlClient

''' <summary>
''' Entity of the comparison of a received e-invoice with its journal entry (BEQQVEFE): the VAT
''' summary of the invoice's XML (rate, taxable amount, tax), read from the lot imported in
''' HHNTSPJ_FEPA_Lotti, next to which the form puts the booked amounts.
''' </summary>
Public Class CLEQQVEFE
    Inherits CLE__BASN

    ''' <summary>
    ''' Created on first use by IstanziaObjInterfacciaBF and reached through ObjBusf; it stays
    ''' Nothing until a load and Init both succeed.
    ''' </summary>
    Public ocleBusF As CLEHHBUSF = Nothing
    ''' <summary>
    ''' Set to True only when the BEHHBUSF library cannot be loaded; nothing here sets it back to
    ''' False.
    ''' </summary>
    Public bBusinessFileNonTrovato As Boolean = False

    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            ' When ObjBusf returns Nothing, reading the property throws; GestErr handles it and
            ' the function falls through to return False.
            If ObjBusf.IsBusinessFileAggiornato = False Then Return False
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return False
    End Function

    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        ' Both counters are passed by reference, so the values the business file object sets come
        ' back to the caller.
        Return ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

    Public Overridable ReadOnly Property ObjBusf() As CLEHHBUSF
        Get
            ' Every read runs the lazy creation. After the first success IstanziaObjInterfacciaBF
            ' returns True at once, so the same object is returned each time.
            If IstanziaObjInterfacciaBF() = False Then Return Nothing
            Return ocleBusF
        End Get
    End Property

    Public Overridable Function IstanziaObjInterfacciaBF() As Boolean
        Dim strErrore As String = ""
        Dim clsBF As Object = Nothing

        ' Repeated calls reuse the existing object and skip the loading below.
        If ocleBusF IsNot Nothing Then Return True
        ' The assembly resolve handler is registered before the library is loaded. Removing it
        ' before adding keeps it registered only once, however often loading is retried.
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
        ' On failure ocleBusF stays Nothing, so the next read of ObjBusf tries the load again.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQVEFE", "BEHHBUSF", clsBF, strErrore, False, "", "") = False Then
            bBusinessFileNonTrovato = True
            Return False
        End If
        ocleBusF = clsBF
        RemoveHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        AddHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        ' If Init fails, the object is dropped and the next read of ObjBusf starts over.
        If ocleBusF.Init(oApp, oScript, oCleComm, "", False, "", "") = False Then
            ocleBusF = Nothing
            Return False
        End If
        ' Links the business file object back to this entity.
        ocleBusF.Entity = Me
        Return True
    End Function

    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
        ' Every event from the business file object is passed on unchanged to this entity's
        ' listeners.
        ThrowRemoteEvent(e)
    End Sub

    ''' <summary>
    ''' dtGrid gets one row per VAT rate of the invoice (hh_aliquota, hh_aliquotaiva "22%",
    ''' hh_xmlimponibile, hh_xmliva; the booked hh_busimponibile and hh_busiva at 0) with the
    ''' invoice's number and date (numDocXML, dataXML). False with a message when the lot or its
    ''' invoice cannot be read; no rows for an empty or 0 SDI id (FRMQQVEFE.SetGrid passes "0" without a booking).
    ''' </summary>
    Public Overridable Function GetData(ByVal nomeFattura As String, ByVal idSdi As String, ByRef dtGrid As DataTable) As Boolean
        Dim dtLotto As New DataTable
        Dim objFattElettr As Object = Nothing
        Dim streamXml() As Byte = Nothing
        Dim strErrore As String = ""
        ' 1-based position of the invoice body inside the lot. It defaults to the first body.
        Dim nPosiz As Integer = 1
        Try
            ' The columns are built before the early return, so callers get the same schema even
            ' when the table has no rows.
            dtGrid = New DataTable("HHNTSPJ_FEPA_Vefe")
            dtGrid.Columns.Add("hh_aliquota", GetType(Decimal))
            dtGrid.Columns.Add("hh_aliquotaiva", GetType(String))
            dtGrid.Columns.Add("hh_xmlimponibile", GetType(Decimal))
            dtGrid.Columns.Add("hh_xmliva", GetType(Decimal))
            dtGrid.Columns.Add("hh_busimponibile", GetType(Decimal))
            dtGrid.Columns.Add("hh_busiva", GetType(Decimal))
            dtGrid.Columns.Add("numDocXML", GetType(String))
            dtGrid.Columns.Add("dataXML", GetType(Date))
            ' An SDI id of "", "  " or "0" gives an empty table and True without touching the
            ' database.
            If NTSCStr(idSdi).Trim = "" OrElse NTSCStr(idSdi).Trim = "0" Then Return True

            Using dbConn As SqlConnection = CType(ocldBase.ApriDB(CLE__APP.DBTIPO.DBAZI), SqlConnection)
                ' With the LEFT JOIN, the lot row comes back even when no invoice of that name is
                ' recorded for it. Only the first row returned is used.
                Using cmd As New SqlCommand("SELECT l.lo_fatt_firm, l.lo_file_name, f.ie_lotto_posizFatt FROM HHNTSPJ_FEPA_Lotti l" &
                                            " LEFT JOIN HHNTSPJ_FEPA_Fatture f ON f.ie_id_sdi = l.lo_idSdi AND f.ie_nome_fattura = @nome" &
                                            " WHERE l.lo_idSdi = @idsdi", dbConn)
                    cmd.Parameters.AddWithValue("@nome", NTSCStr(nomeFattura))
                    cmd.Parameters.AddWithValue("@idsdi", NTSCStr(idSdi))
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dtLotto)
                    End Using
                End Using
            End Using
            ' A missing lot and a lot without file bytes both give the same "not found" message.
            If dtLotto.Rows.Count = 0 OrElse dtLotto.Rows(0)("lo_fatt_firm") Is DBNull.Value Then
                ThrowRemoteEvent(New NTSEventArgs("", "Lotto con idSdi: " & idSdi & " non trovato"))
                Return False
            End If
            ' Only a position above 0 replaces the default. For example, 3 selects the third body,
            ' which is index 2 below.
            If NTSCInt(dtLotto.Rows(0)("ie_lotto_posizFatt")) > 0 Then nPosiz = NTSCInt(dtLotto.Rows(0)("ie_lotto_posizFatt"))

            ' A signed lot (.p7m) is opened by the hook; a plain XML is read as FatturaPA 1.2.
            If NTSCStr(dtLotto.Rows(0)("lo_file_name")).Trim.ToLower.EndsWith(".p7m") Then
                If Not ObjBusf.FattElettr_GetFattElettrFromP7m(CType(dtLotto.Rows(0)("lo_fatt_firm"), Byte()), NTSCStr(dtLotto.Rows(0)("lo_file_name")).Trim, objFattElettr, streamXml, strErrore) Then
                    ThrowRemoteEvent(New NTSEventArgs("", strErrore))
                    Return False
                End If
            ElseIf Not ObjBusf.FattElettr_GetObjFattElettrStreamXml(Utility.ClsVersione.VersioneFatturaElettronica.Sdi12, CType(dtLotto.Rows(0)("lo_fatt_firm"), Byte()), objFattElettr, strErrore) Then
                ThrowRemoteEvent(New NTSEventArgs("", strErrore))
                Return False
            End If

            ' TryCast yields Nothing for any object that is not a 1.2 invoice, which leads to the
            ' "not found" message. A position of 3 in a lot of 2 bodies fails the Length test.
            Dim fatt As FattElettr_1_2.FatturaElettronicaType = TryCast(objFattElettr, FattElettr_1_2.FatturaElettronicaType)
            If fatt Is Nothing OrElse fatt.FatturaElettronicaBody Is Nothing OrElse fatt.FatturaElettronicaBody.Length < nPosiz Then
                ThrowRemoteEvent(New NTSEventArgs("", "Fattura " & nomeFattura & " non trovata nel lotto con idSdi: " & idSdi))
                Return False
            End If

            Dim body As FattElettr_1_2.FatturaElettronicaBodyType = fatt.FatturaElettronicaBody(nPosiz - 1)
            For Each riepilogo As FattElettr_1_2.DatiRiepilogoType In body.DatiBeniServizi.DatiRiepilogo
                ' The rate is formatted with the invariant culture, so 22.00 goes into the filter
                ' as "22.00" rather than "22,00". Summaries with the same rate are added together:
                ' 100/22 and 50/11 at 22% give one row of 150/33.
                Dim rows() As DataRow = dtGrid.Select("hh_aliquota = " & riepilogo.AliquotaIVA.ToString(Globalization.CultureInfo.InvariantCulture))
                If rows.Length > 0 Then
                    rows(0)("hh_xmlimponibile") = NTSCDec(rows(0)("hh_xmlimponibile")) + riepilogo.ImponibileImporto
                    rows(0)("hh_xmliva") = NTSCDec(rows(0)("hh_xmliva")) + riepilogo.Imposta
                Else
                    ' The booked columns start at 0. The number and date of the same body are
                    ' repeated on every row.
                    dtGrid.Rows.Add(riepilogo.AliquotaIVA, NTSCStr(riepilogo.AliquotaIVA) & "%", riepilogo.ImponibileImporto, riepilogo.Imposta, 0D, 0D,
                                    body.DatiGenerali.DatiGeneraliDocumento.Numero, body.DatiGenerali.DatiGeneraliDocumento.Data)
                End If
            Next
            ' All rows become Unchanged, so the grid starts without pending edits.
            dtGrid.AcceptChanges()
            Return True
        Catch ex As Exception
            ' Any exception is handled by GestErr, and the function returns False.
            GestErr(ex, Me, "")
        End Try
        Return False
    End Function

End Class
