' Provides the data-access queries behind document handling: accounting entries, RDA, barcode
' labels, leads, orders, warehouse documents, CRM offers and electronic invoices. Each method
' builds a SQL string from the company code (codditt) and the document keys, then runs it through
' the inherited OpenRecordset or Execute against DBTIPO.DBAZI. The result is either returned as a
' DataTable or unpacked from the first row into ByRef outputs. Methods reset their ByRef outputs
' before querying, so a caller gets a defined value when no row matches. Errors are normally
' wrapped by GestError into an NTSException, but the two link-updating methods report failure
' through their return value instead.
Imports SytaVan.StandardConversions
Imports System.Data.Common
Imports SytaVan.CLE__APP
Imports System.Data

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

#Region "Contabilizzazione"
    ''' <summary>
    ''' Returns one row per warehouse document (tm_tipork, tm_anno, tm_serie, tm_numdoc) that was
    ''' posted into the given prima nota registration, so one entry can yield several documents; an
    ''' empty table means none was found.
    ''' </summary>
    Public Overridable Function Contablilizzazione_GetListaFatture(ByVal codditt As String, ByVal datReg As DateTime, ByVal numReg As Integer) As DataTable
        Dim nomeFunzione As String = ""
        Try
            nomeFunzione = ""

            ' The join matches testmag's posting date/number (tm_datregef, tm_numregef) to
            ' prinot's pn_datreg/pn_numreg within the same company; DISTINCT folds the many prinot
            ' lines of one registration into a single row per document.
            Dim sSQL As String = "SELECT DISTINCT T.tm_tipork, T.tm_anno, T.tm_serie, T.tm_numdoc " _
                            & "FROM prinot P " _
                            & "JOIN testmag T " _
                            & "ON T.codditt = P.codditt AND T.tm_datregef = P.pn_datreg AND T.tm_numregef = P.pn_numreg " _
                            & "WHERE P.codditt=" + CStrSQL(codditt) _
                            & " AND P.pn_datreg=" + CDataSQL(datReg) _
                            & " AND P.pn_numreg=" & numReg

            Return Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            ' Any failure, including a connection or SQL error, reaches the caller only as an
            ' NTSException built by GestError.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function

    ''' <summary>
    ''' Reads causal, protocol series and VAT register type/number of a registration; DISTINCT
    ''' collapses values repeated on every line, so normally one row comes back, but more if the
    ''' lines disagree.
    ''' </summary>
    Public Overridable Function PrimaNota_InfoPrimaNota(ByVal codditt As String, ByVal datReg As DateTime, ByVal numReg As Integer) As DataTable
        Dim nomeFunzione As String = ""
        Try
            Dim sSQL As String = "SELECT DISTINCT pn_causale, pn_alfpro, pn_tregiva, pn_nregiva FROM prinot WHERE codditt=" + CStrSQL(codditt) _
                   + " AND pn_datreg=" + CDataSQL(datReg) _
                   + " AND pn_numreg=" & numReg

            Return Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function
#End Region

