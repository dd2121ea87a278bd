' Stands in for Microsoft.SqlServer.MessageBox.ExceptionMessageBox (SQL Server's exception message box): a plain
' modal dialog built in code with the text, the inner exception's message, the symbol and an OK button.
Imports System.Drawing
Imports System.Media
Imports System.Windows.Forms

Namespace Microsoft.SqlServer.MessageBox

    Public Enum ExceptionMessageBoxButtons
        OK
    End Enum

    Public Enum ExceptionMessageBoxSymbol
        [Error]
        Warning
    End Enum

    Public Class ExceptionMessageBox
        Public Text As String
        Public Caption As String
        ''' <summary>With the tool bar the inner exception's details (type and stack) are shown too.</summary>
        Public ShowToolBar As Boolean
        Public Buttons As ExceptionMessageBoxButtons
        Public Symbol As ExceptionMessageBoxSymbol
        ''' <summary>
        ''' Nothing here reads HelpLink, while the library's box offers a help button that opens it.
        ''' </summary>
        Public HelpLink As String
        Public InnerException As Exception
        Public Beep As Boolean

        ''' <summary>
        ''' Shows the dialog modal to owner (Nothing for none) and returns how it was closed.
        ''' </summary>
        Public Function Show(ByVal owner As IWin32Window) As DialogResult
            Dim message As String = Text
            If InnerException IsNot Nothing Then
                message &= vbCrLf & vbCrLf & InnerException.Message
            End If

            Dim dialog As New Form()
            dialog.Text = Caption
            dialog.FormBorderStyle = FormBorderStyle.FixedDialog
            dialog.MinimizeBox = False
            dialog.MaximizeBox = False
            dialog.ShowInTaskbar = False
            dialog.StartPosition = If(owner Is Nothing, FormStartPosition.CenterScreen, FormStartPosition.CenterParent)

            Dim icon As New PictureBox()
            icon.Image = If(Symbol = ExceptionMessageBoxSymbol.Error, SystemIcons.Error, SystemIcons.Warning).ToBitmap()
            icon.SetBounds(12, 12, 32, 32)
            dialog.Controls.Add(icon)

            Dim label As New Label()
            label.Text = message
            label.MaximumSize = New Size(400, 0)
            label.AutoSize = True
            label.Location = New Point(56, 12)
            dialog.Controls.Add(label)
            Dim bottom As Integer = Math.Max(44, label.Top + label.PreferredSize.Height)

            ' In place of the library's tool bar with its copy and technical-details buttons, the
            ' inner exception's full text is shown at once in a read-only box.
            If ShowToolBar AndAlso InnerException IsNot Nothing Then
                Dim details As New TextBox()
                details.Multiline = True
                details.ReadOnly = True
                details.ScrollBars = ScrollBars.Both
                details.WordWrap = False
                details.Text = InnerException.ToString()
                details.SetBounds(12, bottom + 12, 444, 160)
                dialog.Controls.Add(details)
                bottom = details.Bottom
            End If

            Dim ok As New Button()
            ok.Text = "OK"
            ok.DialogResult = DialogResult.OK
            ok.SetBounds(381, bottom + 12, 75, 23)
            dialog.Controls.Add(ok)
            dialog.AcceptButton = ok
            dialog.ActiveControl = ok
            dialog.CancelButton = ok
            dialog.ClientSize = New Size(468, ok.Bottom + 12)

            If Beep Then
                If Symbol = ExceptionMessageBoxSymbol.Error Then SystemSounds.Hand.Play() Else SystemSounds.Exclamation.Play()
            End If

            Using dialog
                Return dialog.ShowDialog(owner)
            End Using
        End Function
    End Class

End Namespace
