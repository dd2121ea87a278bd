' Stands in for Microsoft.Reporting.WinForms.ReportViewer (the Reporting Services report viewer control). It renders
' nothing itself: a local report shows the bound table of each dataset its definition names, a server report shows
' as text what the report server's URL access renders for it.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml

Namespace Microsoft.Reporting.WinForms

    Public Enum ProcessingMode
        Local
        Remote
    End Enum

    Public Class ReportDataSource
        Public Property Name As String
        ''' <summary>
        ''' This is typed as DataTable here, while the library's ReportDataSource.Value is an Object
        ''' that also takes other sources such as an IEnumerable.
        ''' </summary>
        Public Property Value As DataTable

        Public Sub New(ByVal Name As String, ByVal Value As DataTable)
            Me.Name = Name
            Me.Value = Value
        End Sub
    End Class

    Public Class ReportDataSourceCollection
        Inherits Collection(Of ReportDataSource)
    End Class

    Public Class LocalReport
        ''' <summary>Manifest resource name of the definition in the program's assembly, read when ReportPath is empty.</summary>
        Public Property ReportEmbeddedResource As String
        Public Property ReportPath As String
        Public ReadOnly Property DataSources As New ReportDataSourceCollection
    End Class

    Public Class ServerReport
        ''' <summary>The report server's address, e.g. http://127.0.0.1:8080/ReportServer.</summary>
        Public Property ReportServerUrl As Uri
        ''' <summary>Catalog path of the report, e.g. /Folder/Report.</summary>
        Public Property ReportPath As String
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Public Property ProcessingMode As ProcessingMode
        Public ReadOnly Property LocalReport As New LocalReport
        Public ReadOnly Property ServerReport As New ServerReport

        ' A local report's tables are stacked in Pages, a server report's rendering is the text of Rendering.
        Private WithEvents Pages As New FlowLayoutPanel
        Private Rendering As New TextBox

        Public Sub New()
            Pages.Dock = DockStyle.Fill
            Pages.FlowDirection = FlowDirection.TopDown
            Pages.WrapContents = False
            Pages.AutoScroll = True
            Rendering.Dock = DockStyle.Fill
            Rendering.Multiline = True
            Rendering.ReadOnly = True
            Rendering.ScrollBars = ScrollBars.Both
            Rendering.Visible = False
            Controls.Add(Pages)
            Controls.Add(Rendering)
        End Sub

        ''' <summary>
        ''' This runs on the calling thread and returns only once the report is shown, while the
        ''' library's RefreshReport processes the report in the background and raises
        ''' RenderingComplete when done.
        ''' </summary>
        Public Sub RefreshReport()
            Pages.Controls.Clear()
            Pages.Visible = ProcessingMode = ProcessingMode.Local
            Rendering.Visible = ProcessingMode = ProcessingMode.Remote
            Try
                If ProcessingMode = ProcessingMode.Remote Then
                    ShowServerReport()
                Else
                    ShowLocalReport()
                End If
            Catch ex As Exception
                If ProcessingMode = ProcessingMode.Remote Then
                    Rendering.Text = "The report could not be shown: " & ex.Message
                Else
                    AddLabel("The report could not be shown: " & ex.Message)
                End If
            End Try
            FitWidths()
        End Sub

        Private Sub ShowLocalReport()
            Dim definition As New XmlDocument
            If Not String.IsNullOrEmpty(LocalReport.ReportPath) Then
                definition.Load(LocalReport.ReportPath)
            Else
                Using stream As Stream = Assembly.GetEntryAssembly().GetManifestResourceStream(LocalReport.ReportEmbeddedResource)
                    If stream Is Nothing Then Throw New FileNotFoundException("No embedded report definition named " & LocalReport.ReportEmbeddedResource)
                    definition.Load(stream)
                End Using
            End If

            For Each dataSet As XmlElement In definition.GetElementsByTagName("DataSet", "*")
                Dim name As String = dataSet.GetAttribute("Name")
                Dim source As ReportDataSource = LocalReport.DataSources.FirstOrDefault(Function(s) s.Name = name)
                If source Is Nothing Then
                    AddLabel("A data source instance has not been supplied for the data set '" & name & "'.")
                    Continue For
                End If

                AddLabel(name).Font = New Font(Font, FontStyle.Bold)
                Dim grid As New DataGridView
                grid.ReadOnly = True
                grid.AllowUserToAddRows = False
                grid.AllowUserToDeleteRows = False
                grid.RowHeadersVisible = False
                grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                grid.Height = grid.ColumnHeadersHeight + (Math.Max(source.Value.Rows.Count, 1) * grid.RowTemplate.Height) + SystemInformation.HorizontalScrollBarHeight + 4
                Pages.Controls.Add(grid)
                grid.DataSource = source.Value
            Next
        End Sub

        ''' <summary>
        ''' GET {ReportServerUrl}?{ReportPath}&amp;rs:Format=HTML4.0 with the user's own credentials, shown as text.
        ''' </summary>
        Private Sub ShowServerReport()
            Dim request As WebRequest = WebRequest.Create(ServerReport.ReportServerUrl.ToString() & "?" & ServerReport.ReportPath & "&rs:Format=HTML4.0")
            ' This always sends the current user's credentials, while the library's ServerReport
            ' takes other credentials through ReportServerCredentials.
            request.Credentials = CredentialCache.DefaultCredentials
            Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
                Rendering.Text = reader.ReadToEnd()
            End Using
        End Sub

        Private Function AddLabel(ByVal text As String) As Label
            Dim label As New Label
            label.Text = text
            label.AutoSize = True
            Pages.Controls.Add(label)
            Return label
        End Function

        ''' <summary>The stacked tables take the width of the control, less room for its vertical scroll bar.</summary>
        Private Sub FitWidths() Handles Pages.Resize
            For Each item As Control In Pages.Controls
                If TypeOf item Is DataGridView Then item.Width = Pages.Width - item.Margin.Horizontal - SystemInformation.VerticalScrollBarWidth - 4
            Next
        End Sub
    End Class

End Namespace
