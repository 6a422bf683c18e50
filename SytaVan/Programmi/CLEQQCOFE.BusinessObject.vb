' Rebuilds the stored payment instalments of a batch of document rows and forwards the other calls
' to the data-layer object oCldCofe. ControlloScadenze opens one company-database connection,
' shares it across every row, and closes it in Finally. For each eligible row it deletes the
' document's existing instalments and inserts new ones. The amounts come either from up to eight
' slots carried in the row or from _oCleLbmenu.CalcolaScad when the payment has more than eight
' instalments. GetDsRecConsToChek and UpdTabCheckConsolle send exceptions through
' CLN__STD.GestError, either rethrowing or raising a remote event; the remaining wrappers return
' the data-layer result directly.
Imports System.Data.Common

Partial Public Class CLEQQCOFE
    Inherits CLE__BASE
    '-------------------------------------------------------
    ' BUSINESS OBJECT (CLD)
    '-------------------------------------------------------

    Public Enum EnumJoinType As Integer
        LEFT = 0
        INNER = 1
    End Enum

    ''' <summary>
    ''' GetStatiInvioProvider passes the member name as text ("DocEasy", "PEC" or "Tutti"), so
    ''' renaming a member changes the value sent to the data layer.
    ''' </summary>
    Public Enum EnumProviderInvio As Integer
        DocEasy = 0
        PEC = 1
        Tutti = 2
    End Enum

