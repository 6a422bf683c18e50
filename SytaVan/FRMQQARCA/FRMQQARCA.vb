' Gives a grid editor for one table of articles, backed by an entity object that is loaded at run
' time by Init and that opens, saves, deletes and restores the rows. Init must run before the form
' loads, because the Load handler uses that entity to fill the data set and bind it to the grid
' through dcRegu. The toolbar buttons, the grid's row-update event and form closing all go through
' Salva, which asks the grid how to treat the current row and then either saves it through the
' entity, restores it, or stops the action.
Imports BasicFunctionality
Imports System.Security.Cryptography
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls

Partial Public Class FRMQQARCA
    Inherits FRM__CHIL

    ''' <summary>
    ''' Call parameters from the caller; the Load handler reads strParam from it to start a new row
    ''' or to select an existing one.
    ''' </summary>
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Entity loaded at run time in Init; every load, save, delete and restore goes through it, so
    ''' it must be set before the form loads.
    ''' </summary>
    Public oCleRegu As CLEQQARCA = Nothing
    Public dsRegu As DataSet = Nothing
    ''' <summary>
    ''' Binding source between the entity's table and the grid; its Position is the current row that
    ''' Ripristina and the code selecting a row work on.
    ''' </summary>
    Public dcRegu As New BindingSource

    ''' <summary>
    ''' Returns False if the entity cannot be created or its own Init fails; the caller should not
    ''' show the form in that case. A non-empty Ditta overrides the application's current company.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        Me.InitializeComponent()

        ' The size set by InitializeComponent becomes the smallest size the form can be shrunk to.
        Me.MinimumSize = Me.Size


        Dim lb_ok As Boolean

        Dim ls_Error As String = ""
        Dim obj As Object = Nothing ' Object
        ' Creates the entity object by name and returns it through obj, with any error text in
        ' ls_Error.
        lb_ok = NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQARCA", "BEQQARCA", obj, ls_Error, False, "", "")

        If lb_ok = False Then
            oApp.MsgBoxErr("ERRORE in fase di creazione Entity:" & vbCrLf & "|" & ls_Error & "|")
            Init = False
            Exit Function
        Else
            oCleRegu = obj
            ' The handler is attached before the entity's Init, so events the entity raises during
            ' its Init already reach the form.
            AddHandler oCleRegu.RemoteEvent, AddressOf GestisciEventiEntity
            lb_ok = oCleRegu.Init(oApp, oScript, oMenu.oCleComm, "HHNTSPJ_FE_ArticoliCarburante", False, "", "")
            If lb_ok = False Then
                Init = False
                Exit Function
            End If
        End If
        Init = True
    End Function

    ''' <summary>
    ''' Runs from the Load handler before any data is opened. It sets the toolbar icons, then the
    ''' grid and the field settings, then runs the script hook.
    ''' </summary>
    Public Overridable Sub InitControls()
        Try
            Me.Cursor = Cursors.WaitCursor

            'Icone della barra
            Try
                ' Any failure while loading an image is ignored, so a missing file leaves the
                ' buttons without their icons rather than stopping the setup.
                tlbNuovo.Glyph = Image.FromFile(String.Format("{0}\new.png", oApp.ChildImageDir))
                tlbSalva.Glyph = Image.FromFile(String.Format("{0}\save.png", oApp.ChildImageDir))

                tlbCancella.Glyph = Image.FromFile(String.Format("{0}\delete.png", oApp.ChildImageDir))
                tlbRipristina.Glyph = Image.FromFile(String.Format("{0}\restore.png", oApp.ChildImageDir))
                tlbGuida.Glyph = Image.FromFile(String.Format("{0}\help.png", oApp.ChildImageDir))
                tlbEsci.Glyph = Image.FromFile(String.Format("{0}\exit.png", oApp.ChildImageDir))
            Catch ex As Exception

            End Try

            'Griglie
            grvArtCarb.NTSSetParam(oMenu, "grvArtCarb")

            'Ditta
            codditt.NTSSetParamNUM(oMenu, "Codice ditta", "0", 4, 0, 9999)
            'Articolo
            hh_codart.NTSForzaVisZoom = True
            hh_codart.NTSSetParamSTR(oMenu, "Codice Articolo", 50, False)

            hh_codcarb.NTSSetParamSTR(oMenu, "Codifica Fattura Elettronica", 50, False)
            hh_descrcarb.NTSSetParamSTR(oMenu, "Descrizione Codifica Fattura Elettronica", 200, False)

            hh_codart.NTSSetParamZoom("ZOOMARTICO")

            ' The company code is shown but cannot be edited.
            codditt.Enabled = False

            'frmLoad personalizzato
            NTSScriptExec("InitControls", Me, Nothing)
            ' The cursor is reset in both the normal path and the error path, since this method
            ' has no Finally block.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' If Apri fails, the form closes at once. Otherwise the table is bound and then the start row
    ''' is chosen from the call parameters.
    ''' </summary>
    Public Overridable Sub FRMQQARCA_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            Call InitControls()

            'apre le tabelle principali
            If oCleRegu.Apri(DittaCorrente, dsRegu) = False Then
                Me.Close()
                Exit Sub
            End If

            ' dsRegu is filled by Apri; the table is looked up by the name the entity gives.
            dcRegu.DataSource = dsRegu.Tables(oCleRegu.strNomeTabella)
            ' Marks every loaded row as unchanged, so only edits the user makes afterwards count
            ' as changes.
            dsRegu.AcceptChanges()

            grArtCarb.DataSource = dcRegu

            Call NTSCorreggiTabIndex(Me)

            'Imposta i ruoli
            Me.GctlSetRoules()

            If Not (oCallParams Is Nothing) Then
                ' A parameter that starts with "NUOV;" moves to the last row and sends a Down key
                ' to begin a new row, but only when the grid allows inserts.
                If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    If grvArtCarb.NTSAllowInsert Then
                        dcRegu.MoveLast()
                        SendKeys.Send("{DOWN}")
                    End If
                ElseIf Mid(oCallParams.strParam, 6) <> "" Then
                    For dcRow As Integer = 0 To dcRegu.List.Count - 1
                        If DirectCast(dcRegu.Item(dcRow), System.Data.DataRowView).Item("tb_codhhsd").ToString = Mid(oCallParams.strParam, 6) Then
                            dcRegu.Position = dcRow
                            Exit For
                        End If
                    Next dcRow

                End If
            End If


        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Updates the business database with year and month both set to 0, then checks this assembly's
    ''' name and version. It returns False only when the check succeeds and reports a blocking
    ''' result; a failed check still returns True.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim anno, mese As Integer

        anno = 0
        mese = 0
        Dim bloccante, ok As Boolean
        Dim sAssemblyName As String

        sAssemblyName = GetType(FRMQQARCA).Assembly.GetName.Name
        Dim sAssemblyVersion As String = GetType(FRMQQARCA).Assembly.GetName.Version.ToString
        Dim Progr As String = ""

        oCleRegu.AggiornaDatabaseBusiness(anno, mese)

        ok = oCleRegu.VerificaVersioneDll(sAssemblyName, sAssemblyVersion, Progr, bloccante)

        If ok Then
            If bloccante Then
                VerificaComponentiBf = False
            Else
                VerificaComponentiBf = True
            End If
        Else
            VerificaComponentiBf = True
        End If

    End Function

    Public Overridable Sub FRMQQARCA_FormClosing( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled whenever Salva returns False, for example when the user picks
        ' Cancel or the save fails.
        If Salva() = False Then e.Cancel = True
    End Sub

    Public Overridable Sub FRMQQARCA_FormClosed( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Any error while freeing the binding source and the data set is ignored, because the
            ' form is already closed.
            dcRegu.Dispose()
            dsRegu.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick( _
        ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            ' Adds a new row through the grid. The row is saved later through Salva.
            grvArtCarb.NTSNuovo("")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick( _
        ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub tlbCancella_ItemClick( _
        ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            '---------------------------------------------------
            'controllo se la riga è già cancellata
            '---------------------------------------------------
            If grvArtCarb.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            '---------------------------------------------------
            'faccio eseguire i controlli di cancellazione alla classe
            '---------------------------------------------------
            If oCleRegu.TestPreCancella(grvArtCarb.NTSGetCurrentDataRow) = False Then Exit Sub
            '---------------------------------------------------
            'cancello direttamente senza conferma. la conferma verrà
            'fatta in fase di salvataggio
            '---------------------------------------------------
            If grvArtCarb.NTSDeleteRigaCorrente(dcRegu, True, Nothing) = False Then Exit Sub
            '---------------------------------------------------
            'salvo la cancellazione
            '---------------------------------------------------
            oCleRegu.Salva(True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick( _
        ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            'ripristina riga corrente
            If grvArtCarb.NTSRipristinaRigaCorrenteBefore(dcRegu, True) = False Then Exit Sub
            ' Restores the row at the current position, within the current filter.
            oCleRegu.Ripristina(dcRegu.Position, dcRegu.Filter)
            grvArtCarb.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick( _
        ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick( _
        ByVal sender As System.Object, _
        ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the current row before the grid commits its update; setting Allow to False keeps the
    ''' user on that row.
    ''' </summary>
    Public Overridable Sub grvRegu_NTSBeforeRowUpdate( _
    ByVal sender As Object, _
    ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvArtCarb.NTSBeforeRowUpdate, grvArtCarb.NTSBeforeRowUpdate
        Try
            'deve gestire il salvataggio della riga corrente
            If Salva() = False Then e.Allow = False
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when the row was saved, discarded or needed nothing. It returns False on
    ''' Cancel, when the check in GctlControllaOutNotEqual fails, or when the entity's save fails.
    ''' When an exception is caught, the function ends without a Return, so it gives the default
    ''' False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            'esegue la validazione dei controlli che non hanno ancora 
            'perso il focus
            ValidaLastControl()

            'salva la riga corrente
            Select Case grvArtCarb.NTSSalvaRigaCorrente(dcRegu, oCleRegu.RecordIsChanged, False)
                Case DialogResult.Yes
                    '------------------------------------------------------------------------
                    'aggiunta gestione out not equal...da sincronizzare con ZADTDOC
                    '------------------------------------------------------------------------
                    If GctlControllaOutNotEqual() = False Then Return False

                    If Not oCleRegu.Salva(False) Then
                        Return False
                    End If
                Case DialogResult.No
                    ' No discards the changes to the current row by restoring it from the entity.
                    oCleRegu.Ripristina(dcRegu.Position, dcRegu.Filter)
                Case DialogResult.Cancel
                    Return False
            End Select
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

End Class
