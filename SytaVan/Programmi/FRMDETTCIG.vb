' A child form shows and edits purchase-order data rows (order number, CIG and CUP codes, date,
' commessa/convenzione code, item number) in a grid. The grid is bound through dcOrdi to a table
' of the dataset held by a CLEQQCOFE entity. The caller must run Init and then InitEntity before
' the form loads, because Load reads oCleCofe to open the data and bind it. Every save goes
' through Salva, which runs from the toolbar, before each grid row update and on closing. A failed
' save keeps the user on the row or keeps the form open.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMDETTCIG
    Inherits FRM__CHIL

    ''' <summary>
    ''' Entity that holds dsDatiOrdine and does the open, save, delete and restore work; it is set
    ''' only by InitEntity.
    ''' </summary>
    Public oCleCofe As CLEQQCOFE
    ''' <summary>
    ''' Caller's parameter object, kept so FormClosing can pass the final row count back through
    ''' strPar1.
    ''' </summary>
    Public oCallParams As CLE__CLDP


#Region " D A T A S E T "



    ''' <summary>
    ''' Sits between the order table and grRighe; its Position and Filter also tell the entity which
    ''' row to restore.
    ''' </summary>
    Public dcOrdi As New BindingSource
    ''' <summary>
    ''' Table name used both to bind the grid in Load and to count rows in FormClosing.
    ''' </summary>
    Public Const TABELLA_DATI_ORDINE As String = "HHNTSPJ_FE_DatiOrdineAcq"

#End Region

    ''' <summary>
    ''' Uses Ditta as the company when it is not empty, otherwise the application's company. On an
    ''' exception, GestErr handles it and the function returns False, the Boolean default.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()

            ' Set after InitializeComponent, so the form can't shrink below its designed size.
            MinimumSize = Size


            oCallParams = Param

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef oCleCofe As CLEQQCOFE)
        Me.oCleCofe = oCleCofe
        ' Routes the entity's remote events to this form's GestisciEventiEntity.
        AddHandler Me.oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Try
            Try
                ' Image loading has its own empty Catch, so a missing icon file leaves the default
                ' glyph and the fields below are still configured.
                tlbNuovo.Glyph = Image.FromFile(oApp.ChildImageDir & "\new.png")
                tlbSalva.Glyph = Image.FromFile(oApp.ChildImageDir & "\save.png")
                tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.png")
                tlbRipristina.Glyph = Image.FromFile(oApp.ChildImageDir & "\restore.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
            Catch ex As Exception
            End Try

            'SETTO IL TOOLTIP DELL'ICONA AUTOMATICAMENTE CON IL TESTO DELL'ICONA (saltando il carattere &)
            tlbMain.NTSSetToolTip()

            grvRighe.NTSSetParam(oMenu, "Dettaglio CIG")
            ' Numeric fields allow 9 digits with 0 decimals, in the range 0 to 999999999.
            Id_DatiGenerali.NTSSetParamNUM(oMenu, "Dati generali", "0", 9, 0, 999999999)
            ID_DatiOrdineAcquisto.NTSSetParamNUM(oMenu, "Id", "0", 9, 0, 999999999)
            IdDocumento.NTSSetParamSTR(oMenu, "Nr.Ordine", 20)
            CodiceCIG.NTSSetParamSTR(oMenu, "Codice Cig", 15)
            CodiceCUP.NTSSetParamSTR(oMenu, "Codice Cup", 15)
            Data.NTSSetParamDATA(oMenu, "Data ordine", True)
            CodiceCommessaConvenzione.NTSSetParamSTR(oMenu, "Cod. commessa/convanzione", 100, True)
            NumItem.NTSSetParamSTR(oMenu, "Num. item", 20, True)

            ' Runs the script hook only after every control has its parameters.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Only this event type opens the file named in e.Message; every other event goes to
            ' the base form.
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                IS_ShowFileOnSbc(e.Message)
            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub FRMDETTCIG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
            GctlSetRoules()

            Text = "DETTAGLIO DATI CIG - Id: " & oCleCofe.idBusRifPerInsCig

            ' If the data can't be opened, the form closes before anything is bound.
            If Not oCleCofe.DatiOrdineAcq_Apri Then
                Me.Close()
                Exit Sub
            End If

            dcOrdi.DataSource = oCleCofe.dsDatiOrdine.Tables(TABELLA_DATI_ORDINE)
            grRighe.DataSource = dcOrdi


        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub FRMDETTCIG_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            ' A failed save cancels the close, so unsaved edits aren't lost.
            If Not Salva() Then
                e.Cancel = True
                Exit Sub
            End If

            ' Returns the row count as text, for example 3 rows gives "3".
            oCallParams.strPar1 = oCleCofe.dsDatiOrdine.Tables(TABELLA_DATI_ORDINE).Rows.Count.ToString
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            grvRighe.NTSNuovo("")
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Dim row As DataRow = Nothing

        Try

            ' The grid helper hands back the removed row through the ByRef row argument, which the
            ' entity then deletes.
            If Not grvRighe.NTSDeleteRigaCorrente(dcOrdi, True, row) Then
                Exit Sub
            End If

            If Not oCleCofe.DatiOrdineAcq_RecordCancella(row) Then
                Exit Sub
            End If

            ' Commits every pending change in the dataset, so the deleted row no longer shows as
            ' pending.
            oCleCofe.dsDatiOrdine.AcceptChanges()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcOrdi, True) Then
                Exit Sub
            End If

            oCleCofe.DatiOrdineAcq_Ripristina(dcOrdi.Position, dcOrdi.Filter)


            grvRighe.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub


    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try

            Me.Close()

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
        Try
            Cursor = Cursors.WaitCursor

            ' Saves before the grid commits the row edit; setting Allow to False keeps the user on
            ' the row.
            If Not Salva() Then
                e.Allow = False
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' Restores the normal cursor even when saving throws.
            Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
        Try
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' A row with an existing ID, for example 12, gets its ID field disabled; a row whose
            ' ID is 0 goes through GctlSetVisEnab instead.
            If NTSCInt(grvRighe.GetFocusedRowCellValue(Me.ID_DatiOrdineAcquisto).ToString.Trim) <> 0 Then
                ID_DatiOrdineAcquisto.Enabled = False
            Else
                GctlSetVisEnab(Me.ID_DatiOrdineAcquisto, False)
            End If


        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Function Salva() As Boolean
        Try
            ' Validates the control being edited first, so its value reaches the row before the
            ' entity saves.
            ValidaLastControl()

            ' Returns False when the entity's save fails, and also after an exception, through the
            ' Boolean default.
            If Not oCleCofe.DatiOrdineAcq_RecordSalva Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

End Class
