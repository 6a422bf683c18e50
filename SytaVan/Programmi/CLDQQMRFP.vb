''' <summary>
''' Reads and writes registration models: a header table plus three child grids of suppliers, VAT
''' rows and counterpart accounts, each row scoped by the company code in codditt. The Apri methods
''' build SELECTs whose left joins add description columns with an xx_ alias, and load the result
''' into the caller's DataSet through OpenRecordset. The Salva methods walk a DataTable's row states
''' and issue INSERT, UPDATE and DELETE statements keyed on codditt and the model code, plus the row
''' number for the child grids. The remaining methods delete or copy a model's grids, compute a
''' progressive number, and run existence or conflict checks; every failure is rethrown as an
''' NTSException built by GestError with the SQL text.
''' </summary>
Public Class CLDQQMRFP

    Inherits CLD__BASE

    ''' <summary>
    ''' Loads every model of the company from the table named in pNomeTab. Left joins add the causal
    ''' description as xx_causale and the document type description as xx_tipork, so a model whose
    ''' causal or type has no match is still returned with those columns null. Returns True only
    ''' when at least one model was loaded.
    ''' </summary>
    Public Overridable Function ApriModelli(ByVal strDitta As String, ByRef dsOut As DataSet, ByVal pNomeTab As String) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "  select m.*,c.tb_descauc as xx_causale,d.descrizione as xx_tipork " & _
                     " from " & pNomeTab & "  m" & _
                     "   left join tabcauc c On m.tb_causale=c.tb_codcauc " & _
                     " left join HHNTSPJ_FE_Map_D_TipiDocumento d on m.tb_tipodocumento=d.tipodocumento " & _
                     " WHERE m.codditt = " & CStrSQL(strDitta)

            Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, pNomeTab, dsOut)

            ' The table is looked up under pNomeTab, the same name handed to OpenRecordset above,
            ' so both must stay in step.
            If dsOut.Tables(pNomeTab).Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try


    End Function
    ''' <summary>
    ''' Loads the supplier rows of one model together with the account description as xx_conto.
    ''' Because the conditions on f.an_tipo and on the join sit in the WHERE clause, a supplier row
    ''' whose account has no anagra row, or an account whose an_tipo is not 'F', is left out even
    ''' though the join is written as left. Always returns True, even when no rows come back.
    ''' </summary>
    Public Overridable Function ApriFornitori(ByVal strDitta As String, ByRef dsOut As DataSet, ByVal pNomeTab As String, ByVal pCodModello As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT mf.*,an_descr1 xx_conto " & _
                     "FROM HHNTSPJ_FEPA_ModelliFornitori mf " & _
                     " left join anagra f on f.an_conto=mf_codconto and mf.codditt=f.codditt " & _
                     " WHERE mf_codmodello=" & pCodModello & " and f.an_tipo='F' and mf.codditt = " & CStrSQL(strDitta)

            ' Any existing table with the name pNomeTab is dropped from the DataSet first, so that
            ' the load starts from an empty grid instead of merging with earlier rows.
            If dsOut.Tables.Contains(pNomeTab) Then dsOut.Tables.Remove(pNomeTab)

            ' The rows are loaded under the fixed name HHNTSPJ_FEPA_ModelliFornitori, not under
            ' pNomeTab.
            Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "HHNTSPJ_FEPA_ModelliFornitori", dsOut)
            Return True

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try


    End Function
    ''' <summary>
    ''' Loads the counterpart rows of one model. Five left joins add descriptions: account
    ''' (xx_descontrop), the two cost classifications from TABCENA and TABCFam (xx_descena,
    ''' xx_descfam), the job from commess (xx_commessa) and the analytic account from anagca
    ''' (xx_contoana). Every join also matches on codditt, so descriptions come from the same
    ''' company. Returns True whatever the row count.
    ''' </summary>
    Public Overridable Function ApriContropartite(ByVal strDitta As String, ByRef dsOut As DataSet, ByVal pNomeTab As String, ByVal pCodModello As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT c.*,an_descr1  xx_descontrop,tb_descena xx_descena,tb_descfam xx_descfam," & _
                     "co_descr1 xx_commessa,ac_descr1 as xx_contoana " & _
                     " FROM HHNTSPJ_FEPA_MODELLI_CONTROP  c" & _
                     " left join anagra f On f.an_conto=mc_codcontocontr And c.codditt=f.codditt " & _
                     " left join TABCENA T On t.codditt=c.codditt And c.mc_codcena=t.tb_codcena " & _
                     " left join TABCFam a On a.codditt=c.codditt And c.mc_codcfam=a.tb_codcfam " & _
                     " left join commess s on s.codditt=c.codditt and s.co_comme=c.mc_commessa " & _
                     " left join anagca ON c.codditt = anagca.codditt AND ac_conto = c.mc_contoana " & _
                     " WHERE mc_codmodello=" & pCodModello & " AND c.codditt = " & CStrSQL(strDitta)

            ' Any previous grid with this name is removed, so a reload does not stack rows on top
            ' of the old ones.
            If dsOut.Tables.Contains(pNomeTab) Then dsOut.Tables.Remove(pNomeTab)

            Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "HHNTSPJ_FEPA_MODELLI_CONTROP", dsOut)
            Return True

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try


    End Function

    ''' <summary>
    ''' Loads the VAT rows of one model with the VAT code description as xx_desciva and the nature
    ''' description as xx_natura. Neither joined table is matched on codditt; only the model rows
    ''' are filtered by company. Returns True whatever the row count.
    ''' </summary>
    Public Overridable Function ApriIva(ByVal strDitta As String, ByRef dsOut As DataSet, ByVal pNomeTab As String, ByVal pCodModello As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT i.*,tb_desciva xx_desciva," & _
                     "n.Descrizione xx_natura " & _
                     " FROM HHNTSPJ_FEPA_MODELLI_IVA i" & _
                     "  left join tabciva c on c.tb_codciva =i.mi_codiva " & _
                     "  left join HHNTSPJ_FE_Map_D_Natura n on n.natura =i.mi_natura " & _
                     " WHERE mi_codmodello=" & pCodModello & " AND i.codditt = " & CStrSQL(strDitta)

            If dsOut.Tables.Contains(pNomeTab) Then dsOut.Tables.Remove(pNomeTab)

            Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "HHNTSPJ_FEPA_MODELLI_IVA", dsOut)
            Return True

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try


    End Function

    ''' <summary>
    ''' Loads all rows of the company from the table named in pNomeTab, with no joins and no model
    ''' filter. Unlike the grid loaders, it does not remove an existing table of that name before
    ''' loading.
    ''' </summary>
    Public Overridable Function ApriTabella(ByVal strDitta As String, ByRef dsOut As DataSet, ByVal pNomeTab As String, ByVal pCodModello As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT hh.* FROM " & _
                     pNomeTab & " hh WHERE codditt = " & CStrSQL(strDitta)

            Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, pNomeTab, dsOut)
            Return True

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try


    End Function


    ''' <summary>
    ''' Fills dttTemp with the nature rows whose code equals pCodNatura. The lookup is not filtered
    ''' by company, and the method returns True even when no row matches, so callers must check
    ''' dttTemp.Rows.Count themselves.
    ''' </summary>
    Public Overridable Function GetNatura(ByVal strDitta As String, ByRef dttTemp As System.Data.DataTable, ByVal pCodNatura As String) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM HHNTSPJ_FE_Map_D_Natura " & _
                     " WHERE natura=" & CStrSQL(pCodNatura)

            dttTemp = Me.OpenRecordset(strSQL)

            Return True

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Fills pdttTemp with the document type rows matching pTipoDoc and returns True only when at
    ''' least one row was found; the table is filled in both cases.
    ''' </summary>
    Public Overridable Function GetTipodocumento(ByVal strDitta As String, ByVal pTipoDoc As String, ByRef pdttTemp As System.Data.DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM HHNTSPJ_FE_Map_D_TipiDocumento " & _
                     " WHERE TipoDocumento=" & CStrSQL(pTipoDoc)

            pdttTemp = Me.OpenRecordset(strSQL)

            If pdttTemp.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Writes the pending changes of a model header table back to pNomeTab in three passes: added
    ''' rows become INSERTs, modified rows UPDATEs and deleted rows DELETEs. Select with an empty
    ''' filter and sort picks rows by DataViewRowState alone. Row states are not reset here, so a
    ''' second call on the same table would send the same statements again.
    ''' </summary>
    Public Overridable Function SalvaModello(ByVal dttModello As DataTable, ByVal pNomeTab As String) As Boolean

        Dim strSQL As String = ""

        Dim dr() As DataRow
        Dim dttTemp As New DataTable
        Dim i As Integer = 0

        Try

            ' INSERT
            dr = dttModello.Select("", "", DataViewRowState.Added)
            For i = 0 To dr.Length - 1
                ' The tb_ prefix passed to the query builders matches the column prefix of the
                ' header table, just as mi_, mf_ and mc_ do for the three grids below.
                strSQL = "INSERT INTO " & pNomeTab & " " & Me.GetQueryInsertField(dttModello, "tb_") & _
                    " VALUES " & Me.GetQueryInsertValue(dttModello, dr(i), "tb_")
                Me.Execute(strSQL)
            Next

            ' UPDATE
            dr = dttModello.Select("", "", DataViewRowState.ModifiedCurrent)
            For i = 0 To dr.Length - 1
                With dr(i)
                    ' The WHERE clause uses the current values of codditt and tb_codmodello, so it
                    ' reaches the stored row only while those key columns keep the values they
                    ' were loaded with.
                    strSQL = "UPDATE " & pNomeTab & " SET " & Me.GetQueryUpdate(dttModello, dr(i), "tb_") & _
                        " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                        " AND tb_codmodello = " & NTSCInt(.Item("tb_codmodello"))
                    Me.Execute(strSQL)
                End With
            Next

            ' DELETE
            dr = dttModello.Select("", "", DataViewRowState.Deleted)
            For i = 0 To dr.Length - 1
                ' Deleted rows can be read only through DataRowVersion.Original; reading their
                ' current values raises an exception, which is why the key is taken from the
                ' original version here.
                strSQL = "DELETE FROM " & pNomeTab & _
                    " WHERE codditt = " & CStrSQL(dr(i).Item("codditt", DataRowVersion.Original)) & _
                    " AND tb_codmodello = " & NTSCInt(dr(i).Item("tb_codmodello", DataRowVersion.Original))
                Me.Execute(strSQL)
            Next



            Return True

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        Finally
            dttTemp.Clear()
            dttTemp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Saves the VAT grid with the same insert, update and delete passes as SalvaModello. The row
    ''' key is codditt plus mi_codmodello plus mi_riga, so one model can hold several VAT rows
    ''' distinguished by the row number.
    ''' </summary>
    Public Overridable Function SalvaIva(ByVal dttTemp As DataTable, ByVal pNomeTab As String) As Boolean

        Dim strSQL As String = ""
        Dim dr() As DataRow
        Dim dttTemp2 As New DataTable
        Dim i As Integer = 0

        Try

            ' INSERT
            dr = dttTemp.Select("", "", DataViewRowState.Added)
            For i = 0 To dr.Length - 1
                strSQL = "INSERT INTO " & pNomeTab & " " & Me.GetQueryInsertField(dttTemp, "mi_") & _
                    " VALUES " & Me.GetQueryInsertValue(dttTemp, dr(i), "mi_")
                Me.Execute(strSQL)
            Next

            ' UPDATE
            dr = dttTemp.Select("", "", DataViewRowState.ModifiedCurrent)
            For i = 0 To dr.Length - 1
                With dr(i)
                    ' As in the header update, the key is taken from current values, so changing
                    ' mi_riga or mi_codmodello in the grid would make the WHERE clause look for
                    ' the new key rather than the stored one.
                    strSQL = "UPDATE " & pNomeTab & " SET " & Me.GetQueryUpdate(dttTemp, dr(i), "mi_") & _
                        " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                        " AND mi_codmodello = " & NTSCInt(.Item("mi_codmodello")) & _
                        " and mi_riga=" & NTSCInt(.Item("mi_riga"))

                    Me.Execute(strSQL)
                End With
            Next

            ' DELETE
            dr = dttTemp.Select("", "", DataViewRowState.Deleted)
            For i = 0 To dr.Length - 1
                ' The key comes from the Original version because current values of a deleted row
                ' cannot be read.
                strSQL = "DELETE FROM " & pNomeTab & _
                    " WHERE codditt = " & CStrSQL(dr(i).Item("codditt", DataRowVersion.Original)) & _
                    " AND mi_codmodello = " & NTSCInt(dr(i).Item("mi_codmodello", DataRowVersion.Original)) & _
                    " and mi_riga=" & NTSCInt(dr(i).Item("mi_riga", DataRowVersion.Original))


                Me.Execute(strSQL)
            Next

            Return True

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        Finally
            dttTemp2.Clear()
            dttTemp2.Dispose()
        End Try


    End Function

    ''' <summary>
    ''' Saves the supplier grid with the same three passes. Each row is addressed by codditt,
    ''' mf_codmodello and mf_riga.
    ''' </summary>
    Public Overridable Function SalvaFornitori(ByVal dttTemp As DataTable, ByVal pNomeTab As String) As Boolean

        Dim strSQL As String = ""
        Dim dr() As DataRow
        Dim dttTemp2 As New DataTable
        Dim i As Integer = 0

        Try

            ' INSERT
            dr = dttTemp.Select("", "", DataViewRowState.Added)
            For i = 0 To dr.Length - 1
                strSQL = "INSERT INTO " & pNomeTab & " " & Me.GetQueryInsertField(dttTemp, "mf_") & _
                    " VALUES " & Me.GetQueryInsertValue(dttTemp, dr(i), "mf_")
                Me.Execute(strSQL)
            Next

            ' UPDATE
            dr = dttTemp.Select("", "", DataViewRowState.ModifiedCurrent)
            For i = 0 To dr.Length - 1
                With dr(i)
                    strSQL = "UPDATE " & pNomeTab & " SET " & Me.GetQueryUpdate(dttTemp, dr(i), "mf_") & _
                        " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                        " AND mf_codmodello = " & NTSCInt(.Item("mf_codmodello")) & _
                        " and mf_riga=" & NTSCInt(.Item("mf_riga"))

                    Me.Execute(strSQL)
                End With
            Next

            ' DELETE
            dr = dttTemp.Select("", "", DataViewRowState.Deleted)
            ' Deleted supplier rows are located by their original key values.
            For i = 0 To dr.Length - 1
                strSQL = "DELETE FROM " & pNomeTab & _
                    " WHERE codditt = " & CStrSQL(dr(i).Item("codditt", DataRowVersion.Original)) & _
                    " AND mf_codmodello = " & NTSCInt(dr(i).Item("mf_codmodello", DataRowVersion.Original)) & _
                    " and mf_riga=" & NTSCInt(dr(i).Item("mf_riga", DataRowVersion.Original))


                Me.Execute(strSQL)
            Next

            Return True

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        Finally
            dttTemp2.Clear()
            dttTemp2.Dispose()
        End Try


    End Function
    ''' <summary>
    ''' Saves the counterpart grid with the same three passes, addressing each row by codditt,
    ''' mc_codmodello and mc_riga.
    ''' </summary>
    Public Overridable Function SalvaContropartite(ByVal dttTemp As DataTable, ByVal pNomeTab As String) As Boolean

        Dim strSQL As String = ""
        Dim dr() As DataRow
        Dim dttTemp2 As New DataTable
        Dim i As Integer = 0

        Try

            ' INSERT
            dr = dttTemp.Select("", "", DataViewRowState.Added)
            For i = 0 To dr.Length - 1
                strSQL = "INSERT INTO " & pNomeTab & " " & Me.GetQueryInsertField(dttTemp, "mc_") & _
                    " VALUES " & Me.GetQueryInsertValue(dttTemp, dr(i), "mc_")
                Me.Execute(strSQL)
            Next

            ' UPDATE
            dr = dttTemp.Select("", "", DataViewRowState.ModifiedCurrent)
            For i = 0 To dr.Length - 1
                With dr(i)
                    strSQL = "UPDATE " & pNomeTab & " SET " & Me.GetQueryUpdate(dttTemp, dr(i), "mc_") & _
                        " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                        " AND mc_codmodello = " & NTSCInt(.Item("mc_codmodello")) & _
                        " and mc_riga=" & NTSCInt(.Item("mc_riga"))

                    Me.Execute(strSQL)
                End With
            Next

            ' DELETE
            dr = dttTemp.Select("", "", DataViewRowState.Deleted)
            ' Deleted counterpart rows are located through DataRowVersion.Original for the same
            ' reason as in the other save methods.
            For i = 0 To dr.Length - 1
                strSQL = "DELETE FROM " & pNomeTab & _
                    " WHERE codditt = " & CStrSQL(dr(i).Item("codditt", DataRowVersion.Original)) & _
                    " AND mc_codmodello = " & NTSCInt(dr(i).Item("mc_codmodello", DataRowVersion.Original)) & _
                    " and mc_riga=" & NTSCInt(dr(i).Item("mc_riga", DataRowVersion.Original))


                Me.Execute(strSQL)
            Next

            Return True

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        Finally
            dttTemp2.Clear()
            dttTemp2.Dispose()
        End Try


    End Function


    ''' <summary>
    ''' Deletes the supplier, VAT and counterpart rows of one model from the three tables named by
    ''' the caller; the header row is left untouched. The statements run one after another, so if a
    ''' later one fails the earlier deletes have already been sent.
    ''' </summary>
    Public Overridable Function CancellaGriglie(ByVal strDittaCorrente As String, ByVal pCodModello As Integer, _
                                    ByVal strTabFornitori As String, ByVal strTabIva As String, ByVal strTabContropartite As String) As Boolean

        Dim strSQL As String = ""

        Try

            ' strSQL is overwritten before each statement, so the SQL passed to GestError is the
            ' text of the statement that failed.
            strSQL = "DELETE FROM " & strTabFornitori & _
                     " WHERE codditt = " & CStrSQL(strDittaCorrente) & _
                     " AND mf_codmodello = " & NTSCInt(pCodModello)
            Me.Execute(strSQL)

            strSQL = "DELETE FROM " & strTabIva & _
                     " WHERE codditt = " & CStrSQL(strDittaCorrente) & _
                     " AND mi_codmodello = " & NTSCInt(pCodModello)
            Me.Execute(strSQL)


            strSQL = "DELETE FROM " & strTabContropartite & _
                     " WHERE codditt = " & CStrSQL(strDittaCorrente) & _
                     " AND mc_codmodello = " & NTSCInt(pCodModello)
            Me.Execute(strSQL)

            Return True
        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try


    End Function



    ''' <summary>
    ''' Copies a model and its three grids to the code pCodModelloDest with INSERT ... SELECT
    ''' statements that read from the source code pCodModelloOri. The destination code is not
    ''' checked for existing rows here. For example, copying model 5 to 12 yields header 12 and
    ''' child rows 12/1, 12/2 and so on, keeping the original row numbers so the keys of the new
    ''' grids stay unique.
    ''' </summary>
    Public Overridable Function DuplicaModello(ByVal strDittaCorrente As String, ByVal pCodModelloOri As Integer, _
                              ByVal strTabModelli As String, ByVal strTabFornitori As String, _
                              ByVal strTabIva As String, ByVal strTabContropartite As String, ByVal pCodModelloDest As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = " INSERT INTO " & strTabModelli & "  ([codditt] , [tb_codmodello], [tb_descrmodello], [tb_causale], [tb_tipodocumento]   ,[tb_regauto] ,[tb_operat],[tb_ultagg] ,[tb_dtinival]  ,[tb_dtfinval] ,[tb_tipocontrop] ,[tb_nota]) "

            ' Every header column is copied except the model code, which becomes the destination
            ' code, and the audit columns: tb_operat gets the current user's name and tb_ultagg
            ' the database server time from getdate().
            strSQL = strSQL & " SELECT [codditt]," & NTSCInt(pCodModelloDest) & " , [tb_descrmodello], [tb_causale], [tb_tipodocumento]   ,[tb_regauto] ," & CStrSQL(oApp.User.Nome) & " , getdate() ,[tb_dtinival]  ,[tb_dtfinval] ,[tb_tipocontrop] ,[tb_nota] FROM " & strTabModelli & _
                      " WHERE codditt = " & CStrSQL(strDittaCorrente) & _
                      " AND tb_codmodello = " & NTSCInt(pCodModelloOri)
            Me.Execute(strSQL)

            strSQL = " INSERT INTO  " & strTabFornitori & " ([codditt],[mf_codmodello] ,[mf_riga],[mf_codconto] ,[mf_dtinival] ,[mf_dtfinval] ,[mf_default]) "

            ' mf_default is forced to 'N' in the copy, so the new model never starts as the
            ' default for a supplier. This keeps the copy out of the default overlap that
            ' CheckFornitoreDefaultPresente looks for.
            strSQL = strSQL & " SELECT [codditt]," & NTSCInt(pCodModelloDest) & " ,[mf_riga],[mf_codconto] ,[mf_dtinival] ,[mf_dtfinval] ,'N' FROM " & strTabFornitori & _
                      " WHERE codditt = " & CStrSQL(strDittaCorrente) & _
                      " AND mf_codmodello = " & NTSCInt(pCodModelloOri)
            Me.Execute(strSQL)

            strSQL = " INSERT INTO " & strTabIva & " ([codditt] ,[mi_codmodello],[mi_riga],[mi_codiva] ,[mi_aliqiva]  ,[mi_tipacq],[mi_flcee] ,[mi_natura],mi_rifnormativo)"

            ' VAT rows are copied column for column, including nature and regulatory reference,
            ' with only the model code replaced.
            strSQL = strSQL & " SELECT [codditt]," & NTSCInt(pCodModelloDest) & ",[mi_riga] ,[mi_codiva] ,[mi_aliqiva]  ,[mi_tipacq],[mi_flcee] ,[mi_natura],mi_rifnormativo FROM " & strTabIva & _
                     " WHERE codditt = " & CStrSQL(strDittaCorrente) & _
                     " AND mi_codmodello = " & NTSCInt(pCodModelloOri)
            Me.Execute(strSQL)


            strSQL = " INSERT INTO " & strTabContropartite & " (codditt,mc_codmodello ,mc_riga ,mc_codcontocontr,mc_percentuale,mc_codcena,mc_codcfam,mc_contoana,mc_commessa)"

            ' Counterpart rows are copied with percentage, cost classifications, analytic account
            ' and job unchanged.
            strSQL = strSQL & " SELECT codditt," & NTSCInt(pCodModelloDest) & " ,mc_riga ,mc_codcontocontr,mc_percentuale,mc_codcena,mc_codcfam,mc_contoana,mc_commessa FROM " & strTabContropartite & _
                     " WHERE codditt = " & CStrSQL(strDittaCorrente) & _
                     " AND mc_codmodello = " & NTSCInt(pCodModelloOri)
            Me.Execute(strSQL)
            Return True
        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try


    End Function

    ''' <summary>
    ''' Returns in p_numeratore the next progressive number for the company, computed as the highest
    ''' hh_progr plus one. With existing values 1, 3 and 7 the result is 8; with no rows MAX gives
    ''' null, isnull turns it into 0 and the result is 1. The aggregate always yields exactly one
    ''' row, so reading Rows(0) is valid.
    ''' </summary>
    Public Overridable Function get_numeratore(ByVal p_ditta As String, _
                                   ByRef p_numeratore As Integer) As Boolean

        Dim strsql As String = ""
        Dim dttret As System.Data.DataTable = Nothing
        Try

            strsql = "select " & _
                    " isnull(max(hh_progr),0) + 1 as numeratore" & _
                    " from	HHNTSPJ_QUA_VisIsp	" & _
                    "where	codditt	=	" & CStrSQL(p_ditta)
            dttret = OpenRecordset(strsql)
            p_numeratore = NTSCInt(dttret.Rows(0).Item("numeratore"))
            Return True
        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strsql, oApp.InfoError))
        End Try


    End Function

    ''' <summary>
    ''' Looks for another model that already marks the same supplier account as default ('S') for
    ''' the same document type in a period overlapping pDataInizio to pDataFine. The model being
    ''' edited is excluded through mf_codmodello &lt;&gt; pCodModello. On a hit, the ByRef
    ''' pCodModello is overwritten with the conflicting model code and True is returned; otherwise
    ''' it is left unchanged and the result is False.
    ''' </summary>
    Public Overridable Function CheckFornitoreDefaultPresente(ByVal strditta As String, ByVal pCodConto As Integer, ByRef pCodModello As Integer, _
                                                  ByVal pDataInizio As DateTime, ByVal pDataFine As DateTime, _
                                                  ByVal pTipodocumento As String) As Boolean


        Dim strSQL As String = ""
        Dim dttTemp As System.Data.DataTable = Nothing
        Try

            strSQL = "select top 1 * " & _
                     "FROM HHNTSPJ_FEPA_ModelliFornitori f inner join  " & _
                     " HHNTSPJ_FEPA_ModelliRegistrazione m on tb_codmodello=mf_codmodello and m.codditt=f.codditt " & _
                     " where	f.codditt	=	" & CStrSQL(strditta) & _
                     " AND mf_codmodello<>" & pCodModello & _
                     " AND mf_codconto=" & pCodConto & " and mf_default='S' " & _
                     " AND   ( " & _
                     "( mf_dtinival>=" & CDataOraSQL(pDataInizio) & " and mf_dtfinval<=" & CDataOraSQL(pDataFine) & "  ) OR " & _
                    " ( mf_dtinival<=" & CDataOraSQL(pDataInizio) & " and mf_dtfinval >= " & CDataOraSQL(pDataInizio) & " ) OR  " & _
                    " (mf_dtfinval >= " & CDataOraSQL(pDataFine) & "   AND mf_dtinival <=" & CDataOraSQL(pDataFine) & " )) " & _
                     " And tb_tipodocumento=" & CStrSQL(pTipodocumento)

            dttTemp = OpenRecordset(strSQL)

            If dttTemp.Rows.Count > 0 Then
                pCodModello = NTSCInt(dttTemp.Rows(0).Item("mf_codmodello"))
                Return True
            Else
                Return False
            End If

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Sets the date column named in pNomeCampo to pData on every supplier row of the model in the
    ''' company; the column name is inserted into the statement as given.
    ''' </summary>
    Public Overridable Function UpdateDateFornitori(ByVal strditta As String, ByVal pCodModello As Integer, ByVal pNomeCampo As String, _
                                        ByVal pData As DateTime) As Boolean


        Dim strSQL As String = ""

        Try

            strSQL = "UPDATE HHNTSPJ_FEPA_ModelliFornitori " & _
                      " Set " & pNomeCampo & "=" & CDataOraSQL(pData) & _
                     " where codditt	=	" & CStrSQL(strditta) & _
                     " And mf_codmodello=" & pCodModello

            Me.Execute(strSQL)
            Return True
        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the chart-of-accounts row for pCodContoContro has pc_tipacq equal to 'S'.
    ''' isnull maps a null flag to an empty string, so a null counts as not 'S'. The query is not
    ''' filtered by company.
    ''' </summary>
    Public Overridable Function CheckContropartitaNonValida(ByVal strditta As String, ByVal pCodContoContro As Integer) As Boolean

        Dim strSQL As String = ""
        Try

            strSQL = "Select  * FROM ANAGPC " & _
                    "  WHERE pc_conto=" & pCodContoContro & _
                    " And  isnull(pc_tipacq,'')='S' "

            If OpenRecordset(strSQL).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try


    End Function
    ''' <summary>
    ''' Returns True when a model header with this company and model code exists in
    ''' HHNTSPJ_FEPA_ModelliRegistrazione.
    ''' </summary>
    Public Overridable Function CheckPresenzaModello(ByVal strditta As String, ByVal pCodModello As Integer) As Boolean

        Dim strSQL As String = ""
        Try

            strSQL = "select  * FROM HHNTSPJ_FEPA_ModelliRegistrazione  " & _
                     " WHERE codditt=" & CStrSQL(strditta) & _
                     " and tb_codmodello=" & pCodModello

            If OpenRecordset(strSQL).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch e As Exception
            Throw New NTSException(GestError(e, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