#Region "Public Function 'ControlloScadenze'"
    ' Controllo delle scadenze
    '
    ' Parametri:
    '	- dtRorw: () Array delle registrazioni da importare
    Public Function ControlloScadenze(ByVal dtRorw() As System.Data.DataRow, ByVal bModuloCOGEAttivo As Boolean, ByRef strLog As String) As Boolean

        Dim indx As Integer = 0
        Dim nRat As Integer
        ' This sign goes with every instalment of the row: -1 for tm_tipork "N" or "£", +1
        ' otherwise.
        Dim nSegno As Int16 = 1
        ' Set only after the connection is opened, so Finally closes only a connection this method
        ' opened.
        Dim bCanc As Boolean = False
        ' The same variable is handed to every delete and insert call for all rows of the batch.
        Dim strChiave As String = ""
        Dim cnCon As DbConnection = Nothing
        Dim nNumScad As Integer = 0
        Dim bUtilizzoScadenzarioEsterno As Boolean = False

        Try

            ' A Nothing or empty array opens no connection and returns True.
            If ((Not dtRorw Is Nothing) AndAlso (dtRorw.Length > 0)) Then
                cnCon = oCldCofe.ApriDB(CLE__APP.DBTIPO.DBAZI)
                bCanc = True
                ' This is decided once, from the first row's table. It tells whether rows carry
                ' the "autofattura" flag.
                bUtilizzoScadenzarioEsterno = dtRorw(0).Table.Columns.Contains("autofattura")

                For indx = 0 To dtRorw.Length - 1
                    ' With COGE off, every row is processed. With it on, only rows whose
                    ' autofattura is "S" (any case) are processed. Short-circuiting means the
                    ' column is never read when it is absent.
                    If (bModuloCOGEAttivo = False OrElse
                        (bModuloCOGEAttivo = True AndAlso
                         bUtilizzoScadenzarioEsterno = True AndAlso
                         NTSCStr(dtRorw(indx).Item("autofattura")).ToUpper = "S")) Then
                        With dtRorw(indx)
                            Select Case NTSCStr(.Item("tm_tipork"))
                                Case "N", "£"
                                    nSegno = -1
                                Case Else
                                    nSegno = 1
                            End Select
                            ' Up to eight instalments are read directly from the tm_impsca_n /
                            ' tm_datsca_n / tm_tippaga_n columns. More than eight means the
                            ' schedule is recomputed from the payment code.
                            If (NTSCShort(.Item("tb_numrate")) <= 8) Then
                                '.. Cancellazione scadenze pregresse (di quella registrazione)
                                oCldCofe.CancellaScadenza(
                                                NTSCStr(.Item("codditt")),
                                                NTSCStr(.Item("tm_tipork")),
                                                NTSCInt(.Item("tm_anno")),
                                                NTSCStr(.Item("tm_serie")),
                                                      NTSCInt(.Item("tm_numdoc")), cnCon, strChiave)

                                ' Numbering restarts at 1 for each document.
                                nNumScad = 0
                                '.. Reinserimento scadenze
                                For nRat = 1 To 8
                                    ' The first zero amount ends the list. For example, with
                                    ' amounts 100, 50, 0, 30, two instalments numbered 1 and 2 are
                                    ' inserted, and slot 4 is ignored.
                                    If NTSCDec(.Item("tm_impsca_" & nRat)) = 0 Then Exit For
                                    nNumScad = nNumScad + 1
                                    ' The insert result is not checked in this branch, so later
                                    ' slots are still attempted.
                                    oCldCofe.InserisciScadenza(
                                                                  NTSCStr(.Item("codditt")),
                                                                  NTSCStr(.Item("tm_tipork")),
                                                                  NTSCInt(.Item("tm_anno")),
                                                                  CLN__STD.NTSCStr(.Item("tm_serie")),
                                                                  NTSCInt(.Item("tm_numdoc")),
                                                                  nNumScad,
                                                                  NTSCDate(.Item("tm_datsca_" & nRat)),
                                                                  NTSCDec(.Item("tm_impsca_" & nRat)),
                                                                  nSegno,
                                                                  NTSCInt(.Item("tm_tippaga_" & nRat)),
                                                                  NTSCInt(.Item("tm_codpaga")),
                                                                  cnCon,
                                                               strChiave)
                                Next      ' For nRat = 1 To 8
                            Else
                                Dim objParamCalcScad As New CLELBMENU.ParamCalcScad
                                ' Has indexes 0 to 60. CalcolaScad fills the payment type per
                                ' instalment, and it is read from index 1 upward.
                                Dim nNumRat(60) As Integer
                                Dim k As Integer
                                objParamCalcScad.nCodpaga = NTSCInt(.Item("tm_codpaga"))
                                objParamCalcScad.strDatrif = NTSCDate(.Item("tm_datdoc")).ToShortDateString
                                ' For tb_decpaga 3 or 4, the due dates count from tm_datapag
                                ' instead of tm_datdoc. ToShortDateString makes the text follow
                                ' the current culture's format.
                                If NTSCInt(.Item("tb_decpaga")) = 3 Or NTSCInt(.Item("tb_decpaga")) = 4 Then objParamCalcScad.strDatrif = NTSCDate(.Item("tm_datapag")).ToShortDateString
                                Dim dblTotdoc As Decimal = NTSCDec(.Item("tm_totdoc"))
                                Dim dblTotomag As Decimal = NTSCDec(.Item("tm_totomag"))
                                Dim dblPagato As Decimal = NTSCDec(.Item("tm_pagato"))
                                Dim dblPagato2 As Decimal = NTSCDec(.Item("tm_pagato2"))
                                Dim dblAbbuono As Decimal = NTSCDec(.Item("tm_abbuono"))
                                Dim dblTotIvaAuto As Decimal = 0
                                ' Sums the tax amounts of slots 1 to 7 that have a nonzero VAT
                                ' code.
                                For k = 1 To 7
                                    If (NTSCShort(.Item("tm_codiva_" & (k).ToString)) <> 0) Then dblTotIvaAuto = dblTotIvaAuto + NTSCDec(.Item("tm_imposta_" & (k).ToString))
                                Next
                                ' The base to schedule is the document total minus tm_totomag,
                                ' rounded to 4 places.
                                objParamCalcScad.dTotfat = ArrDbl(dblTotdoc - dblTotomag, 4)
                                ' If anything was paid or written off, those amounts come off and
                                ' tm_resto is added back. Example: totdoc 1000, totomag 0, pagato
                                ' 300, pagato2 0, resto 20, abbuono 0 gives 720. When all three
                                ' are zero, tm_resto is not used.
                                If dblPagato <> 0 Or dblPagato2 <> 0 Or dblAbbuono <> 0 Then objParamCalcScad.dTotfat = ArrDbl(dblTotdoc - dblTotomag - dblPagato - dblPagato2 + NTSCDec(.Item("tm_resto")) - dblAbbuono, 4)
                                ' For types K, L, J and "(" with a nonzero tm_codntra, the summed
                                ' VAT is also removed. For example, 720 with 120 of VAT becomes
                                ' 600. Plain And evaluates every comparison.
                                If (NTSCStr(.Item("tm_tipork")) = "K" Or NTSCStr(.Item("tm_tipork")) = "L" Or NTSCStr(.Item("tm_tipork")) = "J" Or NTSCStr(.Item("tm_tipork")) = "(") And NTSCShort(.Item("tm_codntra")) <> 0 Then objParamCalcScad.dTotfat = ArrDbl(objParamCalcScad.dTotfat - dblTotIvaAuto, 4)
                                ' With a zero total nothing is recomputed or deleted, so the
                                ' document keeps its existing instalments.
                                If objParamCalcScad.dTotfat <> 0 Then
                                    Dim dblSpese As Decimal
                                    dblSpese = ArrDbl(NTSCDec(.Item("tm_speacc")) + NTSCDec(.Item("tm_speinc")) + NTSCDec(.Item("tm_speimb")) + NTSCDec(.Item("tm_bolli")), 4)
                                    ' Clears the currency-value amounts before the call, so only
                                    ' the base amounts drive the computation.
                                    objParamCalcScad.dTotfatval = Nothing
                                    objParamCalcScad.dIvaval = Nothing
                                    objParamCalcScad.dSpeseval = Nothing
                                    objParamCalcScad.dIva = ArrDbl(dblTotIvaAuto, 4)
                                    objParamCalcScad.dSpese = dblSpese

                                    ' Returns the number of instalments produced. Dates, amounts
                                    ' and payment types are then read from strDatsca, dImpsca and
                                    ' nNumRat at index 1 to that count. Messages go to strLog.
                                    Dim nNumRate As Integer = _oCleLbmenu.CalcolaScad(.Item("codditt").ToString(), objParamCalcScad.nCodpaga, objParamCalcScad.strDatrif, objParamCalcScad.dTotfat, objParamCalcScad.dTotfatval, objParamCalcScad.dIva, objParamCalcScad.dIvaval, objParamCalcScad.dSpese, objParamCalcScad.dSpeseval, objParamCalcScad.strDatsca, objParamCalcScad.dImpsca, objParamCalcScad.dImpscaval, nNumRat, strLog, 99, 0)

                                    ' Old instalments are deleted only when at least one new one
                                    ' was computed, so a failed computation leaves the previous
                                    ' schedule in place.
                                    If (nNumRate > 0) Then
                                        ' Cancellazione scadenze pregresse (di quella registrazione)
                                        oCldCofe.CancellaScadenza(
                                                                 NTSCStr(.Item("codditt")),
                                                                 NTSCStr(.Item("tm_tipork")),
                                                                 NTSCInt(.Item("tm_anno")),
                                                                 NTSCStr(.Item("tm_serie")),
                                                                 NTSCInt(.Item("tm_numdoc")), cnCon, strChiave)

                                        For nRat = 1 To nNumRate
                                            If Not oCldCofe.InserisciScadenza(
                                                                          NTSCStr(.Item("codditt")),
                                                                          NTSCStr(.Item("tm_tipork")),
                                                                          NTSCInt(.Item("tm_anno")),
                                                                          NTSCStr(.Item("tm_serie")),
                                                                          NTSCInt(.Item("tm_numdoc")),
                                                                          nRat,
                                                                          NTSCDate(objParamCalcScad.strDatsca(nRat)),
                                                                          objParamCalcScad.dImpsca(nRat),
                                                                          nSegno,
                                                                          nNumRat(nRat),
                                                                          NTSCInt(.Item("tm_codpaga")),
                                                                          cnCon,
                                                                          strChiave) Then
                                                ' The first failed insert stops this document.
                                                ' Instalments already inserted stay, and processing
                                                ' moves on to the next row.
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next       ' For indx = 0 To dtRorw.Length - 1
            End If
            ' True is returned even when some inserts in the loop stopped early. Only an exception
            ' gives False.
            Return True

        Catch Exc As Exception
            ' The message is appended to whatever strLog already holds, with no separator.
            strLog &= Exc.Message
            Return False

        Finally
            ' Closes only an open connection that this method opened.
            If (cnCon IsNot Nothing AndAlso cnCon.State = ConnectionState.Open) Then
                If (bCanc = True) Then
                    cnCon.Close()
                End If
            End If
        End Try

    End Function
