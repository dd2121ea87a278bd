Partial Class frmExplorer
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExplorer))
      Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
      Me.tslIndex = New System.Windows.Forms.ToolStripStatusLabel()
      Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ReportServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.HinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.LöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
      Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.SymboleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ListeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.DetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
      Me.ExtrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.BerichtsManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.IndexServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.LinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ReportDefinitionLanguageXMLSchemaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
      Me.RSToolKitHomepageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
      Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.LicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
      Me.tvReportServer = New System.Windows.Forms.TreeView()
      Me.cmsTreeView = New System.Windows.Forms.ContextMenuStrip(Me.components)
      Me.tvLoeschen = New System.Windows.Forms.ToolStripMenuItem()
      Me.tvUmbenennen = New System.Windows.Forms.ToolStripMenuItem()
      Me.tvVerschieben = New System.Windows.Forms.ToolStripMenuItem()
      Me.tvKopieren = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
      Me.SynchronizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
      Me.tvNeu = New System.Windows.Forms.ToolStripMenuItem()
      Me.tvOrdner = New System.Windows.Forms.ToolStripMenuItem()
      Me.tvDataSource = New System.Windows.Forms.ToolStripMenuItem()
      Me.SQLServerReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
      Me.EigenschaftenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ilReportServer = New System.Windows.Forms.ImageList(Me.components)
      Me.Panel1 = New System.Windows.Forms.Panel()
      Me.txtCurrentPath = New System.Windows.Forms.TextBox()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.TabControl = New System.Windows.Forms.TabControl()
      Me.tpBrowser = New System.Windows.Forms.TabPage()
      Me.lvReports = New System.Windows.Forms.ListView()
      Me.cName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
      Me.Typ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
      Me.Groesse = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
      Me.Besitzer = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
      Me.ErstelltAm = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
      Me.LastModified = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
      Me.ModifiedBy = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
      Me.cmsListView = New System.Windows.Forms.ContextMenuStrip(Me.components)
      Me.lvAnsicht = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvSymbole = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvListe = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvDetails = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
      Me.lvOffline = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvAdobePDF = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvExcel = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvTIFF = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvHTML3 = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvHTML4 = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvCSV = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvXML = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvWebArchiv = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvHTMLOWC = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvSQLRS = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvSnapshot = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvPreview = New System.Windows.Forms.ToolStripMenuItem()
      Me.RDLViewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
      Me.lvLoeschen = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvUmbenennen = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvVerschieben = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvKopieren = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
      Me.lvNeu = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvOrdner = New System.Windows.Forms.ToolStripMenuItem()
      Me.lvDatasource = New System.Windows.Forms.ToolStripMenuItem()
      Me.SQLServerReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.UploadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
      Me.lvEigenschaften = New System.Windows.Forms.ToolStripMenuItem()
      Me.tpSearch = New System.Windows.Forms.TabPage()
      Me.dgvSearch = New System.Windows.Forms.DataGridView()
      Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
      Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
      Me.tsbAddServer = New System.Windows.Forms.ToolStripButton()
      Me.tsbRemoveServer = New System.Windows.Forms.ToolStripButton()
      Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
      Me.txtSearch = New System.Windows.Forms.ToolStripTextBox()
      Me.tssbSearch = New System.Windows.Forms.ToolStripSplitButton()
      Me.ssmReport = New System.Windows.Forms.ToolStripMenuItem()
      Me.ssmColumns = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
      Me.sfExport = New System.Windows.Forms.SaveFileDialog()
      Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
      Me.IchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
      Me.ofdUpload = New System.Windows.Forms.OpenFileDialog()
      Me.bwIndexer = New System.ComponentModel.BackgroundWorker()
      Me.StatusStrip1.SuspendLayout()
      Me.SplitContainer1.Panel1.SuspendLayout()
      Me.SplitContainer1.Panel2.SuspendLayout()
      Me.SplitContainer1.SuspendLayout()
      Me.cmsTreeView.SuspendLayout()
      Me.Panel1.SuspendLayout()
      Me.TabControl.SuspendLayout()
      Me.tpBrowser.SuspendLayout()
      Me.cmsListView.SuspendLayout()
      Me.tpSearch.SuspendLayout()
      CType(Me.dgvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.ToolStrip1.SuspendLayout()
      Me.MenuStrip1.SuspendLayout()
      Me.SuspendLayout()
      '
      'StatusStrip1
      '
      Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslIndex})
      Me.StatusStrip1.Location = New System.Drawing.Point(0, 708)
      Me.StatusStrip1.Name = "StatusStrip1"
      Me.StatusStrip1.Size = New System.Drawing.Size(1008, 22)
      Me.StatusStrip1.TabIndex = 0
      Me.StatusStrip1.Text = "StatusStrip1"
      '
      'tslIndex
      '
      Me.tslIndex.Name = "tslIndex"
      Me.tslIndex.Size = New System.Drawing.Size(0, 17)
      '
      'DateiToolStripMenuItem
      '
      Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportServerToolStripMenuItem, Me.ToolStripMenuItem1, Me.BeendenToolStripMenuItem})
      Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
      Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
      Me.DateiToolStripMenuItem.Text = "&File"
      '
      'ReportServerToolStripMenuItem
      '
      Me.ReportServerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HinzufügenToolStripMenuItem, Me.LöschenToolStripMenuItem})
      Me.ReportServerToolStripMenuItem.Name = "ReportServerToolStripMenuItem"
      Me.ReportServerToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
      Me.ReportServerToolStripMenuItem.Text = "&Report Server"
      '
      'HinzufügenToolStripMenuItem
      '
      Me.HinzufügenToolStripMenuItem.Image = My.Resources.Resources.attachkk
      Me.HinzufügenToolStripMenuItem.Name = "HinzufügenToolStripMenuItem"
      Me.HinzufügenToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
      Me.HinzufügenToolStripMenuItem.Text = "&Add"
      '
      'LöschenToolStripMenuItem
      '
      Me.LöschenToolStripMenuItem.Image = My.Resources.Resources.dbminus
      Me.LöschenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.LöschenToolStripMenuItem.Name = "LöschenToolStripMenuItem"
      Me.LöschenToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
      Me.LöschenToolStripMenuItem.Text = "&Delete"
      '
      'ToolStripMenuItem1
      '
      Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
      Me.ToolStripMenuItem1.Size = New System.Drawing.Size(141, 6)
      '
      'BeendenToolStripMenuItem
      '
      Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
      Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
      Me.BeendenToolStripMenuItem.Text = "&Close"
      '
      'SymboleToolStripMenuItem
      '
      Me.SymboleToolStripMenuItem.Name = "SymboleToolStripMenuItem"
      Me.SymboleToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
      Me.SymboleToolStripMenuItem.Text = "Symbole"
      '
      'ListeToolStripMenuItem
      '
      Me.ListeToolStripMenuItem.Name = "ListeToolStripMenuItem"
      Me.ListeToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
      Me.ListeToolStripMenuItem.Text = "Liste"
      '
      'DetailsToolStripMenuItem
      '
      Me.DetailsToolStripMenuItem.Name = "DetailsToolStripMenuItem"
      Me.DetailsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
      Me.DetailsToolStripMenuItem.Text = "Details"
      '
      'ToolStripMenuItem2
      '
      Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
      Me.ToolStripMenuItem2.Size = New System.Drawing.Size(149, 6)
      '
      'ExtrasToolStripMenuItem
      '
      Me.ExtrasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BerichtsManagerToolStripMenuItem, Me.IndexServerToolStripMenuItem})
      Me.ExtrasToolStripMenuItem.Name = "ExtrasToolStripMenuItem"
      Me.ExtrasToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
      Me.ExtrasToolStripMenuItem.Text = "E&xtras"
      '
      'BerichtsManagerToolStripMenuItem
      '
      Me.BerichtsManagerToolStripMenuItem.Name = "BerichtsManagerToolStripMenuItem"
      Me.BerichtsManagerToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
      Me.BerichtsManagerToolStripMenuItem.Text = "Report Manager"
      '
      'IndexServerToolStripMenuItem
      '
      Me.IndexServerToolStripMenuItem.Name = "IndexServerToolStripMenuItem"
      Me.IndexServerToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
      Me.IndexServerToolStripMenuItem.Text = "Reindex Server"
      '
      'HilfeToolStripMenuItem
      '
      Me.HilfeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LinksToolStripMenuItem, Me.ToolStripMenuItem11, Me.InfoToolStripMenuItem, Me.LicenseToolStripMenuItem})
      Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
      Me.HilfeToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
      Me.HilfeToolStripMenuItem.Text = "&Help"
      '
      'LinksToolStripMenuItem
      '
      Me.LinksToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportDefinitionLanguageXMLSchemaToolStripMenuItem1, Me.RSToolKitHomepageToolStripMenuItem})
      Me.LinksToolStripMenuItem.Name = "LinksToolStripMenuItem"
      Me.LinksToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
      Me.LinksToolStripMenuItem.Text = "Links"
      '
      'ReportDefinitionLanguageXMLSchemaToolStripMenuItem1
      '
      Me.ReportDefinitionLanguageXMLSchemaToolStripMenuItem1.Name = "ReportDefinitionLanguageXMLSchemaToolStripMenuItem1"
      Me.ReportDefinitionLanguageXMLSchemaToolStripMenuItem1.Size = New System.Drawing.Size(291, 22)
      Me.ReportDefinitionLanguageXMLSchemaToolStripMenuItem1.Text = "Report Definition Language XML Schema"
      '
      'RSToolKitHomepageToolStripMenuItem
      '
      Me.RSToolKitHomepageToolStripMenuItem.Name = "RSToolKitHomepageToolStripMenuItem"
      Me.RSToolKitHomepageToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
      Me.RSToolKitHomepageToolStripMenuItem.Text = "RSToolKit Homepage"
      '
      'ToolStripMenuItem11
      '
      Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
      Me.ToolStripMenuItem11.Size = New System.Drawing.Size(110, 6)
      '
      'InfoToolStripMenuItem
      '
      Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
      Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
      Me.InfoToolStripMenuItem.Text = "&Info"
      '
      'LicenseToolStripMenuItem
      '
      Me.LicenseToolStripMenuItem.Name = "LicenseToolStripMenuItem"
      Me.LicenseToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
      Me.LicenseToolStripMenuItem.Text = "License"
      '
      'SplitContainer1
      '
      Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
      Me.SplitContainer1.Name = "SplitContainer1"
      '
      'SplitContainer1.Panel1
      '
      Me.SplitContainer1.Panel1.Controls.Add(Me.tvReportServer)
      Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
      '
      'SplitContainer1.Panel2
      '
      Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl)
      Me.SplitContainer1.Size = New System.Drawing.Size(1008, 659)
      Me.SplitContainer1.SplitterDistance = 334
      Me.SplitContainer1.TabIndex = 2
      '
      'tvReportServer
      '
      Me.tvReportServer.AllowDrop = True
      Me.tvReportServer.ContextMenuStrip = Me.cmsTreeView
      Me.tvReportServer.Dock = System.Windows.Forms.DockStyle.Fill
      Me.tvReportServer.HideSelection = False
      Me.tvReportServer.ImageIndex = 0
      Me.tvReportServer.ImageList = Me.ilReportServer
      Me.tvReportServer.Location = New System.Drawing.Point(0, 25)
      Me.tvReportServer.Name = "tvReportServer"
      Me.tvReportServer.SelectedImageIndex = 0
      Me.tvReportServer.Size = New System.Drawing.Size(334, 634)
      Me.tvReportServer.TabIndex = 0
      '
      'cmsTreeView
      '
      Me.cmsTreeView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tvLoeschen, Me.tvUmbenennen, Me.tvVerschieben, Me.tvKopieren, Me.ToolStripMenuItem9, Me.SynchronizeToolStripMenuItem, Me.ToolStripMenuItem8, Me.tvNeu, Me.ToolStripMenuItem5, Me.EigenschaftenToolStripMenuItem})
      Me.cmsTreeView.Name = "cmsTreeView"
      Me.cmsTreeView.Size = New System.Drawing.Size(139, 176)
      '
      'tvLoeschen
      '
      Me.tvLoeschen.Name = "tvLoeschen"
      Me.tvLoeschen.Size = New System.Drawing.Size(138, 22)
      Me.tvLoeschen.Text = "&Delete"
      '
      'tvUmbenennen
      '
      Me.tvUmbenennen.Name = "tvUmbenennen"
      Me.tvUmbenennen.Size = New System.Drawing.Size(138, 22)
      Me.tvUmbenennen.Text = "&Rename"
      '
      'tvVerschieben
      '
      Me.tvVerschieben.Name = "tvVerschieben"
      Me.tvVerschieben.Size = New System.Drawing.Size(138, 22)
      Me.tvVerschieben.Text = "&Move"
      '
      'tvKopieren
      '
      Me.tvKopieren.Name = "tvKopieren"
      Me.tvKopieren.Size = New System.Drawing.Size(138, 22)
      Me.tvKopieren.Text = "&Copy"
      '
      'ToolStripMenuItem9
      '
      Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
      Me.ToolStripMenuItem9.Size = New System.Drawing.Size(135, 6)
      '
      'SynchronizeToolStripMenuItem
      '
      Me.SynchronizeToolStripMenuItem.Enabled = False
      Me.SynchronizeToolStripMenuItem.Name = "SynchronizeToolStripMenuItem"
      Me.SynchronizeToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
      Me.SynchronizeToolStripMenuItem.Text = "&Synchronize"
      '
      'ToolStripMenuItem8
      '
      Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
      Me.ToolStripMenuItem8.Size = New System.Drawing.Size(135, 6)
      '
      'tvNeu
      '
      Me.tvNeu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tvOrdner, Me.tvDataSource, Me.SQLServerReportToolStripMenuItem1})
      Me.tvNeu.Name = "tvNeu"
      Me.tvNeu.Size = New System.Drawing.Size(138, 22)
      Me.tvNeu.Text = "&New"
      '
      'tvOrdner
      '
      Me.tvOrdner.Name = "tvOrdner"
      Me.tvOrdner.Size = New System.Drawing.Size(168, 22)
      Me.tvOrdner.Text = "&Folder"
      '
      'tvDataSource
      '
      Me.tvDataSource.Name = "tvDataSource"
      Me.tvDataSource.Size = New System.Drawing.Size(168, 22)
      Me.tvDataSource.Text = "&DataSource"
      '
      'SQLServerReportToolStripMenuItem1
      '
      Me.SQLServerReportToolStripMenuItem1.Name = "SQLServerReportToolStripMenuItem1"
      Me.SQLServerReportToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
      Me.SQLServerReportToolStripMenuItem1.Text = "SQL Server &Report"
      '
      'ToolStripMenuItem5
      '
      Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
      Me.ToolStripMenuItem5.Size = New System.Drawing.Size(135, 6)
      '
      'EigenschaftenToolStripMenuItem
      '
      Me.EigenschaftenToolStripMenuItem.Name = "EigenschaftenToolStripMenuItem"
      Me.EigenschaftenToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
      Me.EigenschaftenToolStripMenuItem.Text = "&Properties"
      '
      'ilReportServer
      '
      Me.ilReportServer.ImageStream = CType(resources.GetObject("ilReportServer.ImageStream"), System.Windows.Forms.ImageListStreamer)
      Me.ilReportServer.TransparentColor = System.Drawing.Color.Transparent
      Me.ilReportServer.Images.SetKeyName(0, "Folder")
      Me.ilReportServer.Images.SetKeyName(1, "Database")
      Me.ilReportServer.Images.SetKeyName(2, "Report")
      '
      'Panel1
      '
      Me.Panel1.Controls.Add(Me.txtCurrentPath)
      Me.Panel1.Controls.Add(Me.Label1)
      Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel1.Location = New System.Drawing.Point(0, 0)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(334, 25)
      Me.Panel1.TabIndex = 1
      '
      'txtCurrentPath
      '
      Me.txtCurrentPath.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtCurrentPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.txtCurrentPath.Location = New System.Drawing.Point(37, 2)
      Me.txtCurrentPath.Name = "txtCurrentPath"
      Me.txtCurrentPath.ReadOnly = True
      Me.txtCurrentPath.Size = New System.Drawing.Size(297, 20)
      Me.txtCurrentPath.TabIndex = 1
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(5, 6)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(32, 13)
      Me.Label1.TabIndex = 0
      Me.Label1.Text = "Path:"
      '
      'TabControl
      '
      Me.TabControl.Controls.Add(Me.tpBrowser)
      Me.TabControl.Controls.Add(Me.tpSearch)
      Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
      Me.TabControl.Location = New System.Drawing.Point(0, 0)
      Me.TabControl.Name = "TabControl"
      Me.TabControl.SelectedIndex = 0
      Me.TabControl.Size = New System.Drawing.Size(670, 659)
      Me.TabControl.TabIndex = 0
      '
      'tpBrowser
      '
      Me.tpBrowser.Controls.Add(Me.lvReports)
      Me.tpBrowser.Location = New System.Drawing.Point(4, 22)
      Me.tpBrowser.Name = "tpBrowser"
      Me.tpBrowser.Padding = New System.Windows.Forms.Padding(3)
      Me.tpBrowser.Size = New System.Drawing.Size(662, 633)
      Me.tpBrowser.TabIndex = 0
      Me.tpBrowser.Text = "Browser"
      Me.tpBrowser.UseVisualStyleBackColor = True
      '
      'lvReports
      '
      Me.lvReports.Activation = System.Windows.Forms.ItemActivation.OneClick
      Me.lvReports.AllowDrop = True
      Me.lvReports.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.cName, Me.Typ, Me.Groesse, Me.Besitzer, Me.ErstelltAm, Me.LastModified, Me.ModifiedBy})
      Me.lvReports.ContextMenuStrip = Me.cmsListView
      Me.lvReports.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lvReports.FullRowSelect = True
      Me.lvReports.LabelEdit = True
      Me.lvReports.LargeImageList = Me.ilReportServer
      Me.lvReports.Location = New System.Drawing.Point(3, 3)
      Me.lvReports.Name = "lvReports"
      Me.lvReports.ShowGroups = False
      Me.lvReports.ShowItemToolTips = True
      Me.lvReports.Size = New System.Drawing.Size(656, 627)
      Me.lvReports.SmallImageList = Me.ilReportServer
      Me.lvReports.StateImageList = Me.ilReportServer
      Me.lvReports.TabIndex = 1
      Me.lvReports.UseCompatibleStateImageBehavior = False
      Me.lvReports.View = System.Windows.Forms.View.Details
      '
      'cName
      '
      Me.cName.Text = "Name"
      Me.cName.Width = 150
      '
      'Typ
      '
      Me.Typ.Text = "Type"
      Me.Typ.Width = 82
      '
      'Groesse
      '
      Me.Groesse.Text = "Size"
      Me.Groesse.Width = 86
      '
      'Besitzer
      '
      Me.Besitzer.Text = "Owner"
      Me.Besitzer.Width = 89
      '
      'ErstelltAm
      '
      Me.ErstelltAm.Text = "Created at"
      Me.ErstelltAm.Width = 88
      '
      'LastModified
      '
      Me.LastModified.Text = "LastModified"
      Me.LastModified.Width = 88
      '
      'ModifiedBy
      '
      Me.ModifiedBy.Text = "Modified by"
      Me.ModifiedBy.Width = 89
      '
      'cmsListView
      '
      Me.cmsListView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lvAnsicht, Me.ToolStripMenuItem3, Me.lvOffline, Me.lvSnapshot, Me.lvPreview, Me.RDLViewerToolStripMenuItem, Me.ToolStripMenuItem6, Me.lvLoeschen, Me.lvUmbenennen, Me.lvVerschieben, Me.lvKopieren, Me.ToolStripMenuItem7, Me.lvNeu, Me.UploadToolStripMenuItem, Me.ToolStripMenuItem4, Me.lvEigenschaften})
      Me.cmsListView.Name = "cmsListView"
      Me.cmsListView.Size = New System.Drawing.Size(161, 292)
      '
      'lvAnsicht
      '
      Me.lvAnsicht.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lvSymbole, Me.lvListe, Me.lvDetails})
      Me.lvAnsicht.Name = "lvAnsicht"
      Me.lvAnsicht.Size = New System.Drawing.Size(160, 22)
      Me.lvAnsicht.Text = "&View"
      '
      'lvSymbole
      '
      Me.lvSymbole.Name = "lvSymbole"
      Me.lvSymbole.Size = New System.Drawing.Size(119, 22)
      Me.lvSymbole.Text = "&Symbols"
      '
      'lvListe
      '
      Me.lvListe.Name = "lvListe"
      Me.lvListe.Size = New System.Drawing.Size(119, 22)
      Me.lvListe.Text = "&List"
      '
      'lvDetails
      '
      Me.lvDetails.Checked = True
      Me.lvDetails.CheckState = System.Windows.Forms.CheckState.Checked
      Me.lvDetails.Name = "lvDetails"
      Me.lvDetails.Size = New System.Drawing.Size(119, 22)
      Me.lvDetails.Text = "&Details"
      '
      'ToolStripMenuItem3
      '
      Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
      Me.ToolStripMenuItem3.Size = New System.Drawing.Size(157, 6)
      '
      'lvOffline
      '
      Me.lvOffline.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lvAdobePDF, Me.lvExcel, Me.lvTIFF, Me.lvHTML3, Me.lvHTML4, Me.lvCSV, Me.lvXML, Me.lvWebArchiv, Me.lvHTMLOWC, Me.lvSQLRS})
      Me.lvOffline.Name = "lvOffline"
      Me.lvOffline.Size = New System.Drawing.Size(160, 22)
      Me.lvOffline.Text = "&Export"
      '
      'lvAdobePDF
      '
      Me.lvAdobePDF.Name = "lvAdobePDF"
      Me.lvAdobePDF.Size = New System.Drawing.Size(168, 22)
      Me.lvAdobePDF.Text = "Adobe &PDF"
      '
      'lvExcel
      '
      Me.lvExcel.Name = "lvExcel"
      Me.lvExcel.Size = New System.Drawing.Size(168, 22)
      Me.lvExcel.Text = "Microsoft &Excel"
      '
      'lvTIFF
      '
      Me.lvTIFF.Name = "lvTIFF"
      Me.lvTIFF.Size = New System.Drawing.Size(168, 22)
      Me.lvTIFF.Text = "&TIFF"
      '
      'lvHTML3
      '
      Me.lvHTML3.Name = "lvHTML3"
      Me.lvHTML3.Size = New System.Drawing.Size(168, 22)
      Me.lvHTML3.Text = "&HTML 3.2"
      '
      'lvHTML4
      '
      Me.lvHTML4.Name = "lvHTML4"
      Me.lvHTML4.Size = New System.Drawing.Size(168, 22)
      Me.lvHTML4.Text = "&HTML 4.0"
      '
      'lvCSV
      '
      Me.lvCSV.Name = "lvCSV"
      Me.lvCSV.Size = New System.Drawing.Size(168, 22)
      Me.lvCSV.Text = "&CSV"
      '
      'lvXML
      '
      Me.lvXML.Name = "lvXML"
      Me.lvXML.Size = New System.Drawing.Size(168, 22)
      Me.lvXML.Text = "&XML"
      '
      'lvWebArchiv
      '
      Me.lvWebArchiv.Name = "lvWebArchiv"
      Me.lvWebArchiv.Size = New System.Drawing.Size(168, 22)
      Me.lvWebArchiv.Text = "&Web-Archiv"
      '
      'lvHTMLOWC
      '
      Me.lvHTMLOWC.Name = "lvHTMLOWC"
      Me.lvHTMLOWC.Size = New System.Drawing.Size(168, 22)
      Me.lvHTMLOWC.Text = "HTML with &OWC"
      '
      'lvSQLRS
      '
      Me.lvSQLRS.Name = "lvSQLRS"
      Me.lvSQLRS.Size = New System.Drawing.Size(168, 22)
      Me.lvSQLRS.Text = "SQL Server &Report"
      '
      'lvSnapshot
      '
      Me.lvSnapshot.Name = "lvSnapshot"
      Me.lvSnapshot.Size = New System.Drawing.Size(160, 22)
      Me.lvSnapshot.Text = "Create &Snapshot"
      '
      'lvPreview
      '
      Me.lvPreview.Name = "lvPreview"
      Me.lvPreview.Size = New System.Drawing.Size(160, 22)
      Me.lvPreview.Text = "Pre&view"
      '
      'RDLViewerToolStripMenuItem
      '
      Me.RDLViewerToolStripMenuItem.Name = "RDLViewerToolStripMenuItem"
      Me.RDLViewerToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
      Me.RDLViewerToolStripMenuItem.Text = "RD&L Info Viewer"
      '
      'ToolStripMenuItem6
      '
      Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
      Me.ToolStripMenuItem6.Size = New System.Drawing.Size(157, 6)
      '
      'lvLoeschen
      '
      Me.lvLoeschen.Name = "lvLoeschen"
      Me.lvLoeschen.Size = New System.Drawing.Size(160, 22)
      Me.lvLoeschen.Text = "&Delete"
      '
      'lvUmbenennen
      '
      Me.lvUmbenennen.Name = "lvUmbenennen"
      Me.lvUmbenennen.Size = New System.Drawing.Size(160, 22)
      Me.lvUmbenennen.Text = "&Rename"
      '
      'lvVerschieben
      '
      Me.lvVerschieben.Name = "lvVerschieben"
      Me.lvVerschieben.Size = New System.Drawing.Size(160, 22)
      Me.lvVerschieben.Text = "&Move"
      '
      'lvKopieren
      '
      Me.lvKopieren.Name = "lvKopieren"
      Me.lvKopieren.Size = New System.Drawing.Size(160, 22)
      Me.lvKopieren.Text = "&Copy"
      '
      'ToolStripMenuItem7
      '
      Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
      Me.ToolStripMenuItem7.Size = New System.Drawing.Size(157, 6)
      '
      'lvNeu
      '
      Me.lvNeu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lvOrdner, Me.lvDatasource, Me.SQLServerReportToolStripMenuItem})
      Me.lvNeu.Name = "lvNeu"
      Me.lvNeu.Size = New System.Drawing.Size(160, 22)
      Me.lvNeu.Text = "&New"
      '
      'lvOrdner
      '
      Me.lvOrdner.Name = "lvOrdner"
      Me.lvOrdner.Size = New System.Drawing.Size(168, 22)
      Me.lvOrdner.Text = "&Folder"
      '
      'lvDatasource
      '
      Me.lvDatasource.Name = "lvDatasource"
      Me.lvDatasource.Size = New System.Drawing.Size(168, 22)
      Me.lvDatasource.Text = "&DataSource"
      '
      'SQLServerReportToolStripMenuItem
      '
      Me.SQLServerReportToolStripMenuItem.Name = "SQLServerReportToolStripMenuItem"
      Me.SQLServerReportToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
      Me.SQLServerReportToolStripMenuItem.Text = "SQL Server &Report"
      '
      'UploadToolStripMenuItem
      '
      Me.UploadToolStripMenuItem.Name = "UploadToolStripMenuItem"
      Me.UploadToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
      Me.UploadToolStripMenuItem.Text = "U&pload"
      '
      'ToolStripMenuItem4
      '
      Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
      Me.ToolStripMenuItem4.Size = New System.Drawing.Size(157, 6)
      '
      'lvEigenschaften
      '
      Me.lvEigenschaften.Name = "lvEigenschaften"
      Me.lvEigenschaften.Size = New System.Drawing.Size(160, 22)
      Me.lvEigenschaften.Text = "&Properties"
      '
      'tpSearch
      '
      Me.tpSearch.Controls.Add(Me.dgvSearch)
      Me.tpSearch.Location = New System.Drawing.Point(4, 22)
      Me.tpSearch.Name = "tpSearch"
      Me.tpSearch.Padding = New System.Windows.Forms.Padding(3)
      Me.tpSearch.Size = New System.Drawing.Size(662, 633)
      Me.tpSearch.TabIndex = 1
      Me.tpSearch.Text = "Search"
      Me.tpSearch.UseVisualStyleBackColor = True
      '
      'dgvSearch
      '
      Me.dgvSearch.AllowUserToAddRows = False
      Me.dgvSearch.AllowUserToDeleteRows = False
      Me.dgvSearch.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
      Me.dgvSearch.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
      Me.dgvSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      Me.dgvSearch.Dock = System.Windows.Forms.DockStyle.Fill
      Me.dgvSearch.Location = New System.Drawing.Point(3, 3)
      Me.dgvSearch.Name = "dgvSearch"
      Me.dgvSearch.ReadOnly = True
      Me.dgvSearch.RowHeadersVisible = False
      Me.dgvSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
      Me.dgvSearch.Size = New System.Drawing.Size(656, 627)
      Me.dgvSearch.TabIndex = 0
      '
      'ToolStrip1
      '
      Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRefresh, Me.tsbAddServer, Me.tsbRemoveServer, Me.ToolStripSeparator1, Me.txtSearch, Me.tssbSearch, Me.ToolStripSeparator2})
      Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
      Me.ToolStrip1.Name = "ToolStrip1"
      Me.ToolStrip1.Size = New System.Drawing.Size(1008, 25)
      Me.ToolStrip1.TabIndex = 3
      Me.ToolStrip1.Text = "ToolStrip1"
      '
      'tsbRefresh
      '
      Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.tsbRefresh.Image = My.Resources.Resources.refresh
      Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsbRefresh.Name = "tsbRefresh"
      Me.tsbRefresh.Size = New System.Drawing.Size(23, 22)
      Me.tsbRefresh.Text = "Refresh"
      '
      'tsbAddServer
      '
      Me.tsbAddServer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.tsbAddServer.Image = My.Resources.Resources.attachkk
      Me.tsbAddServer.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsbAddServer.Name = "tsbAddServer"
      Me.tsbAddServer.Size = New System.Drawing.Size(23, 22)
      Me.tsbAddServer.Text = "Add Report Server"
      '
      'tsbRemoveServer
      '
      Me.tsbRemoveServer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.tsbRemoveServer.Image = My.Resources.Resources.dbminus
      Me.tsbRemoveServer.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsbRemoveServer.Name = "tsbRemoveServer"
      Me.tsbRemoveServer.Size = New System.Drawing.Size(23, 22)
      Me.tsbRemoveServer.Text = "Remove Report Server"
      '
      'ToolStripSeparator1
      '
      Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
      Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
      '
      'txtSearch
      '
      Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.txtSearch.Name = "txtSearch"
      Me.txtSearch.Size = New System.Drawing.Size(300, 25)
      ' Mono sizes a ToolStripTextBox by its text, so the minimum keeps the search box at its designed width.
      Me.txtSearch.Control.MinimumSize = Me.txtSearch.Size
      '
      'tssbSearch
      '
      Me.tssbSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.tssbSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ssmReport, Me.ssmColumns})
      Me.tssbSearch.Image = My.Resources.Resources.search
      Me.tssbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tssbSearch.Name = "tssbSearch"
      Me.tssbSearch.Size = New System.Drawing.Size(32, 22)
      Me.tssbSearch.Text = " Search"
      '
      'ssmReport
      '
      Me.ssmReport.Checked = True
      Me.ssmReport.CheckState = System.Windows.Forms.CheckState.Checked
      Me.ssmReport.Name = "ssmReport"
      Me.ssmReport.Size = New System.Drawing.Size(160, 22)
      Me.ssmReport.Text = "Search Report"
      '
      'ssmColumns
      '
      Me.ssmColumns.Name = "ssmColumns"
      Me.ssmColumns.Size = New System.Drawing.Size(160, 22)
      Me.ssmColumns.Text = "Search Columns"
      '
      'ToolStripSeparator2
      '
      Me.ToolStripSeparator2.AutoSize = False
      Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
      Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
      '
      'MenuStrip1
      '
      Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.ExtrasToolStripMenuItem, Me.HilfeToolStripMenuItem})
      Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
      Me.MenuStrip1.Name = "MenuStrip1"
      Me.MenuStrip1.Size = New System.Drawing.Size(1008, 24)
      Me.MenuStrip1.TabIndex = 1
      Me.MenuStrip1.Text = "MenuStrip1"
      '
      'IchToolStripMenuItem
      '
      Me.IchToolStripMenuItem.Name = "IchToolStripMenuItem"
      Me.IchToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
      '
      'ToolStripButton1
      '
      Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
      Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.ToolStripButton1.Name = "ToolStripButton1"
      Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
      Me.ToolStripButton1.Text = "ToolStripButton1"
      '
      'ofdUpload
      '
      Me.ofdUpload.Filter = "Report Server Dateien (*.rdl;*.rds)|*.rdl;*.rds|Reports (*.rdl)|*.rdl|Data Sour" & _
          "ce (*.rds)|*.rds"
      Me.ofdUpload.Multiselect = True
      '
      'frmExplorer
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(1008, 730)
      Me.Controls.Add(Me.SplitContainer1)
      Me.Controls.Add(Me.ToolStrip1)
      Me.Controls.Add(Me.StatusStrip1)
      Me.Controls.Add(Me.MenuStrip1)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MainMenuStrip = Me.MenuStrip1
      Me.Name = "frmExplorer"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "RSToolKit"
      Me.StatusStrip1.ResumeLayout(False)
      Me.StatusStrip1.PerformLayout()
      Me.SplitContainer1.Panel1.ResumeLayout(False)
      Me.SplitContainer1.Panel2.ResumeLayout(False)
      Me.SplitContainer1.ResumeLayout(False)
      Me.cmsTreeView.ResumeLayout(False)
      Me.Panel1.ResumeLayout(False)
      Me.Panel1.PerformLayout()
      Me.TabControl.ResumeLayout(False)
      Me.tpBrowser.ResumeLayout(False)
      Me.cmsListView.ResumeLayout(False)
      Me.tpSearch.ResumeLayout(False)
      CType(Me.dgvSearch, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ToolStrip1.ResumeLayout(False)
      Me.ToolStrip1.PerformLayout()
      Me.MenuStrip1.ResumeLayout(False)
      Me.MenuStrip1.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

  End Sub

End Class
