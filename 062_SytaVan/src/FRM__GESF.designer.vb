Imports SytaVan.CLN__STD
Partial Class FRM__GESF
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents cmdUpload As NTSButton
    Public WithEvents ckAccessoCompleto As NTSCheckBox
    Public WithEvents lbTitolo As NTSLabel
    Public WithEvents pnForm As NTSPanel
    Public WithEvents cmdEsci As NTSButton
    Public WithEvents pnCommand As NTSPanel
    Public WithEvents pnTop As NTSPanel
    Public WithEvents pnGrid As NTSPanel
    Private components As System.ComponentModel.IContainer
    Public WithEvents lbCurrentDir As NTSLabel
    Public WithEvents cmdCreaDir As NTSButton
    Public WithEvents cmdCancella As NTSButton
    Public WithEvents cmdFiltra As NTSButton
    Public WithEvents lbFiltro As NTSLabel
    Public WithEvents cmdSeleziona As NTSButton
    Public WithEvents cmdGoSubdir As NTSButton
    Public WithEvents grFile As NTSGrid
    Public WithEvents grvFile As NTSGridView
    Public WithEvents xx_dir As NTSGridColumn
    Public WithEvents xx_name As NTSGridColumn
    Public WithEvents xx_size As NTSGridColumn
    Public WithEvents xx_datemod As NTSGridColumn
    Public WithEvents xx_readonly As NTSGridColumn
    Public WithEvents lbNomeFile As NTSLabel
    Public WithEvents edNomeFile As NTSTextBoxStr
    Public WithEvents NtsLabel1 As NTSLabel
    Public WithEvents cmdDownload As NTSButton
    Public WithEvents cmdPassaa As NTSButton

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponent()
        Me.pnForm = New NTSPanel
        Me.pnGrid = New NTSPanel
        Me.grFile = New NTSGrid
        Me.grvFile = New NTSGridView
        Me.xx_dir = New NTSGridColumn
        Me.xx_name = New NTSGridColumn
        Me.xx_size = New NTSGridColumn
        Me.xx_datemod = New NTSGridColumn
        Me.xx_readonly = New NTSGridColumn
        Me.pnTop = New NTSPanel
        Me.lbTitolo = New NTSLabel
        Me.edNomeFile = New NTSTextBoxStr
        Me.lbNomeFile = New NTSLabel
        Me.lbFiltro = New NTSLabel
        Me.lbCurrentDir = New NTSLabel
        Me.pnCommand = New NTSPanel
        Me.ckAccessoCompleto = New NTSCheckBox
        Me.cmdUpload = New NTSButton
        Me.cmdDownload = New NTSButton
        Me.NtsLabel1 = New NTSLabel
        Me.cmdPassaa = New NTSButton
        Me.cmdGoSubdir = New NTSButton
        Me.cmdSeleziona = New NTSButton
        Me.cmdFiltra = New NTSButton
        Me.cmdCreaDir = New NTSButton
        Me.cmdCancella = New NTSButton
        Me.cmdEsci = New NTSButton
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnForm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnForm.SuspendLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.grFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.edNomeFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCommand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCommand.SuspendLayout()
        CType(Me.ckAccessoCompleto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnForm
        '
        Me.pnForm.AllowDrop = True
        Me.pnForm.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnForm.Appearance.Options.UseBackColor = True
        Me.pnForm.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnForm.Controls.Add(Me.pnGrid)
        Me.pnForm.Controls.Add(Me.pnTop)
        Me.pnForm.Controls.Add(Me.pnCommand)
        Me.pnForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnForm.Location = New System.Drawing.Point(0, 0)
        Me.pnForm.Name = "pnForm"
        Me.pnForm.NTSActiveTrasparency = True
        Me.pnForm.Size = New System.Drawing.Size(674, 511)
        Me.pnForm.TabIndex = 7
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.pnGrid.Controls.Add(Me.grFile)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 95)
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.NTSActiveTrasparency = True
        Me.pnGrid.Size = New System.Drawing.Size(568, 416)
        Me.pnGrid.TabIndex = 10
        Me.pnGrid.Text = "NtsPanel1"
        '
        'grFile
        '
        Me.grFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFile.EmbeddedNavigator.Name = ""
        Me.grFile.Location = New System.Drawing.Point(2, 2)
        Me.grFile.MainView = Me.grvFile
        Me.grFile.Name = "grFile"
        Me.grFile.Size = New System.Drawing.Size(564, 412)
        Me.grFile.TabIndex = 6
        Me.grFile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvFile})
        '
        'grvFile
        '
        Me.grvFile.ActiveFilterEnabled = False
        Me.grvFile.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_dir, Me.xx_name, Me.xx_size, Me.xx_datemod, Me.xx_readonly})
        Me.grvFile.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvFile.Enabled = True
        Me.grvFile.GridControl = Me.grFile
        Me.grvFile.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvFile.MinRowHeight = 14
        Me.grvFile.Name = "grvFile"
        Me.grvFile.NTSAllowDelete = True
        Me.grvFile.NTSAllowInsert = True
        Me.grvFile.NTSAllowUpdate = True
        Me.grvFile.NTSMenuContext = Nothing
        Me.grvFile.OptionsCustomization.AllowRowSizing = True
        Me.grvFile.OptionsFilter.AllowFilterEditor = False
        Me.grvFile.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvFile.OptionsNavigation.UseTabKey = False
        Me.grvFile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvFile.OptionsView.ColumnAutoWidth = False
        Me.grvFile.OptionsView.EnableAppearanceEvenRow = True
        Me.grvFile.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvFile.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvFile.OptionsView.ShowGroupPanel = False
        Me.grvFile.RowHeight = 16
        '
        'xx_dir
        '
        Me.xx_dir.AppearanceCell.Options.UseBackColor = True
        Me.xx_dir.AppearanceCell.Options.UseTextOptions = True
        Me.xx_dir.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_dir.Caption = "Dir"
        Me.xx_dir.Enabled = True
        Me.xx_dir.FieldName = "xx_dir"
        Me.xx_dir.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_dir.Name = "xx_dir"
        Me.xx_dir.NTSRepositoryComboBox = Nothing
        Me.xx_dir.NTSRepositoryItemCheck = Nothing
        Me.xx_dir.NTSRepositoryItemMemo = Nothing
        Me.xx_dir.NTSRepositoryItemText = Nothing
        Me.xx_dir.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_dir.OptionsFilter.AllowFilter = False
        Me.xx_dir.Visible = True
        Me.xx_dir.VisibleIndex = 0
        Me.xx_dir.Width = 70
        '
        'xx_name
        '
        Me.xx_name.AppearanceCell.Options.UseBackColor = True
        Me.xx_name.AppearanceCell.Options.UseTextOptions = True
        Me.xx_name.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_name.Caption = "Nome"
        Me.xx_name.Enabled = True
        Me.xx_name.FieldName = "xx_name"
        Me.xx_name.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_name.Name = "xx_name"
        Me.xx_name.NTSRepositoryComboBox = Nothing
        Me.xx_name.NTSRepositoryItemCheck = Nothing
        Me.xx_name.NTSRepositoryItemMemo = Nothing
        Me.xx_name.NTSRepositoryItemText = Nothing
        Me.xx_name.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_name.OptionsFilter.AllowFilter = False
        Me.xx_name.Visible = True
        Me.xx_name.VisibleIndex = 1
        Me.xx_name.Width = 70
        '
        'xx_size
        '
        Me.xx_size.AppearanceCell.Options.UseBackColor = True
        Me.xx_size.AppearanceCell.Options.UseTextOptions = True
        Me.xx_size.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_size.Caption = "Dimensione"
        Me.xx_size.Enabled = True
        Me.xx_size.FieldName = "xx_size"
        Me.xx_size.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_size.Name = "xx_size"
        Me.xx_size.NTSRepositoryComboBox = Nothing
        Me.xx_size.NTSRepositoryItemCheck = Nothing
        Me.xx_size.NTSRepositoryItemMemo = Nothing
        Me.xx_size.NTSRepositoryItemText = Nothing
        Me.xx_size.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_size.OptionsFilter.AllowFilter = False
        Me.xx_size.Visible = True
        Me.xx_size.VisibleIndex = 2
        Me.xx_size.Width = 70
        '
        'xx_datemod
        '
        Me.xx_datemod.AppearanceCell.Options.UseBackColor = True
        Me.xx_datemod.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datemod.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_datemod.Caption = "Data ultima modifica"
        Me.xx_datemod.Enabled = True
        Me.xx_datemod.FieldName = "xx_datemod"
        Me.xx_datemod.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datemod.Name = "xx_datemod"
        Me.xx_datemod.NTSRepositoryComboBox = Nothing
        Me.xx_datemod.NTSRepositoryItemCheck = Nothing
        Me.xx_datemod.NTSRepositoryItemMemo = Nothing
        Me.xx_datemod.NTSRepositoryItemText = Nothing
        Me.xx_datemod.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_datemod.OptionsFilter.AllowFilter = False
        Me.xx_datemod.Visible = True
        Me.xx_datemod.VisibleIndex = 3
        '
        'xx_readonly
        '
        Me.xx_readonly.AppearanceCell.Options.UseBackColor = True
        Me.xx_readonly.AppearanceCell.Options.UseTextOptions = True
        Me.xx_readonly.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_readonly.Caption = "Sola lettura"
        Me.xx_readonly.Enabled = True
        Me.xx_readonly.FieldName = "xx_readonly"
        Me.xx_readonly.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_readonly.Name = "xx_readonly"
        Me.xx_readonly.NTSRepositoryComboBox = Nothing
        Me.xx_readonly.NTSRepositoryItemCheck = Nothing
        Me.xx_readonly.NTSRepositoryItemMemo = Nothing
        Me.xx_readonly.NTSRepositoryItemText = Nothing
        Me.xx_readonly.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_readonly.OptionsFilter.AllowFilter = False
        Me.xx_readonly.Visible = True
        Me.xx_readonly.VisibleIndex = 4
        '
        'pnTop
        '
        Me.pnTop.AllowDrop = True
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbTitolo)
        Me.pnTop.Controls.Add(Me.edNomeFile)
        Me.pnTop.Controls.Add(Me.lbNomeFile)
        Me.pnTop.Controls.Add(Me.lbFiltro)
        Me.pnTop.Controls.Add(Me.lbCurrentDir)
        Me.pnTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.NTSActiveTrasparency = True
        Me.pnTop.Size = New System.Drawing.Size(568, 95)
        Me.pnTop.TabIndex = 9
        Me.pnTop.Text = "NtsPanel2"
        '
        'lbTitolo
        '
        Me.lbTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lbTitolo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitolo.Location = New System.Drawing.Point(16, 7)
        Me.lbTitolo.Name = "lbTitolo"
        Me.lbTitolo.NTSDbField = ""
        Me.lbTitolo.Size = New System.Drawing.Size(160, 24)
        Me.lbTitolo.TabIndex = 7
        Me.lbTitolo.Text = "Gestione file"
        Me.lbTitolo.Tooltip = ""
        Me.lbTitolo.UseMnemonic = False
        '
        'edNomeFile
        '
        Me.edNomeFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edNomeFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNomeFile.EditValue = ""
        Me.edNomeFile.Location = New System.Drawing.Point(182, 59)
        Me.edNomeFile.Name = "edNomeFile"
        Me.edNomeFile.NTSDbField = ""
        Me.edNomeFile.NTSForzaVisZoom = False
        Me.edNomeFile.NTSOldValue = ""
        Me.edNomeFile.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNomeFile.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNomeFile.Properties.AutoHeight = False
        Me.edNomeFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edNomeFile.Properties.MaxLength = 65536
        Me.edNomeFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNomeFile.Size = New System.Drawing.Size(380, 20)
        Me.edNomeFile.TabIndex = 6
        '
        'lbNomeFile
        '
        Me.lbNomeFile.BackColor = System.Drawing.Color.Transparent
        Me.lbNomeFile.Location = New System.Drawing.Point(16, 62)
        Me.lbNomeFile.Name = "lbNomeFile"
        Me.lbNomeFile.NTSDbField = ""
        Me.lbNomeFile.Size = New System.Drawing.Size(89, 26)
        Me.lbNomeFile.TabIndex = 5
        Me.lbNomeFile.Text = "Nome del file"
        Me.lbNomeFile.Tooltip = ""
        Me.lbNomeFile.UseMnemonic = False
        '
        'lbFiltro
        '
        Me.lbFiltro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFiltro.BackColor = System.Drawing.Color.Transparent
        Me.lbFiltro.Location = New System.Drawing.Point(182, 35)
        Me.lbFiltro.Name = "lbFiltro"
        Me.lbFiltro.NTSDbField = ""
        Me.lbFiltro.Size = New System.Drawing.Size(380, 29)
        Me.lbFiltro.TabIndex = 4
        Me.lbFiltro.Text = "Filtro"
        Me.lbFiltro.Tooltip = ""
        Me.lbFiltro.UseMnemonic = False
        '
        'lbCurrentDir
        '
        Me.lbCurrentDir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCurrentDir.BackColor = System.Drawing.Color.Transparent
        Me.lbCurrentDir.Location = New System.Drawing.Point(182, 7)
        Me.lbCurrentDir.Name = "lbCurrentDir"
        Me.lbCurrentDir.NTSDbField = ""
        Me.lbCurrentDir.Size = New System.Drawing.Size(380, 29)
        Me.lbCurrentDir.TabIndex = 4
        Me.lbCurrentDir.Text = "Cartella corrente"
        Me.lbCurrentDir.Tooltip = ""
        Me.lbCurrentDir.UseMnemonic = False
        '
        'pnCommand
        '
        Me.pnCommand.AllowDrop = True
        Me.pnCommand.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCommand.Appearance.Options.UseBackColor = True
        Me.pnCommand.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCommand.Controls.Add(Me.ckAccessoCompleto)
        Me.pnCommand.Controls.Add(Me.cmdUpload)
        Me.pnCommand.Controls.Add(Me.cmdDownload)
        Me.pnCommand.Controls.Add(Me.NtsLabel1)
        Me.pnCommand.Controls.Add(Me.cmdPassaa)
        Me.pnCommand.Controls.Add(Me.cmdGoSubdir)
        Me.pnCommand.Controls.Add(Me.cmdSeleziona)
        Me.pnCommand.Controls.Add(Me.cmdFiltra)
        Me.pnCommand.Controls.Add(Me.cmdCreaDir)
        Me.pnCommand.Controls.Add(Me.cmdCancella)
        Me.pnCommand.Controls.Add(Me.cmdEsci)
        Me.pnCommand.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCommand.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnCommand.Location = New System.Drawing.Point(568, 0)
        Me.pnCommand.Name = "pnCommand"
        Me.pnCommand.NTSActiveTrasparency = True
        Me.pnCommand.Size = New System.Drawing.Size(106, 511)
        Me.pnCommand.TabIndex = 8
        Me.pnCommand.Text = "NtsPanel2"
        '
        'ckAccessoCompleto
        '
        Me.ckAccessoCompleto.Location = New System.Drawing.Point(7, 435)
        Me.ckAccessoCompleto.Name = "ckAccessoCompleto"
        Me.ckAccessoCompleto.NTSCheckValue = "S"
        Me.ckAccessoCompleto.NTSUnCheckValue = "N"
        Me.ckAccessoCompleto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAccessoCompleto.Properties.Appearance.Options.UseBackColor = True
        Me.ckAccessoCompleto.Properties.AutoHeight = False
        Me.ckAccessoCompleto.Properties.Caption = "Disk full access"
        Me.ckAccessoCompleto.Size = New System.Drawing.Size(96, 14)
        Me.ckAccessoCompleto.TabIndex = 9
        '
        'cmdUpload
        '
        Me.cmdUpload.ImagePath = ""
        Me.cmdUpload.ImageText = ""
        Me.cmdUpload.Location = New System.Drawing.Point(6, 302)
        Me.cmdUpload.Name = "cmdUpload"
        Me.cmdUpload.NTSContextMenu = Nothing
        Me.cmdUpload.Size = New System.Drawing.Size(89, 26)
        Me.cmdUpload.TabIndex = 8
        Me.cmdUpload.Text = "Upload"
        '
        'cmdDownload
        '
        Me.cmdDownload.ImagePath = ""
        Me.cmdDownload.ImageText = ""
        Me.cmdDownload.Location = New System.Drawing.Point(6, 334)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.NTSContextMenu = Nothing
        Me.cmdDownload.Size = New System.Drawing.Size(89, 26)
        Me.cmdDownload.TabIndex = 7
        Me.cmdDownload.Text = "Download"
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(6, 363)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSDbField = ""
        Me.NtsLabel1.Size = New System.Drawing.Size(89, 75)
        Me.NtsLabel1.TabIndex = 6
        Me.NtsLabel1.Text = "Per trasferire file" & vbCrLf & "dal/al server" & vbCrLf & "utilizzare app" & vbCrLf & "come dropbox," & vbCrLf & "google drive, ecc"
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'cmdPassaa
        '
        Me.cmdPassaa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPassaa.ImagePath = ""
        Me.cmdPassaa.ImageText = ""
        Me.cmdPassaa.Location = New System.Drawing.Point(6, 91)
        Me.cmdPassaa.Name = "cmdPassaa"
        Me.cmdPassaa.NTSContextMenu = Nothing
        Me.cmdPassaa.Size = New System.Drawing.Size(89, 48)
        Me.cmdPassaa.TabIndex = 4
        Me.cmdPassaa.Text = "Passa a cartella"
        '
        'cmdGoSubdir
        '
        Me.cmdGoSubdir.ImagePath = ""
        Me.cmdGoSubdir.ImageText = ""
        Me.cmdGoSubdir.Location = New System.Drawing.Point(6, 157)
        Me.cmdGoSubdir.Name = "cmdGoSubdir"
        Me.cmdGoSubdir.NTSContextMenu = Nothing
        Me.cmdGoSubdir.Size = New System.Drawing.Size(89, 26)
        Me.cmdGoSubdir.TabIndex = 3
        Me.cmdGoSubdir.Text = "Apri cartella"
        Me.cmdGoSubdir.Visible = False
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.ImagePath = ""
        Me.cmdSeleziona.ImageText = ""
        Me.cmdSeleziona.Location = New System.Drawing.Point(6, 42)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.NTSContextMenu = Nothing
        Me.cmdSeleziona.Size = New System.Drawing.Size(89, 26)
        Me.cmdSeleziona.TabIndex = 3
        Me.cmdSeleziona.Text = "Seleziona"
        Me.cmdSeleziona.Visible = False
        '
        'cmdFiltra
        '
        Me.cmdFiltra.ImagePath = ""
        Me.cmdFiltra.ImageText = ""
        Me.cmdFiltra.Location = New System.Drawing.Point(6, 188)
        Me.cmdFiltra.Name = "cmdFiltra"
        Me.cmdFiltra.NTSContextMenu = Nothing
        Me.cmdFiltra.Size = New System.Drawing.Size(89, 26)
        Me.cmdFiltra.TabIndex = 3
        Me.cmdFiltra.Text = "Filtra"
        '
        'cmdCreaDir
        '
        Me.cmdCreaDir.ImagePath = ""
        Me.cmdCreaDir.ImageText = ""
        Me.cmdCreaDir.Location = New System.Drawing.Point(6, 219)
        Me.cmdCreaDir.Name = "cmdCreaDir"
        Me.cmdCreaDir.NTSContextMenu = Nothing
        Me.cmdCreaDir.Size = New System.Drawing.Size(89, 26)
        Me.cmdCreaDir.TabIndex = 3
        Me.cmdCreaDir.Text = "Crea cartella"
        '
        'cmdCancella
        '
        Me.cmdCancella.ImagePath = ""
        Me.cmdCancella.ImageText = ""
        Me.cmdCancella.Location = New System.Drawing.Point(6, 250)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.NTSContextMenu = Nothing
        Me.cmdCancella.Size = New System.Drawing.Size(89, 26)
        Me.cmdCancella.TabIndex = 3
        Me.cmdCancella.Text = "Cancella"
        '
        'cmdEsci
        '
        Me.cmdEsci.ImagePath = ""
        Me.cmdEsci.ImageText = ""
        Me.cmdEsci.Location = New System.Drawing.Point(6, 13)
        Me.cmdEsci.Name = "cmdEsci"
        Me.cmdEsci.NTSContextMenu = Nothing
        Me.cmdEsci.Size = New System.Drawing.Size(89, 26)
        Me.cmdEsci.TabIndex = 3
        Me.cmdEsci.Text = "Esci"
        '
        'FRM__GESF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(674, 511)
        Me.Controls.Add(Me.pnForm)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(70, 46)
        Me.Name = "FRM__GESF"
        Me.Text = "GESTIONE FILE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnForm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnForm.ResumeLayout(False)
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.grFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.edNomeFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCommand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCommand.ResumeLayout(False)
        Me.pnCommand.PerformLayout()
        CType(Me.ckAccessoCompleto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
