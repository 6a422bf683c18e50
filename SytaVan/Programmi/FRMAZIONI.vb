' Dialog that lets the user pick an action for a batch of selected documents, based on their
' starting state, and hands the choice back through the shared parameter object. Init stores the
' menu, app, company and parameter object, and InitEntity attaches the entity and its event
' handler. On Load the form reads the starting state and document count from oPar, fills the
' action list from the entity and shows the state description. InitEntity must run before Load,
' because Load and InitControls both use oCleCofa.
Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD
Partial Public Class FRMAZIONI
    Inherits SytaVan.FRM__CHIL

    Public oPar As CLE__CLDP
    Public oCleCofa As CLEQQCOFE
    ''' <summary>
    ''' Starting state code, copied from oPar.strPar1 on Load; "IMP" is shown as "Importato", and
    ''' other codes are looked up in the entity's state table.
    ''' </summary>
    Public statoPartenza As String = ""

#Region "Init"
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
            ' Taking the size right after InitializeComponent makes the designer layout the
            ' smallest size the form can be shrunk to.
            Me.MinimumSize = Me.Size


            oPar = Param

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    'entity della classe
    Public Overridable Sub InitEntity(ByRef cleCofa As CLEQQCOFE)
        Me.oCleCofa = cleCofa
        AddHandler Me.oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Dim dttAzioni As New DataTable
        Try
            edStato.NTSSetParam(Me.oMenu, "Stato attuale", 0)
            'recupera le azioni disponibili
            If Not oCleCofa.GetAzioniDisponibili(statoPartenza, dttAzioni) Then
                oApp.MsgBoxErr("Nessuna azione disponibile")
                Me.Close()
                Return
            End If
            cmbAzione.DataSource = dttAzioni
            cmbAzione.ValueMember = "cod"
            cmbAzione.DisplayMember = "val"
            cmbAzione.NTSSetParam("Azione")

            Call NTSScriptExec("InitControls", Me, Nothing)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Events of this type open the file named in the message; all other events go to the
            ' base handler.
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                Me.IS_ShowFileOnSbc(e.Message)
            Else
                Call MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#Region "Event control"
    Public Overridable Sub FRMAZIONI_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            statoPartenza = oPar.strPar1

            Me.lbDocuSelez.Text = "Numero Documenti Selezionati = " & oPar.dPar1

            Call InitControls()

            GctlSetRoules()

            If statoPartenza = "IMP" Then
                Me.edStato.Text = "Importato"
            Else
                Dim Row As DataRow()
                ' CStrSQL quotes the code for the Select filter; if no row matches, edStato stays
                ' empty.
                Row = oCleCofa.dttStati.Select("codice=" & CStrSQL(statoPartenza))
                If Row.Length > 0 Then
                    Me.edStato.Text = NTSCStr(Row(0).Item("descr"))
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(sender As System.Object, e As System.EventArgs) Handles cmdEsci.Click
        Try
            ' Cancel result: bPar1 False and an empty action code mean no action was chosen.
            oPar.bPar1 = False
            oPar.strPar2 = ""
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(sender As System.Object, e As System.EventArgs) Handles cmdConferma.Click
        Try
            ' The action "AGGIO" goes through without a prompt; any other action asks yes/no with
            ' Yes as default, and No leaves the form open with oPar unchanged.
            If NTSCStr(cmbAzione.SelectedValue) <> "AGGIO" Then
                If oApp.MsgBoxInfoYesNo_DefYes("Confermi l'operazione di " + NTSCStr(cmbAzione.Text).ToLower + "?") = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
            oPar.bPar1 = True
            oPar.strPar2 = NTSCStr(cmbAzione.SelectedValue)
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region
End Class