#End Region

    Public Overridable Function CheckTabellaBolli(ByRef isPresente As Boolean) As Boolean
        ' Forwards to the data layer, which sets isPresente.
        Return oCldCofe.CheckTabellaBolli(isPresente)
    End Function

    Public Overridable Function GetStatiInvioProvider(ByVal provider As EnumProviderInvio, ByRef dttStati As DataTable) As Boolean
        Return oCldCofe.GetStatiInvioProvider(provider.ToString(), dttStati)
    End Function

    Public Overridable Function GetDsRecConsToChek(ByVal anno As Integer, ByVal tipork As String, ByVal daSerie As String, ByVal aSerie As String, ByVal daNumero As Integer, ByVal aNumero As Integer, ByVal daConto As Integer, ByVal aConto As Integer, ByVal daData As Date, ByVal aData As Date, ByVal statoDoc As String, ByVal statoDocEasy As String, ByVal statoPec As String, ByVal filterQuery As String, ByVal codTipologiaCliente As String, ByRef ds As DataSet) As Boolean
        Try
            ' Drops any previous TESTA table so LoadDati rebuilds it instead of adding to stale
            ' rows. A Nothing dataset skips this step.
            If (Not ds Is Nothing AndAlso ds.Tables.Contains(TESTA)) Then ds.Tables.Remove(TESTA)
            If (LoadDati(anno, tipork, daSerie, aSerie, daNumero, aNumero, daConto, aConto, daData, aData, statoDoc, statoDocEasy, statoPec, filterQuery, codTipologiaCliente, ds) = False) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ' GestErrorCallThrow chooses between rethrowing as NTSException and raising a remote
            ' event. On the event path the method falls through to Return False.
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return False
    End Function

    Public Overridable Function UpdTabCheckConsolle(ByVal strChekType As String, ByRef dtFeConsolle As DataTable, ByVal anno As Integer, ByVal TipoDoc As String, ByVal daSerie As String, ByVal aSerie As String, ByVal daNumero As Integer, ByVal aNumero As Integer, ByVal daConto As Integer, ByVal aConto As Integer, ByVal daData As Date, ByVal aData As Date, ByVal Stato As String, ByVal StatoDocEasy As String, ByVal TipoCli As String, ByRef instid As Integer, ByRef dsCheckFe As DataSet, ByRef strErrCheckFe As String) As Boolean
        Try
            ' Adds the current company (strDittaCorrente) and the COGE module flag from this
            ' object's state to the caller's filters. instid, dsCheckFe and strErrCheckFe are
            ' passed on to be filled.
            If oCldCofe.UpdTabCheckConsolle(strChekType, dtFeConsolle, strDittaCorrente, anno, TipoDoc, daSerie, aSerie, daNumero, aNumero, daConto, aConto, daData, aData, Stato, StatoDocEasy, TipoCli, bModuloCOGEAttivo, instid, dsCheckFe, strErrCheckFe) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If (CLN__STD.GestErrorCallThrow()) Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return False
    End Function

    Public Overridable Function CancellaCheckFe(ByVal instid As Integer) As Boolean
        ' Forwards the instid that UpdTabCheckConsolle returned, to remove that check run.
        Return oCldCofe.CancellaCheckFe(instid)
    End Function

    Public Overridable Function GetParamFE(ByVal strDitta As String, ByVal intAnno As Int32, ByVal strCodice As String, ByRef strValore As String, ByRef strDescrizione As String, ByRef strGruppo As String) As Boolean
        ' Returns the value, description and group of one e-invoicing parameter for company, year
        ' and code through the ByRef arguments.
        Return oCldCofe.GetParamFE(strDitta, intAnno, strCodice, strValore, strDescrizione, strGruppo)
    End Function

End Class