#Region "RDA"
    ''' <summary>
    ''' The answer is delivered in bEsistente; the return value is True whenever the query succeeds,
    ''' since every failure is rethrown rather than returned as False.
    ''' </summary>
    Public Overridable Function RDA_Esistenza(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef bEsistente As Boolean) As Boolean
        Dim sSQL As String = ""
        Try
            bEsistente = False

            sSQL = "SELECT COUNT(*) FROM testrda WHERE codditt=" & CStrSQL(codditt) _
                 & " AND td_tipork=" & CStrSQL(tipork) & " AND td_anno=" & anno _
                 & " AND td_serie=" & CStrSQL(serie) & " AND td_numrda=" & numero

            ' COUNT(*) always yields exactly one row, so Rows(0)(0) can be read without checking
            ' Rows.Count.
            If NTSCInt(Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows(0)(0)) > 0 Then
                bEsistente = True
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region "Barcode"
    ''' <summary>
    ''' Produces "Articolo: " followed by the untrimmed ar_descr; when the article code is not found
    ''' strInfoBarcode stays empty and the method still returns True.
    ''' </summary>
    Public Overridable Function Articoli_GetInfoPerBarcode(ByVal codditt As String, ByVal codArticolo As String, ByRef strInfoBarcode As String) As Boolean
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing
        Try
            strInfoBarcode = ""

            sSQL = "SELECT ar_descr FROM artico WHERE codditt=" & CStrSQL(codditt) _
                 & " AND ar_codart=" & CStrSQL(codArticolo)

            dt = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                strInfoBarcode = "Articolo: " & NTSCStr(dt.Rows(0)("ar_descr"))
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Builds the label "Reg. num. N del dd/MM/yyyy" plus the protocol list; with bLeggiDatiDaDb
    ''' the protocol arguments passed in are discarded and reloaded from moviva.
    ''' </summary>
    Public Overridable Function PrimaNota_GetInfoPerBarcode(ByVal bLeggiDatiDaDb As Boolean, ByVal codditt As String, ByVal numero As Integer, ByVal data As DateTime, _
                                                            ByVal prot1 As Integer, ByVal serieProt1 As String, ByVal prot2 As Integer, ByVal serieProt2 As String, _
                                                            ByRef strInfoBarcode As String) As Boolean
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing
        Dim strProtocolli As String = ""
        Try
            strInfoBarcode = ""

            If bLeggiDatiDaDb Then
                ' Resetting first means a registration with no moviva rows prints no protocols,
                ' instead of keeping the caller's values.
                prot1 = 0
                serieProt1 = ""
                prot2 = 0
                serieProt2 = ""

                sSQL = "SELECT DISTINCT mi_numpro, mi_alfpro FROM moviva WHERE codditt=" & CStrSQL(codditt) _
                     & " AND mi_datreg=" & CDataSQL(data) _
                     & " AND mi_numreg=" & numero

                dt = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                ' Only the first two distinct protocols are used and any further rows are ignored;
                ' with no ORDER BY, which one becomes prot1 depends on the order the database
                ' returns.
                If dt.Rows.Count >= 2 Then
                    prot1 = NTSCInt(dt.Rows(0)("mi_numpro"))
                    serieProt1 = NTSCStr(dt.Rows(0)("mi_alfpro")).Trim
                    prot2 = NTSCInt(dt.Rows(1)("mi_numpro"))
                    serieProt2 = NTSCStr(dt.Rows(1)("mi_alfpro")).Trim
                ElseIf dt.Rows.Count = 1 Then
                    prot1 = NTSCInt(dt.Rows(0)("mi_numpro"))
                    serieProt1 = NTSCStr(dt.Rows(0)("mi_alfpro")).Trim
                End If
            End If

            If prot1 <> 0 Then
                ' The " - " separator is added only when something is already in the list, and the
                ' series follows a "/" only when not blank. Example: prot1=15 with "A" and
                ' prot2=16 with blank series gives "15/A - 16".
                strProtocolli = strProtocolli & NTSCStr(IIf(strProtocolli = "", "", " - ")) & prot1 & NTSCStr(IIf(serieProt1.Trim = "", "", "/" & serieProt1))
            End If

            ' A zero protocol is skipped, so prot1=0 and prot2=16 gives just "16" with no leading
            ' separator.
            If prot2 <> 0 Then
                strProtocolli = strProtocolli & NTSCStr(IIf(strProtocolli = "", "", " - ")) & prot2 & NTSCStr(IIf(serieProt2.Trim = "", "", "/" & serieProt2))
            End If

            strInfoBarcode = "Reg. num. " & numero & " del " & Format(data, "dd/MM/yyyy")
            ' With no protocol the label ends after the date, e.g. "Reg. num. 7 del " followed by
            ' the formatted date only.
            If strProtocolli.Trim <> "" Then
                strInfoBarcode = strInfoBarcode & " prot. " & strProtocolli
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region "Lead"
    ''' <summary>
    ''' Returns the account (le_conto) linked to the lead in codCliForn; it stays 0 when the lead
    ''' row does not exist.
    ''' </summary>
    Public Overridable Function Lead_GetClienteAssociato(ByVal codditt As String, ByVal codLead As Integer, ByRef codCliForn As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing
        Try
            codCliForn = 0

            sSQL = "SELECT le_conto FROM leads WHERE codditt=" & CStrSQL(codditt) _
                 & " AND le_codlead=" & codLead

            dt = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                codCliForn = NTSCInt(dt.Rows(0)("le_conto"))
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Collects the keys of every offer whose td_codlead is this lead; dtOfferte is cleared first
    ''' so an exception leaves the caller holding Nothing rather than an older table.
    ''' </summary>
    Public Overridable Function Lead_GetOfferteAssociate(ByVal codditt As String, ByVal codLead As Integer, ByRef dtOfferte As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            dtOfferte = Nothing

            sSQL = "SELECT codditt, td_tipork, td_anno, td_serie, td_numord, td_vers FROM testoff WHERE codditt=" & CStrSQL(codditt) _
                 & " AND td_codlead=" & codLead

            dtOfferte = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as the offers lookup, returning the opportunity codes whose op_codlead is this
    ''' lead.
    ''' </summary>
    Public Overridable Function Lead_GetOpportunitaAssociate(ByVal codditt As String, ByVal codLead As Integer, ByRef dtOpportunita As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            dtOpportunita = Nothing

            sSQL = "SELECT codditt, op_codoppo FROM opportun WHERE codditt=" & CStrSQL(codditt) _
                 & " AND op_codlead=" & codLead

            dtOpportunita = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region "Ordini"
    ''' <summary>
    ''' Returns all order rows from movord for the key company/type/year/series/number; pairs with
    ''' Ordini_GetTesta, which reads the header from testord with the same key.
    ''' </summary>
    Public Overridable Function Ordini_GetRighe(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numord As Integer) As DataTable
        Dim nomeFunzione As String = ""
        Try
            Dim sSQL As String = "SELECT * FROM movord WHERE codditt=" + CStrSQL(codditt) _
                    & " AND mo_anno=" & anno & " AND mo_tipork=" + CStrSQL(tipork) _
                    & " AND mo_serie=" + CStrSQL(serie) & " AND mo_numord=" & numord

            Return Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function

    ''' <summary>
    ''' Header of the order; an empty table means the key does not exist.
    ''' </summary>
    Public Overridable Function Ordini_GetTesta(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numord As Integer) As DataTable
        Dim nomeFunzione As String = ""
        Try
            Dim sSQL As String = "SELECT * FROM testord WHERE codditt=" + CStrSQL(codditt) _
                               & " AND td_anno=" & anno & " AND td_tipork=" + CStrSQL(tipork) _
                               & " AND td_serie=" + CStrSQL(serie) & " AND td_numord=" & numord

            Return Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function
#End Region

#Region "Documenti di magazzino"
    ''' <summary>
    ''' Header of the warehouse document from testmag; DocMag_GetRighe reads its rows from movmag
    ''' with the same five-part key.
    ''' </summary>
    Public Overridable Function DocMag_GetTesta(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer) As DataTable
        Dim nomeFunzione As String = ""
        Try
            Dim sSQL As String = "SELECT * FROM testmag WHERE codditt=" + CStrSQL(codditt) _
                               & " AND tm_anno=" & anno & " AND tm_tipork=" + CStrSQL(tipork) _
                               & " AND tm_serie=" + CStrSQL(serie) & " AND tm_numdoc=" & numdoc

            Return Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function

    ''' <summary>
    ''' Tells whether a warehouse document is linked to a received electronic invoice, by matching
    ''' the ie_*DocMag columns that DocMag_LegameConFatturaElettrPassiva writes. Only the first
    ''' matching row fills nomeFattElettr and idSdi; idSdi is not reset, so with no match it keeps
    ''' the caller's value.
    ''' </summary>
    Public Overridable Function DocMag_IsLegataConFattElettrPassiva(ByVal codditt As String, ByVal anno As Integer, ByVal tipork As String, _
                                                        ByVal serie As String, ByVal numDoc As Integer, ByRef bLegata As Boolean, _
                                                        ByRef nomeFattElettr As String, ByRef idSdi As String) As Boolean
        Dim nomeFunzione As String = ""
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing

        Try
            bLegata = False
            nomeFattElettr = ""

            sSQL = "SELECT ie_nome_fattura, ie_id_sdi, ie_dataScarico " _
                 & "FROM HHNTSPJ_FEPA_Fatture " _
                   & "   Where codditt = " & CStrSQL(codditt) _
                   & "   And ie_numDocDocMag = " & numDoc _
                   & "   And ie_serieDocMag = " & CStrSQL(serie) _
                   & "   And ie_tiporkDocMag = " & CStrSQL(tipork) _
                   & "   And ie_annoDocMag = " & anno

            dt = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                bLegata = True
                nomeFattElettr = NTSCStr(dt.Rows(0)("ie_nome_fattura"))
                idSdi = NTSCStr(dt.Rows(0)("ie_id_sdi"))
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function

    ''' <summary>
    ''' With bSalvataggio True it stores the document key on the invoice row identified by name and
    ''' SDI id; with False it blanks the key ('' and 0), so DocMag_IsLegataConFattElettrPassiva no
    ''' longer finds the link. The rows are selected without a codditt filter.
    ''' </summary>
    Public Overridable Function DocMag_LegameConFatturaElettrPassiva(ByVal bSalvataggio As Boolean, ByVal tipork As String, ByVal anno As Short, _
                                                         ByVal serie As String, ByVal numDoc As Integer, _
                                                         ByVal nomeFatturaElettr As String, ByVal idSdi As String, _
                                                         ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try
            If bSalvataggio Then
                strSQL = "UPDATE HHNTSPJ_FEPA_Fatture" & _
                    " SET ie_tiporkDocMag = " & CStrSQL(tipork) & _
                    ", ie_annoDocMag = " & CInt(anno) & _
                    ", ie_serieDocMag = " & CStrSQL(serie) & _
                    ", ie_numDocDocMag = " & numDoc & _
                    " WHERE ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) & " and ie_id_sdi = " & CStrSQL(idSdi)

                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Else
                strSQL = "UPDATE HHNTSPJ_FEPA_Fatture" & _
                 " SET ie_tiporkDocMag = ''" & _
                 ", ie_annoDocMag = 0" & _
                 ", ie_serieDocMag = ''" & _
                 ", ie_numDocDocMag = 0" & _
                 " WHERE ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) & " and ie_id_sdi = " & CStrSQL(idSdi)

                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            Return True
        Catch ex As Exception
            ' Unlike the other methods the error is not rethrown: its text goes to strErrore and
            ' the function ends without Return, so it returns False, the Boolean default.
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Copies the prima nota registration date and number onto every e-invoice row linked to the
    ''' document. Returns True even when no row is linked, because an UPDATE touching zero rows is
    ''' not an error.
    ''' </summary>
    Public Overridable Function DocMag_SetLegameRegPrimaNota(ByVal codditt As String, _
                                                              ByVal tipork As String, _
                                                              ByVal anno As Integer, _
                                                              ByVal serie As String, _
                                                              ByVal numDoc As Integer, _
                                                              ByVal numReg As Integer, _
                                                              ByVal dataReg As DateTime) As Boolean

        Try
            Dim strSQL As String = ""

            Try

                strSQL = "UPDATE HHNTSPJ_FEPA_Fatture" &
                         " SET ie_datreg = " & CDataSQL(dataReg) & ", ie_numreg = " & numReg &
                         "   Where codditt = " & CStrSQL(codditt) &
                         "   And ie_numDocDocMag = " & numDoc &
                         "   And ie_serieDocMag = " & CStrSQL(serie) &
                         "   And ie_tiporkDocMag = " & CStrSQL(tipork) &
                         "   And ie_annoDocMag = " & anno

                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                Return True
            Catch ex As Exception
                ' The inner handler still passes the exception through GestError, then the outer
                ' handler turns the resulting NTSException into a plain False, so callers only
                ' ever see True or False.
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End Try
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overridable Function DocMag_GetRighe(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer) As DataTable
        Dim nomeFunzione As String = ""
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT * FROM movmag WHERE codditt=" + CStrSQL(codditt) _
                  & " AND mm_anno=" & anno & " AND mm_tipork=" + CStrSQL(tipork) _
                  & " AND mm_serie=" + CStrSQL(serie) & " AND mm_numdoc=" & numdoc

            Return Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function

#End Region

#Region "CRM - Offerte"
    ''' <summary>
    ''' Offer rows from movoff; offers use a version number, and the offer number is stored in the
    ''' mo_numord column.
    ''' </summary>
    Public Overridable Function CRM_Offerte_GetRighe(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numoff As Integer, ByVal versione As Integer) As DataTable
        Dim nomeFunzione As String = ""
        Try
            Dim sSQL As String = "SELECT * FROM movoff WHERE codditt=" + CStrSQL(codditt) _
                    & " AND mo_anno=" & anno & " AND mo_tipork=" + CStrSQL(tipork) _
                    & " AND mo_serie=" + CStrSQL(serie) & " AND mo_numord=" & numoff _
                    & " AND mo_vers=" & versione

            Return Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function

    ''' <summary>
    ''' Offer header from testoff keyed by the same six values, version included.
    ''' </summary>
    Public Overridable Function CRM_Offerte_GetTesta(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numoff As Integer, ByVal versione As Integer) As DataTable
        Dim nomeFunzione As String = ""
        Try
            Dim sSQL As String = "SELECT * FROM testoff WHERE codditt=" + CStrSQL(codditt) _
                               & " AND td_anno=" & anno & " AND td_tipork=" + CStrSQL(tipork) _
                               & " AND td_serie=" + CStrSQL(serie) & " AND td_numord=" & numoff _
                               & " AND td_vers=" & versione

            Return Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows of the new offer version whose mo_riga has no counterpart in the old
    ''' version. Example: old rows 1,2,3 and new rows 1,2,4 give only row 4.
    ''' </summary>
    Public Overridable Function CRM_Offerte_RigheInNuovoENonInVecchio(ByVal codditt As String, ByVal tipork As String, _
                                     ByVal anno As Integer, ByVal serie As String, ByVal numOffOld As Integer, ByVal versioneOld As Integer, _
                                     ByVal numOffNew As Integer, ByVal versioneNew As Integer, _
                                     ByRef dtDifferenze As DataTable) As Boolean
        Dim nomeFunzione As String = ""
        Try
            ' The old-version number and version sit in the ON clause of the RIGHT JOIN, so
            ' unmatched new rows survive with O.mo_riga NULL; moving them into WHERE would discard
            ' exactly the rows being looked for.
            Dim sSQL As String = "SELECT DISTINCT N.codditt, N.mo_tipork, N.mo_anno, N.mo_serie, N.mo_numord, N.mo_vers, N.mo_riga FROM movoff O RIGHT JOIN movoff N ON O.codditt=N.codditt AND O.mo_tipork=N.mo_tipork AND O.mo_anno=N.mo_anno AND O.mo_serie=N.mo_serie AND O.mo_riga=N.mo_riga AND O.mo_numord=" & numOffOld & " AND O.mo_vers=" & versioneOld & "WHERE N.codditt=" & CStrSQL(codditt) & " AND N.mo_anno=" & anno & " AND N.mo_tipork=" & CStrSQL(tipork) & " AND N.mo_serie=" & CStrSQL(serie) & " AND N.mo_numord=" & numOffNew & " AND N.mo_vers=" & versioneNew & " AND O.mo_riga IS NULL"
            dtDifferenze = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function

    ''' <summary>
    ''' Full opportunity record from opportun; empty table when the code does not exist for the
    ''' company.
    ''' </summary>
    Public Overridable Function CRM_Opportunita(ByVal codditt As String, ByVal codOpportunita As Integer) As DataTable
        Dim nomeFunzione As String = ""
        Try
            Dim sSQL As String = "SELECT * FROM opportun WHERE codditt=" + CStrSQL(codditt) _
                               & " AND op_codoppo=" & codOpportunita

            Return Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function
#End Region

#Region "Fatture elettroniche"

    ''' <summary>
    ''' Reads the console id of the document's electronic invoice from HHNTSPJ_FE_TestMag; 0 comes
    ''' back both when the document has no entry and when the table itself is missing.
    ''' </summary>
    Public Overridable Function FattElettr_GetIdConsoleBusinessFile(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numDoc As Integer, ByRef idBusinessFile As Integer) As Boolean
        Dim nomeFunzione As String = ""
        Dim sSQL As String = ""
        Dim dt As DataTable = Nothing
        Try
            idBusinessFile = 0   ' Assegno 0, cioè consolle vuota, di default in modo da non avere problemi nei programmi di conversione

            Try
                ' WHERE 1=0 returns no data but still fails if the table does not exist, so it
                ' serves purely as a presence probe before the real query.
                sSQL = "SELECT COUNT(*) FROM HHNTSPJ_FE_TestMag WHERE 1=0"
                dt = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Catch ex As Exception
                Return True ' Se la tabella non è presente non ci sono fatture elettroniche, per cui esce in modo da non avere problemi nei programmi di conversione
            End Try

            sSQL = "SELECT hh_id_businessfile FROM HHNTSPJ_FE_TestMag " _
                 & "WHERE codditt=" & CStrSQL(codditt) _
                 & " AND hh_anno=" & anno & " AND hh_tipork=" & CStrSQL(tipork) _
                 & " AND hh_serie=" & CStrSQL(serie) & " AND hh_numdoc=" & numDoc

            dt = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                ' Only the first matching row is read; a document is expected to appear at most
                ' once in the console table.
                idBusinessFile = NTSCInt(dt.Rows(0).Item("hh_id_businessfile"))
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function

    ''' <summary>
    ''' Reports in isExist whether the document has an entry in HHNTSPJ_FE_TestMag, using the same
    ''' table-presence probe as FattElettr_GetIdConsoleBusinessFile; a missing table yields False
    ''' with success.
    ''' </summary>
    Public Overridable Function FattElettr_IsExistInConsole(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numDoc As Integer, ByRef isExist As Boolean) As Boolean
        Dim nomeFunzione As String = ""
        Dim sSQL As String = ""
        Try
            isExist = False

            Try
                sSQL = "SELECT COUNT(*) FROM HHNTSPJ_FE_TestMag WHERE 1=0"
                Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            Catch ex As Exception
                Return True ' Se la tabella non è presente non ci sono fatture elettroniche, per cui esce in modo da non avere problemi nei programmi di conversione
            End Try

            sSQL = "SELECT hh_Id_DatiGenerali FROM HHNTSPJ_FE_TestMag " _
                 & "WHERE codditt=" + CStrSQL(codditt) _
                 & " AND hh_anno=" & anno & " AND hh_tipork=" + CStrSQL(tipork) _
                 & " AND hh_serie=" + CStrSQL(serie) & " AND hh_numdoc=" & numDoc

            ' The selected hh_Id_DatiGenerali value is never read; only the presence of a row
            ' matters.
            Dim dt As DataTable = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                isExist = True
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, nomeFunzione, False))
        End Try
    End Function
#End Region

End Class
