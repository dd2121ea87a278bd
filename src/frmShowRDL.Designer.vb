<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowRDL
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowRDL))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpReport = New System.Windows.Forms.TabPage
        Me.ReportViewer = New Microsoft.Reporting.WinForms.ReportViewer
        Me.tpElements = New System.Windows.Forms.TabPage
        Me.tvRDL = New System.Windows.Forms.TreeView
        Me.btnOK = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.tpReport.SuspendLayout()
        Me.tpElements.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpReport)
        Me.TabControl1.Controls.Add(Me.tpElements)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(860, 509)
        Me.TabControl1.TabIndex = 0
        '
        'tpReport
        '
        Me.tpReport.Controls.Add(Me.ReportViewer)
        Me.tpReport.Location = New System.Drawing.Point(4, 22)
        Me.tpReport.Name = "tpReport"
        Me.tpReport.Size = New System.Drawing.Size(852, 483)
        Me.tpReport.TabIndex = 2
        Me.tpReport.Text = "Report"
        Me.tpReport.UseVisualStyleBackColor = True
        '
        'ReportViewer
        '
        Me.ReportViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer.LocalReport.ReportEmbeddedResource = "RDLInfoViewer.rdlc"
        Me.ReportViewer.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer.Name = "ReportViewer"
        Me.ReportViewer.Size = New System.Drawing.Size(852, 483)
        Me.ReportViewer.TabIndex = 1
        '
        'tpElements
        '
        Me.tpElements.Controls.Add(Me.tvRDL)
        Me.tpElements.Location = New System.Drawing.Point(4, 22)
        Me.tpElements.Name = "tpElements"
        Me.tpElements.Padding = New System.Windows.Forms.Padding(3)
        Me.tpElements.Size = New System.Drawing.Size(752, 483)
        Me.tpElements.TabIndex = 1
        Me.tpElements.Text = "XML Elements"
        Me.tpElements.UseVisualStyleBackColor = True
        '
        'tvRDL
        '
        Me.tvRDL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvRDL.Location = New System.Drawing.Point(3, 3)
        Me.tvRDL.Name = "tvRDL"
        Me.tvRDL.Size = New System.Drawing.Size(746, 477)
        Me.tvRDL.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(797, 527)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmShowRDL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 562)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmShowRDL"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RDL Info Viewer"
        Me.TabControl1.ResumeLayout(False)
        Me.tpReport.ResumeLayout(False)
        Me.tpElements.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpElements As System.Windows.Forms.TabPage
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tpReport As System.Windows.Forms.TabPage
    Friend WithEvents ReportViewer As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents tvRDL As System.Windows.Forms.TreeView
End Class
