<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddRS
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddRS))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtWSDomain = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbWSIS = New System.Windows.Forms.CheckBox
        Me.txtWSPassword = New System.Windows.Forms.TextBox
        Me.txtWSUsername = New System.Windows.Forms.TextBox
        Me.txtWSURL = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtWSDomain)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cbWSIS)
        Me.GroupBox1.Controls.Add(Me.txtWSPassword)
        Me.GroupBox1.Controls.Add(Me.txtWSUsername)
        Me.GroupBox1.Controls.Add(Me.txtWSURL)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(268, 154)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Report Server WebService"
        '
        'txtWSDomain
        '
        Me.txtWSDomain.Enabled = False
        Me.txtWSDomain.Location = New System.Drawing.Point(102, 45)
        Me.txtWSDomain.Name = "txtWSDomain"
        Me.txtWSDomain.Size = New System.Drawing.Size(160, 20)
        Me.txtWSDomain.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Domain:"
        '
        'cbWSIS
        '
        Me.cbWSIS.AutoSize = True
        Me.cbWSIS.Checked = True
        Me.cbWSIS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbWSIS.Location = New System.Drawing.Point(61, 123)
        Me.cbWSIS.Name = "cbWSIS"
        Me.cbWSIS.Size = New System.Drawing.Size(192, 17)
        Me.cbWSIS.TabIndex = 7
        Me.cbWSIS.Text = "Integrated Windows Authentication"
        Me.cbWSIS.UseVisualStyleBackColor = True
        '
        'txtWSPassword
        '
        Me.txtWSPassword.Enabled = False
        Me.txtWSPassword.Location = New System.Drawing.Point(102, 97)
        Me.txtWSPassword.Name = "txtWSPassword"
        Me.txtWSPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtWSPassword.Size = New System.Drawing.Size(160, 20)
        Me.txtWSPassword.TabIndex = 6
        '
        'txtWSUsername
        '
        Me.txtWSUsername.Enabled = False
        Me.txtWSUsername.Location = New System.Drawing.Point(102, 71)
        Me.txtWSUsername.Name = "txtWSUsername"
        Me.txtWSUsername.Size = New System.Drawing.Size(160, 20)
        Me.txtWSUsername.TabIndex = 5
        '
        'txtWSURL
        '
        Me.txtWSURL.Location = New System.Drawing.Point(102, 19)
        Me.txtWSURL.Name = "txtWSURL"
        Me.txtWSURL.Size = New System.Drawing.Size(160, 20)
        Me.txtWSURL.TabIndex = 3
        Me.txtWSURL.Text = "http://192.168.120.110/ReportServer"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Password:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Username:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "URL:"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(197, 172)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(116, 172)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 8
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'frmAddRS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 214)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(300, 300)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 250)
        Me.Name = "frmAddRS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add ReportServer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtWSPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtWSUsername As System.Windows.Forms.TextBox
    Friend WithEvents txtWSURL As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbWSIS As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents txtWSDomain As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
