<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProperties))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpAllgemein = New System.Windows.Forms.TabPage()
        Me.txtModifiedBy = New System.Windows.Forms.TextBox()
        Me.txtModifiedAt = New System.Windows.Forms.TextBox()
        Me.txtCreatedBy = New System.Windows.Forms.TextBox()
        Me.txtCreatedAt = New System.Windows.Forms.TextBox()
        Me.txtFilesize = New System.Windows.Forms.TextBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.txtDatatype = New System.Windows.Forms.TextBox()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cbVersteckt = New System.Windows.Forms.CheckBox()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.tpSicherheit = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lvSecurity = New System.Windows.Forms.ListView()
        Me.Benutzername = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ilEigenschaften = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpSnapshots = New System.Windows.Forms.TabPage()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lvSnapshots = New System.Windows.Forms.ListView()
        Me.cDatum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsEigenschaften = New System.Windows.Forms.ContextMenuStrip(Me.components)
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
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tpDataSource = New System.Windows.Forms.TabPage()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.lvDataSource = New System.Windows.Forms.ListView()
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tpParameter = New System.Windows.Forms.TabPage()
        Me.lvParameter = New System.Windows.Forms.ListView()
        Me.cName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cNullable = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cState = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.ListView4 = New System.Windows.Forms.ListView()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.sfExport = New System.Windows.Forms.SaveFileDialog()
        Me.tTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tpAllgemein.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSicherheit.SuspendLayout()
        Me.tpSnapshots.SuspendLayout()
        Me.cmsEigenschaften.SuspendLayout()
        Me.tpDataSource.SuspendLayout()
        Me.tpParameter.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpAllgemein)
        Me.TabControl1.Controls.Add(Me.tpSicherheit)
        Me.TabControl1.Controls.Add(Me.tpSnapshots)
        Me.TabControl1.Controls.Add(Me.tpDataSource)
        Me.TabControl1.Controls.Add(Me.tpParameter)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(384, 386)
        Me.TabControl1.TabIndex = 0
        '
        'tpAllgemein
        '
        Me.tpAllgemein.Controls.Add(Me.txtModifiedBy)
        Me.tpAllgemein.Controls.Add(Me.txtModifiedAt)
        Me.tpAllgemein.Controls.Add(Me.txtCreatedBy)
        Me.tpAllgemein.Controls.Add(Me.txtCreatedAt)
        Me.tpAllgemein.Controls.Add(Me.txtFilesize)
        Me.tpAllgemein.Controls.Add(Me.txtPath)
        Me.tpAllgemein.Controls.Add(Me.txtDatatype)
        Me.tpAllgemein.Controls.Add(Me.txtID)
        Me.tpAllgemein.Controls.Add(Me.txtName)
        Me.tpAllgemein.Controls.Add(Me.cbVersteckt)
        Me.tpAllgemein.Controls.Add(Me.txtBeschreibung)
        Me.tpAllgemein.Controls.Add(Me.Label11)
        Me.tpAllgemein.Controls.Add(Me.Label10)
        Me.tpAllgemein.Controls.Add(Me.Label9)
        Me.tpAllgemein.Controls.Add(Me.Label8)
        Me.tpAllgemein.Controls.Add(Me.Label7)
        Me.tpAllgemein.Controls.Add(Me.Label6)
        Me.tpAllgemein.Controls.Add(Me.Label5)
        Me.tpAllgemein.Controls.Add(Me.Label4)
        Me.tpAllgemein.Controls.Add(Me.Label2)
        Me.tpAllgemein.Controls.Add(Me.PictureBox)
        Me.tpAllgemein.Location = New System.Drawing.Point(4, 22)
        Me.tpAllgemein.Name = "tpAllgemein"
        Me.tpAllgemein.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAllgemein.Size = New System.Drawing.Size(376, 360)
        Me.tpAllgemein.TabIndex = 0
        Me.tpAllgemein.Text = "Generic"
        Me.tpAllgemein.UseVisualStyleBackColor = True
        '
        'txtModifiedBy
        '
        Me.txtModifiedBy.BackColor = System.Drawing.Color.White
        Me.txtModifiedBy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtModifiedBy.Location = New System.Drawing.Point(99, 214)
        Me.txtModifiedBy.Name = "txtModifiedBy"
        Me.txtModifiedBy.ReadOnly = True
        Me.txtModifiedBy.Size = New System.Drawing.Size(271, 13)
        Me.txtModifiedBy.TabIndex = 30
        '
        'txtModifiedAt
        '
        Me.txtModifiedAt.BackColor = System.Drawing.Color.White
        Me.txtModifiedAt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtModifiedAt.Location = New System.Drawing.Point(99, 193)
        Me.txtModifiedAt.Name = "txtModifiedAt"
        Me.txtModifiedAt.ReadOnly = True
        Me.txtModifiedAt.Size = New System.Drawing.Size(271, 13)
        Me.txtModifiedAt.TabIndex = 29
        '
        'txtCreatedBy
        '
        Me.txtCreatedBy.BackColor = System.Drawing.Color.White
        Me.txtCreatedBy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCreatedBy.Location = New System.Drawing.Point(99, 172)
        Me.txtCreatedBy.Name = "txtCreatedBy"
        Me.txtCreatedBy.ReadOnly = True
        Me.txtCreatedBy.Size = New System.Drawing.Size(271, 13)
        Me.txtCreatedBy.TabIndex = 28
        '
        'txtCreatedAt
        '
        Me.txtCreatedAt.BackColor = System.Drawing.Color.White
        Me.txtCreatedAt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCreatedAt.Location = New System.Drawing.Point(99, 151)
        Me.txtCreatedAt.Name = "txtCreatedAt"
        Me.txtCreatedAt.ReadOnly = True
        Me.txtCreatedAt.Size = New System.Drawing.Size(271, 13)
        Me.txtCreatedAt.TabIndex = 27
        '
        'txtFilesize
        '
        Me.txtFilesize.BackColor = System.Drawing.Color.White
        Me.txtFilesize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilesize.Location = New System.Drawing.Point(99, 130)
        Me.txtFilesize.Name = "txtFilesize"
        Me.txtFilesize.ReadOnly = True
        Me.txtFilesize.Size = New System.Drawing.Size(271, 13)
        Me.txtFilesize.TabIndex = 26
        '
        'txtPath
        '
        Me.txtPath.BackColor = System.Drawing.Color.White
        Me.txtPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPath.Location = New System.Drawing.Point(99, 109)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(271, 13)
        Me.txtPath.TabIndex = 25
        '
        'txtDatatype
        '
        Me.txtDatatype.BackColor = System.Drawing.Color.White
        Me.txtDatatype.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDatatype.Location = New System.Drawing.Point(99, 88)
        Me.txtDatatype.Name = "txtDatatype"
        Me.txtDatatype.ReadOnly = True
        Me.txtDatatype.Size = New System.Drawing.Size(271, 13)
        Me.txtDatatype.TabIndex = 24
        '
        'txtID
        '
        Me.txtID.BackColor = System.Drawing.Color.White
        Me.txtID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtID.Location = New System.Drawing.Point(99, 32)
        Me.txtID.Name = "txtID"
        Me.txtID.ReadOnly = True
        Me.txtID.Size = New System.Drawing.Size(271, 13)
        Me.txtID.TabIndex = 23
        Me.txtID.Text = "OBJECT ID"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(99, 6)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(271, 20)
        Me.txtName.TabIndex = 22
        '
        'cbVersteckt
        '
        Me.cbVersteckt.AutoSize = True
        Me.cbVersteckt.Location = New System.Drawing.Point(99, 330)
        Me.cbVersteckt.Name = "cbVersteckt"
        Me.cbVersteckt.Size = New System.Drawing.Size(60, 17)
        Me.cbVersteckt.TabIndex = 20
        Me.cbVersteckt.Text = "Hidden"
        Me.cbVersteckt.UseVisualStyleBackColor = True
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.Location = New System.Drawing.Point(99, 235)
        Me.txtBeschreibung.Multiline = True
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.Size = New System.Drawing.Size(271, 84)
        Me.txtBeschreibung.TabIndex = 19
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 330)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Attribute:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 235)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Description:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 214)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Modified by:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 193)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Modified at:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 172)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Created by:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Created at:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Size:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Path:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Datatype:"
        '
        'PictureBox
        '
        Me.PictureBox.ErrorImage = Global.RSToolKit.My.Resources.Resources.gears
        Me.PictureBox.Image = Global.RSToolKit.My.Resources.Resources.gears
        Me.PictureBox.InitialImage = Global.RSToolKit.My.Resources.Resources.gears
        Me.PictureBox.Location = New System.Drawing.Point(6, 6)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(83, 79)
        Me.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox.TabIndex = 0
        Me.PictureBox.TabStop = False
        '
        'tpSicherheit
        '
        Me.tpSicherheit.Controls.Add(Me.Button2)
        Me.tpSicherheit.Controls.Add(Me.Button1)
        Me.tpSicherheit.Controls.Add(Me.lvSecurity)
        Me.tpSicherheit.Controls.Add(Me.Label1)
        Me.tpSicherheit.Location = New System.Drawing.Point(4, 22)
        Me.tpSicherheit.Name = "tpSicherheit"
        Me.tpSicherheit.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSicherheit.Size = New System.Drawing.Size(376, 360)
        Me.tpSicherheit.TabIndex = 1
        Me.tpSicherheit.Text = "Security"
        Me.tpSicherheit.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(192, 331)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(86, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Add"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(284, 331)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(86, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Delete"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lvSecurity
        '
        Me.lvSecurity.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Benutzername})
        Me.lvSecurity.Location = New System.Drawing.Point(9, 19)
        Me.lvSecurity.Name = "lvSecurity"
        Me.lvSecurity.Size = New System.Drawing.Size(361, 306)
        Me.lvSecurity.SmallImageList = Me.ilEigenschaften
        Me.lvSecurity.TabIndex = 1
        Me.lvSecurity.UseCompatibleStateImageBehavior = False
        Me.lvSecurity.View = System.Windows.Forms.View.Details
        '
        'Benutzername
        '
        Me.Benutzername.Text = "Username"
        Me.Benutzername.Width = 348
        '
        'ilEigenschaften
        '
        Me.ilEigenschaften.ImageStream = CType(resources.GetObject("ilEigenschaften.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilEigenschaften.TransparentColor = System.Drawing.Color.Transparent
        Me.ilEigenschaften.Images.SetKeyName(0, "User")
        Me.ilEigenschaften.Images.SetKeyName(1, "DBRole")
        Me.ilEigenschaften.Images.SetKeyName(2, "Snapshot")
        Me.ilEigenschaften.Images.SetKeyName(3, "Database")
        Me.ilEigenschaften.Images.SetKeyName(4, "Parameter")
        Me.ilEigenschaften.Images.SetKeyName(5, "Property")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Group- and Username:"
        '
        'tpSnapshots
        '
        Me.tpSnapshots.Controls.Add(Me.Button4)
        Me.tpSnapshots.Controls.Add(Me.Button3)
        Me.tpSnapshots.Controls.Add(Me.lvSnapshots)
        Me.tpSnapshots.Controls.Add(Me.Label3)
        Me.tpSnapshots.Location = New System.Drawing.Point(4, 22)
        Me.tpSnapshots.Name = "tpSnapshots"
        Me.tpSnapshots.Size = New System.Drawing.Size(376, 360)
        Me.tpSnapshots.TabIndex = 2
        Me.tpSnapshots.Text = "Snapshots"
        Me.tpSnapshots.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(174, 308)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(104, 23)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "New Snapshot"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(284, 308)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(86, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Delete"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'lvSnapshots
        '
        Me.lvSnapshots.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.cDatum, Me.cSize, Me.cID})
        Me.lvSnapshots.ContextMenuStrip = Me.cmsEigenschaften
        Me.lvSnapshots.Location = New System.Drawing.Point(9, 19)
        Me.lvSnapshots.Name = "lvSnapshots"
        Me.lvSnapshots.Size = New System.Drawing.Size(361, 283)
        Me.lvSnapshots.SmallImageList = Me.ilEigenschaften
        Me.lvSnapshots.TabIndex = 3
        Me.lvSnapshots.UseCompatibleStateImageBehavior = False
        Me.lvSnapshots.View = System.Windows.Forms.View.Details
        '
        'cDatum
        '
        Me.cDatum.Text = "Date"
        Me.cDatum.Width = 134
        '
        'cSize
        '
        Me.cSize.Text = "Size"
        Me.cSize.Width = 79
        '
        'cID
        '
        Me.cID.Text = "Snapshot-ID"
        Me.cID.Width = 140
        '
        'cmsEigenschaften
        '
        Me.cmsEigenschaften.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lvOffline, Me.ToolStripMenuItem1, Me.LöschenToolStripMenuItem})
        Me.cmsEigenschaften.Name = "cmsEigenschaften"
        Me.cmsEigenschaften.Size = New System.Drawing.Size(153, 76)
        '
        'lvOffline
        '
        Me.lvOffline.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lvAdobePDF, Me.lvExcel, Me.lvTIFF, Me.lvHTML3, Me.lvHTML4, Me.lvCSV, Me.lvXML, Me.lvWebArchiv, Me.lvHTMLOWC})
        Me.lvOffline.Name = "lvOffline"
        Me.lvOffline.Size = New System.Drawing.Size(152, 22)
        Me.lvOffline.Text = "&Export"
        '
        'lvAdobePDF
        '
        Me.lvAdobePDF.Name = "lvAdobePDF"
        Me.lvAdobePDF.Size = New System.Drawing.Size(159, 22)
        Me.lvAdobePDF.Text = "Adobe PDF"
        '
        'lvExcel
        '
        Me.lvExcel.Name = "lvExcel"
        Me.lvExcel.Size = New System.Drawing.Size(159, 22)
        Me.lvExcel.Text = "Microsoft Excel"
        '
        'lvTIFF
        '
        Me.lvTIFF.Name = "lvTIFF"
        Me.lvTIFF.Size = New System.Drawing.Size(159, 22)
        Me.lvTIFF.Text = "TIFF"
        '
        'lvHTML3
        '
        Me.lvHTML3.Name = "lvHTML3"
        Me.lvHTML3.Size = New System.Drawing.Size(159, 22)
        Me.lvHTML3.Text = "HTML 3.2"
        '
        'lvHTML4
        '
        Me.lvHTML4.Name = "lvHTML4"
        Me.lvHTML4.Size = New System.Drawing.Size(159, 22)
        Me.lvHTML4.Text = "HTML 4.0"
        '
        'lvCSV
        '
        Me.lvCSV.Name = "lvCSV"
        Me.lvCSV.Size = New System.Drawing.Size(159, 22)
        Me.lvCSV.Text = "CSV-Datei"
        '
        'lvXML
        '
        Me.lvXML.Name = "lvXML"
        Me.lvXML.Size = New System.Drawing.Size(159, 22)
        Me.lvXML.Text = "XML-Datei"
        '
        'lvWebArchiv
        '
        Me.lvWebArchiv.Name = "lvWebArchiv"
        Me.lvWebArchiv.Size = New System.Drawing.Size(159, 22)
        Me.lvWebArchiv.Text = "Web-Archiv"
        '
        'lvHTMLOWC
        '
        Me.lvHTMLOWC.Name = "lvHTMLOWC"
        Me.lvHTMLOWC.Size = New System.Drawing.Size(159, 22)
        Me.lvHTMLOWC.Text = "HTML mit OWC"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(207, 6)
        '
        'LöschenToolStripMenuItem
        '
        Me.LöschenToolStripMenuItem.Name = "LöschenToolStripMenuItem"
        Me.LöschenToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.LöschenToolStripMenuItem.Text = "&Delete"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 2
        '
        'tpDataSource
        '
        Me.tpDataSource.Controls.Add(Me.btnTest)
        Me.tpDataSource.Controls.Add(Me.lvDataSource)
        Me.tpDataSource.Location = New System.Drawing.Point(4, 22)
        Me.tpDataSource.Name = "tpDataSource"
        Me.tpDataSource.Size = New System.Drawing.Size(376, 360)
        Me.tpDataSource.TabIndex = 4
        Me.tpDataSource.Text = "DataSource"
        Me.tpDataSource.UseVisualStyleBackColor = True
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(294, 308)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 8
        Me.btnTest.Text = "Test"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'lvDataSource
        '
        Me.lvDataSource.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName})
        Me.lvDataSource.Location = New System.Drawing.Point(9, 19)
        Me.lvDataSource.Name = "lvDataSource"
        Me.lvDataSource.Size = New System.Drawing.Size(361, 283)
        Me.lvDataSource.SmallImageList = Me.ilEigenschaften
        Me.lvDataSource.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvDataSource.TabIndex = 7
        Me.lvDataSource.UseCompatibleStateImageBehavior = False
        Me.lvDataSource.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        Me.chName.Text = "Name"
        Me.chName.Width = 284
        '
        'tpParameter
        '
        Me.tpParameter.Controls.Add(Me.lvParameter)
        Me.tpParameter.Location = New System.Drawing.Point(4, 22)
        Me.tpParameter.Name = "tpParameter"
        Me.tpParameter.Size = New System.Drawing.Size(376, 360)
        Me.tpParameter.TabIndex = 5
        Me.tpParameter.Text = "Parameter"
        Me.tpParameter.UseVisualStyleBackColor = True
        '
        'lvParameter
        '
        Me.lvParameter.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.cName, Me.chType, Me.cNullable, Me.cState})
        Me.lvParameter.Location = New System.Drawing.Point(9, 19)
        Me.lvParameter.Name = "lvParameter"
        Me.lvParameter.Size = New System.Drawing.Size(361, 283)
        Me.lvParameter.SmallImageList = Me.ilEigenschaften
        Me.lvParameter.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvParameter.TabIndex = 8
        Me.lvParameter.UseCompatibleStateImageBehavior = False
        Me.lvParameter.View = System.Windows.Forms.View.Details
        '
        'cName
        '
        Me.cName.Text = "Name"
        Me.cName.Width = 102
        '
        'chType
        '
        Me.chType.Text = "Type"
        Me.chType.Width = 95
        '
        'cNullable
        '
        Me.cNullable.Text = "Nullable"
        Me.cNullable.Width = 97
        '
        'cState
        '
        Me.cState.Text = "State"
        Me.cState.Width = 61
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(306, 404)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(214, 404)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(171, 308)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(104, 23)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "Neuer Snapshot"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(281, 308)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(86, 23)
        Me.Button6.TabIndex = 4
        Me.Button6.Text = "Löschen"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'ListView3
        '
        Me.ListView3.Location = New System.Drawing.Point(6, 19)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(361, 283)
        Me.ListView3.TabIndex = 3
        Me.ListView3.UseCompatibleStateImageBehavior = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(0, 13)
        Me.Label12.TabIndex = 2
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(171, 308)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(104, 23)
        Me.Button7.TabIndex = 5
        Me.Button7.Text = "Neuer Snapshot"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(281, 308)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(86, 23)
        Me.Button8.TabIndex = 4
        Me.Button8.Text = "Löschen"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'ListView4
        '
        Me.ListView4.Location = New System.Drawing.Point(6, 19)
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(361, 283)
        Me.ListView4.TabIndex = 3
        Me.ListView4.UseCompatibleStateImageBehavior = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(0, 13)
        Me.Label13.TabIndex = 2
        '
        'frmProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 435)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(416, 473)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(416, 473)
        Me.Name = "frmProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RSToolKit - Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpAllgemein.ResumeLayout(False)
        Me.tpAllgemein.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSicherheit.ResumeLayout(False)
        Me.tpSicherheit.PerformLayout()
        Me.tpSnapshots.ResumeLayout(False)
        Me.tpSnapshots.PerformLayout()
        Me.cmsEigenschaften.ResumeLayout(False)
        Me.tpDataSource.ResumeLayout(False)
        Me.tpParameter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpAllgemein As System.Windows.Forms.TabPage
    Friend WithEvents tpSicherheit As System.Windows.Forms.TabPage
    Friend WithEvents tpSnapshots As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbVersteckt As System.Windows.Forms.CheckBox
    Friend WithEvents txtBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lvSecurity As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents lvSnapshots As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents ilEigenschaften As System.Windows.Forms.ImageList
    Friend WithEvents Benutzername As System.Windows.Forms.ColumnHeader
    Friend WithEvents cDatum As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents cID As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmsEigenschaften As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents lvOffline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvAdobePDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvTIFF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvHTML3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvHTML4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvWebArchiv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvHTMLOWC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sfExport As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tpDataSource As System.Windows.Forms.TabPage
    Friend WithEvents tpParameter As System.Windows.Forms.TabPage
    Friend WithEvents lvDataSource As System.Windows.Forms.ListView
    Friend WithEvents lvParameter As System.Windows.Forms.ListView
    Friend WithEvents cName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chType As System.Windows.Forms.ColumnHeader
    Friend WithEvents cNullable As System.Windows.Forms.ColumnHeader
    Friend WithEvents cState As System.Windows.Forms.ColumnHeader
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents tTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtDatatype As System.Windows.Forms.TextBox
    Friend WithEvents txtModifiedBy As System.Windows.Forms.TextBox
    Friend WithEvents txtModifiedAt As System.Windows.Forms.TextBox
    Friend WithEvents txtCreatedBy As System.Windows.Forms.TextBox
    Friend WithEvents txtCreatedAt As System.Windows.Forms.TextBox
    Friend WithEvents txtFilesize As System.Windows.Forms.TextBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
End Class
