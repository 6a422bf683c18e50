Partial Class FRMLSTNOTIFICHE
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMLSTNOTIFICHE))
        Me.grNotifiche = New NTSGrid()
        Me.grvNotifiche = New NTSGridView()
        Me.tipo = New NTSGridColumn()
        Me.DataArrivoMail = New NTSGridColumn()
        Me.FileXml = New NTSGridColumn()
        Me.TipoPec = New NTSGridColumn()
        Me.Oggetto = New NTSGridColumn()
        Me.TipoSDI = New NTSGridColumn()
        Me.Errori = New NTSGridColumn()
        Me.Descrizione = New NTSGridColumn()
        Me.U_IdNotifica = New NTSGridColumn()
        Me.MessaggeId = New NTSGridColumn()
        Me.Obsoleta = New NTSGridColumn()
        Me.tlbManager = New NTSBarManager()
        Me.tlbMain = New NTSBar()
        Me.tlbVisualizza = New NTSBarButtonItem()
        Me.tlbCancella = New NTSBarButtonItem()
        Me.tlbEsci = New NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grNotifiche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvNotifiche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grNotifiche
        '
        Me.grNotifiche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grNotifiche.EmbeddedNavigator.Name = ""
        Me.grNotifiche.Location = New System.Drawing.Point(0, 30)
        Me.grNotifiche.MainView = Me.grvNotifiche
        Me.grNotifiche.Name = "grNotifiche"
        Me.grNotifiche.Size = New System.Drawing.Size(934, 204)
        Me.grNotifiche.TabIndex = 0
        Me.grNotifiche.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvNotifiche})
        '
        'grvNotifiche
        '
        Me.grvNotifiche.ActiveFilterEnabled = False
        Me.grvNotifiche.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tipo, Me.DataArrivoMail, Me.FileXml, Me.TipoPec, Me.Oggetto, Me.TipoSDI, Me.Errori, Me.Descrizione, Me.U_IdNotifica, Me.MessaggeId, Me.Obsoleta})
        Me.grvNotifiche.Enabled = True
        Me.grvNotifiche.GridControl = Me.grNotifiche
        Me.grvNotifiche.MinRowHeight = 14
        Me.grvNotifiche.Name = "grvNotifiche"
        Me.grvNotifiche.NTSAllowDelete = True
        Me.grvNotifiche.NTSAllowInsert = True
        Me.grvNotifiche.NTSAllowUpdate = True
        Me.grvNotifiche.NTSMenuContext = Nothing
        Me.grvNotifiche.OptionsCustomization.AllowRowSizing = True
        Me.grvNotifiche.OptionsFilter.AllowFilterEditor = False
        Me.grvNotifiche.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvNotifiche.OptionsNavigation.UseTabKey = False
        Me.grvNotifiche.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvNotifiche.OptionsView.ColumnAutoWidth = False
        Me.grvNotifiche.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvNotifiche.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvNotifiche.OptionsView.ShowGroupPanel = False
        Me.grvNotifiche.RowHeight = 14
        '
        'tipo
        '
        Me.tipo.AppearanceCell.Options.UseBackColor = True
        Me.tipo.AppearanceCell.Options.UseTextOptions = True
        Me.tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.tipo.Caption = "Tipo notifica"
        Me.tipo.Enabled = False
        Me.tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.tipo.Name = "tipo"
        Me.tipo.NTSRepositoryComboBox = Nothing
        Me.tipo.NTSRepositoryItemCheck = Nothing
        Me.tipo.NTSRepositoryItemMemo = Nothing
        Me.tipo.NTSRepositoryItemText = Nothing
        Me.tipo.OptionsColumn.AllowEdit = False
        Me.tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.tipo.OptionsColumn.ReadOnly = True
        Me.tipo.OptionsFilter.AllowFilter = False
        Me.tipo.Visible = True
        Me.tipo.VisibleIndex = 0
        '
        'DataArrivoMail
        '
        Me.DataArrivoMail.AppearanceCell.Options.UseBackColor = True
        Me.DataArrivoMail.AppearanceCell.Options.UseTextOptions = True
        Me.DataArrivoMail.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.DataArrivoMail.Caption = "Data arrivo email"
        Me.DataArrivoMail.Enabled = False
        Me.DataArrivoMail.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.DataArrivoMail.Name = "DataArrivoMail"
        Me.DataArrivoMail.NTSRepositoryComboBox = Nothing
        Me.DataArrivoMail.NTSRepositoryItemCheck = Nothing
        Me.DataArrivoMail.NTSRepositoryItemMemo = Nothing
        Me.DataArrivoMail.NTSRepositoryItemText = Nothing
        Me.DataArrivoMail.OptionsColumn.AllowEdit = False
        Me.DataArrivoMail.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.DataArrivoMail.OptionsColumn.ReadOnly = True
        Me.DataArrivoMail.OptionsFilter.AllowFilter = False
        Me.DataArrivoMail.Visible = True
        Me.DataArrivoMail.VisibleIndex = 1
        '
        'FileXml
        '
        Me.FileXml.AppearanceCell.Options.UseBackColor = True
        Me.FileXml.AppearanceCell.Options.UseTextOptions = True
        Me.FileXml.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.FileXml.Caption = "Testo XML"
        Me.FileXml.Enabled = False
        Me.FileXml.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.FileXml.Name = "FileXml"
        Me.FileXml.NTSRepositoryComboBox = Nothing
        Me.FileXml.NTSRepositoryItemCheck = Nothing
        Me.FileXml.NTSRepositoryItemMemo = Nothing
        Me.FileXml.NTSRepositoryItemText = Nothing
        Me.FileXml.OptionsColumn.AllowEdit = False
        Me.FileXml.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.FileXml.OptionsColumn.ReadOnly = True
        Me.FileXml.OptionsFilter.AllowFilter = False
        Me.FileXml.Visible = True
        Me.FileXml.VisibleIndex = 2
        '
        'TipoPec
        '
        Me.TipoPec.AppearanceCell.Options.UseBackColor = True
        Me.TipoPec.AppearanceCell.Options.UseTextOptions = True
        Me.TipoPec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.TipoPec.Caption = "Tipologia notifica PEC"
        Me.TipoPec.Enabled = False
        Me.TipoPec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.TipoPec.Name = "TipoPec"
        Me.TipoPec.NTSRepositoryComboBox = Nothing
        Me.TipoPec.NTSRepositoryItemCheck = Nothing
        Me.TipoPec.NTSRepositoryItemMemo = Nothing
        Me.TipoPec.NTSRepositoryItemText = Nothing
        Me.TipoPec.OptionsColumn.AllowEdit = False
        Me.TipoPec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.TipoPec.OptionsColumn.ReadOnly = True
        Me.TipoPec.OptionsFilter.AllowFilter = False
        Me.TipoPec.Visible = True
        Me.TipoPec.VisibleIndex = 3
        '
        'Oggetto
        '
        Me.Oggetto.AppearanceCell.Options.UseBackColor = True
        Me.Oggetto.AppearanceCell.Options.UseTextOptions = True
        Me.Oggetto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Oggetto.Caption = "Oggetto mail"
        Me.Oggetto.Enabled = False
        Me.Oggetto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.Oggetto.Name = "Oggetto"
        Me.Oggetto.NTSRepositoryComboBox = Nothing
        Me.Oggetto.NTSRepositoryItemCheck = Nothing
        Me.Oggetto.NTSRepositoryItemMemo = Nothing
        Me.Oggetto.NTSRepositoryItemText = Nothing
        Me.Oggetto.OptionsColumn.AllowEdit = False
        Me.Oggetto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.Oggetto.OptionsColumn.ReadOnly = True
        Me.Oggetto.OptionsFilter.AllowFilter = False
        Me.Oggetto.Visible = True
        Me.Oggetto.VisibleIndex = 4
        '
        'TipoSDI
        '
        Me.TipoSDI.AppearanceCell.Options.UseBackColor = True
        Me.TipoSDI.AppearanceCell.Options.UseTextOptions = True
        Me.TipoSDI.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.TipoSDI.Caption = "Tipologia notifica SDI"
        Me.TipoSDI.Enabled = False
        Me.TipoSDI.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.TipoSDI.Name = "TipoSDI"
        Me.TipoSDI.NTSRepositoryComboBox = Nothing
        Me.TipoSDI.NTSRepositoryItemCheck = Nothing
        Me.TipoSDI.NTSRepositoryItemMemo = Nothing
        Me.TipoSDI.NTSRepositoryItemText = Nothing
        Me.TipoSDI.OptionsColumn.AllowEdit = False
        Me.TipoSDI.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.TipoSDI.OptionsColumn.ReadOnly = True
        Me.TipoSDI.OptionsFilter.AllowFilter = False
        Me.TipoSDI.Visible = True
        Me.TipoSDI.VisibleIndex = 5
        '
        'Errori
        '
        Me.Errori.AppearanceCell.Options.UseBackColor = True
        Me.Errori.AppearanceCell.Options.UseTextOptions = True
        Me.Errori.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Errori.Caption = "Errori notifica"
        Me.Errori.Enabled = False
        Me.Errori.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.Errori.Name = "Errori"
        Me.Errori.NTSRepositoryComboBox = Nothing
        Me.Errori.NTSRepositoryItemCheck = Nothing
        Me.Errori.NTSRepositoryItemMemo = Nothing
        Me.Errori.NTSRepositoryItemText = Nothing
        Me.Errori.OptionsColumn.AllowEdit = False
        Me.Errori.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.Errori.OptionsColumn.ReadOnly = True
        Me.Errori.OptionsFilter.AllowFilter = False
        Me.Errori.Visible = True
        Me.Errori.VisibleIndex = 6
        '
        'Descrizione
        '
        Me.Descrizione.AppearanceCell.Options.UseBackColor = True
        Me.Descrizione.AppearanceCell.Options.UseTextOptions = True
        Me.Descrizione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Descrizione.Caption = "Descrizione notifica"
        Me.Descrizione.Enabled = False
        Me.Descrizione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.Descrizione.Name = "Descrizione"
        Me.Descrizione.NTSRepositoryComboBox = Nothing
        Me.Descrizione.NTSRepositoryItemCheck = Nothing
        Me.Descrizione.NTSRepositoryItemMemo = Nothing
        Me.Descrizione.NTSRepositoryItemText = Nothing
        Me.Descrizione.OptionsColumn.AllowEdit = False
        Me.Descrizione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.Descrizione.OptionsColumn.ReadOnly = True
        Me.Descrizione.OptionsFilter.AllowFilter = False
        Me.Descrizione.Visible = True
        Me.Descrizione.VisibleIndex = 7
        '
        'U_IdNotifica
        '
        Me.U_IdNotifica.AppearanceCell.Options.UseBackColor = True
        Me.U_IdNotifica.AppearanceCell.Options.UseTextOptions = True
        Me.U_IdNotifica.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.U_IdNotifica.Caption = "UID notifica"
        Me.U_IdNotifica.Enabled = False
        Me.U_IdNotifica.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.U_IdNotifica.Name = "U_IdNotifica"
        Me.U_IdNotifica.NTSRepositoryComboBox = Nothing
        Me.U_IdNotifica.NTSRepositoryItemCheck = Nothing
        Me.U_IdNotifica.NTSRepositoryItemMemo = Nothing
        Me.U_IdNotifica.NTSRepositoryItemText = Nothing
        Me.U_IdNotifica.OptionsColumn.AllowEdit = False
        Me.U_IdNotifica.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.U_IdNotifica.OptionsColumn.ReadOnly = True
        Me.U_IdNotifica.OptionsFilter.AllowFilter = False
        Me.U_IdNotifica.Visible = True
        Me.U_IdNotifica.VisibleIndex = 8
        '
        'MessaggeId
        '
        Me.MessaggeId.AppearanceCell.Options.UseBackColor = True
        Me.MessaggeId.AppearanceCell.Options.UseTextOptions = True
        Me.MessaggeId.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.MessaggeId.Caption = "Message ID"
        Me.MessaggeId.Enabled = False
        Me.MessaggeId.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.MessaggeId.Name = "MessaggeId"
        Me.MessaggeId.NTSRepositoryComboBox = Nothing
        Me.MessaggeId.NTSRepositoryItemCheck = Nothing
        Me.MessaggeId.NTSRepositoryItemMemo = Nothing
        Me.MessaggeId.NTSRepositoryItemText = Nothing
        Me.MessaggeId.OptionsColumn.AllowEdit = False
        Me.MessaggeId.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.MessaggeId.OptionsColumn.ReadOnly = True
        Me.MessaggeId.OptionsFilter.AllowFilter = False
        Me.MessaggeId.Visible = True
        Me.MessaggeId.VisibleIndex = 9
        '
        'Obsoleta
        '
        Me.Obsoleta.AppearanceCell.Options.UseBackColor = True
        Me.Obsoleta.AppearanceCell.Options.UseTextOptions = True
        Me.Obsoleta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Obsoleta.Caption = "Notifica obsoleta"
        Me.Obsoleta.Enabled = False
        Me.Obsoleta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.Obsoleta.Name = "Obsoleta"
        Me.Obsoleta.NTSRepositoryComboBox = Nothing
        Me.Obsoleta.NTSRepositoryItemCheck = Nothing
        Me.Obsoleta.NTSRepositoryItemMemo = Nothing
        Me.Obsoleta.NTSRepositoryItemText = Nothing
        Me.Obsoleta.OptionsColumn.AllowEdit = False
        Me.Obsoleta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.Obsoleta.OptionsColumn.ReadOnly = True
        Me.Obsoleta.OptionsFilter.AllowFilter = False
        Me.Obsoleta.Visible = True
        Me.Obsoleta.VisibleIndex = 10
        '
        'tlbManager
        '
        Me.tlbManager.AllowCustomization = False
        Me.tlbManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.tlbManager.DockControls.Add(Me.barDockControlTop)
        Me.tlbManager.DockControls.Add(Me.barDockControlBottom)
        Me.tlbManager.DockControls.Add(Me.barDockControlLeft)
        Me.tlbManager.DockControls.Add(Me.barDockControlRight)
        Me.tlbManager.Form = Me
        Me.tlbManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbVisualizza, Me.tlbCancella, Me.tlbEsci})
        Me.tlbManager.MaxItemId = 3
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisualizza), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbVisualizza
        '
        Me.tlbVisualizza.Caption = "Visualizza"
        Me.tlbVisualizza.Glyph = CType(resources.GetObject("tlbVisualizza.Glyph"), System.Drawing.Image)
        Me.tlbVisualizza.Id = 0
        Me.tlbVisualizza.Name = "tlbVisualizza"
        Me.tlbVisualizza.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.Id = 1
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 2
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'FRMLSTNOTIFICHE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(934, 234)
        Me.Controls.Add(Me.grNotifiche)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMLSTNOTIFICHE"
        Me.Text = "LISTA NOTIFICHE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grNotifiche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvNotifiche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents grNotifiche As NTSGrid
    Public WithEvents grvNotifiche As NTSGridView
    Public WithEvents tipo As NTSGridColumn
    Public WithEvents DataArrivoMail As NTSGridColumn
    Public WithEvents FileXml As NTSGridColumn
    Public WithEvents TipoPec As NTSGridColumn
    Public WithEvents Oggetto As NTSGridColumn
    Public WithEvents TipoSDI As NTSGridColumn
    Public WithEvents Errori As NTSGridColumn
    Public WithEvents Descrizione As NTSGridColumn
    Public WithEvents U_IdNotifica As NTSGridColumn
    Public WithEvents MessaggeId As NTSGridColumn
    Public WithEvents Obsoleta As NTSGridColumn
    Public WithEvents tlbManager As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbVisualizza As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
End Class
