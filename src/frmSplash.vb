#Region " Imports "

Imports System
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

#End Region

Public NotInheritable Class frmSplash

#Region " Private Members "

    ''' <summary>
    ''' Version.Text starts as the designer format "Version {0}.{1:00}", so 2.5 shows as "Version
    ''' 2.05".
    ''' </summary>
    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set the title of the form.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' Fallback when the assembly has no title.
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Initialize all of the text displayed on the splash screen.
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Copyright.Text = My.Application.Info.Copyright

    End Sub

#End Region

End Class
