' Stand-in for a SQL Server Reporting Services 2005 report server: its rendering, a plain
' stand-in and no layout engine. A document of the requested format holds the report's name and
' the text of its text boxes, read from the definition. URL access (GET
' /ReportServer?/path&rs:Format=F) answers with the same rendering.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web
Imports System.Web.Services.Protocols
Imports System.Xml

Namespace ReportServerStandIn

    Public NotInheritable Class Renderer

        ''' <summary>
        ''' Renders the definition in one of the formats PDF, EXCEL, IMAGE, CSV, XML, MHTML,
        ''' HTML3.2, HTML4.0 and HTMLOWC; another format is a fault.
        ''' </summary>
        Friend Shared Function Render(ByVal format As String, ByVal name As String, ByVal definition As Byte(), ByRef extension As String, ByRef mimeType As String, ByRef encoding As String) As Byte()
            Dim doc As XmlDocument = Catalog.ReadDefinition(definition)
            ' Name and text of each text box; RDL 2005 keeps the text in Value, later RDL in TextRun/Value.
            Dim boxes As New List(Of String())
            For Each box As XmlElement In Catalog.Elements(doc, "//*[local-name()='Textbox']")
                Dim text As String = String.Join(" ", Catalog.Elements(box, ".//*[local-name()='Value' and (local-name(..)='Textbox' or local-name(..)='TextRun')]").Select(Function(v) v.InnerText))
                boxes.Add(New String() {box.GetAttribute("Name"), text})
            Next
            Dim utf8 As New UTF8Encoding(False)
            encoding = Nothing
            Select Case If(format, "").ToUpperInvariant()
                Case "PDF"
                    extension = "pdf" : mimeType = "application/pdf"
                    Return Pdf(name, boxes)
                Case "IMAGE"
                    extension = "tif" : mimeType = "image/tiff"
                    Return Tiff(name, boxes)
                Case "EXCEL"
                    ' A report server of this version writes the EXCEL format as a binary Excel
                    ' workbook, while this stub returns XML spreadsheet text under the xls
                    ' extension.
                    extension = "xls" : mimeType = "application/vnd.ms-excel" : encoding = "utf-8"
                    Return utf8.GetBytes(Spreadsheet(name, boxes))
                Case "CSV"
                    extension = "csv" : mimeType = "text/csv" : encoding = "utf-8"
                    Dim csv As New StringBuilder("Report,Textbox,Value" & vbCrLf)
                    For Each b As String() In boxes
                        csv.Append(CsvField(name) & "," & CsvField(b(0)) & "," & CsvField(b(1)) & vbCrLf)
                    Next
                    Return utf8.GetBytes(csv.ToString())
                Case "XML"
                    extension = "xml" : mimeType = "text/xml" : encoding = "utf-8"
                    Return utf8.GetBytes(Xml(name, boxes))
                Case "MHTML"
                    extension = "mhtml" : mimeType = "multipart/related" : encoding = "utf-8"
                    Dim boundary As String = "----=_StandIn_" & Guid.NewGuid().ToString("N")
                    Return utf8.GetBytes("MIME-Version: 1.0" & vbCrLf &
                        "Content-Type: multipart/related; boundary=""" & boundary & """; type=""text/html""" & vbCrLf & vbCrLf &
                        "--" & boundary & vbCrLf &
                        "Content-Type: text/html; charset=""utf-8""" & vbCrLf &
                        "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf &
                        Convert.ToBase64String(utf8.GetBytes(Html("-//W3C//DTD HTML 4.01//EN", name, boxes)), Base64FormattingOptions.InsertLineBreaks) & vbCrLf &
                        "--" & boundary & "--" & vbCrLf)
                Case "HTML3.2"
                    extension = "htm" : mimeType = "text/html" : encoding = "utf-8"
                    Return utf8.GetBytes(Html("-//W3C//DTD HTML 3.2 Final//EN", name, boxes))
                ' A report server renders HTMLOWC with Office Web Components controls, while this
                ' stub gives the same HTML as HTML4.0.
                Case "HTML4.0", "HTMLOWC"
                    extension = "htm" : mimeType = "text/html" : encoding = "utf-8"
                    Return utf8.GetBytes(Html("-//W3C//DTD HTML 4.01//EN", name, boxes))
                Case Else
                    Throw Catalog.Fault("rsRenderingExtensionNotFound", "The rendering format '" & format & "' is not known.")
            End Select
        End Function

        Private Shared Function CsvField(ByVal value As String) As String
            Return """" & value.Replace("""", """""") & """"
        End Function

        Private Shared Function Html(ByVal doctype As String, ByVal name As String, ByVal boxes As List(Of String())) As String
            Dim s As New StringBuilder("<!DOCTYPE HTML PUBLIC """ & doctype & """>" & vbCrLf)
            s.Append("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""><title>" & WebUtility.HtmlEncode(name) & "</title></head>" & vbCrLf)
            s.Append("<body><h1>" & WebUtility.HtmlEncode(name) & "</h1>" & vbCrLf)
            For Each b As String() In boxes
                s.Append("<p title=""" & WebUtility.HtmlEncode(b(0)) & """>" & WebUtility.HtmlEncode(b(1)) & "</p>" & vbCrLf)
            Next
            s.Append("</body></html>" & vbCrLf)
            Return s.ToString()
        End Function

        Private Shared Function Xml(ByVal name As String, ByVal boxes As List(Of String())) As String
            Dim s As New StringWriter
            Using w As New XmlTextWriter(s)
                w.Formatting = Formatting.Indented
                w.WriteStartElement("Report")
                w.WriteAttributeString("Name", name)
                For Each b As String() In boxes
                    w.WriteStartElement("Textbox")
                    w.WriteAttributeString("Name", b(0))
                    w.WriteString(b(1))
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
            Return s.ToString()
        End Function

        ''' <summary>
        ''' An XML spreadsheet: the report's name in the first row, then one row per text box.
        ''' </summary>
        Private Shared Function Spreadsheet(ByVal name As String, ByVal boxes As List(Of String())) As String
            Const ss As String = "urn:schemas-microsoft-com:office:spreadsheet"
            Dim s As New StringWriter
            Using w As New XmlTextWriter(s)
                w.WriteStartDocument()
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("Workbook", ss)
                w.WriteAttributeString("xmlns", "ss", Nothing, ss)
                w.WriteStartElement("Worksheet", ss)
                w.WriteAttributeString("Name", ss, "Report")
                w.WriteStartElement("Table", ss)
                Dim rows As New List(Of String()) From {New String() {name}}
                rows.AddRange(boxes)
                For Each r As String() In rows
                    w.WriteStartElement("Row", ss)
                    For Each cell As String In r
                        w.WriteStartElement("Cell", ss)
                        w.WriteStartElement("Data", ss)
                        w.WriteAttributeString("Type", ss, "String")
                        w.WriteString(cell)
                        w.WriteEndElement()
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                Next
                w.WriteEndDocument()
            End Using
            Return s.ToString()
        End Function

        ''' <summary>
        ''' A one-page PDF with the report's name and the text boxes' text as lines of Helvetica.
        ''' </summary>
        Private Shared Function Pdf(ByVal name As String, ByVal boxes As List(Of String())) As Byte()
            Dim latin As Encoding = Encoding.GetEncoding("iso-8859-1")
            Dim content As New StringBuilder("BT /F1 12 Tf 16 TL 50 800 Td")
            For Each line As String In {name}.Concat(boxes.Select(Function(b) b(1)))
                content.Append(" (" & line.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)").Replace(vbCr, " ").Replace(vbLf, " ") & ") Tj T*")
            Next
            content.Append(" ET")
            Dim objects As String() = {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
                "<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream"}
            ' One byte per character in Latin-1, so string lengths are byte offsets.
            Dim file As New StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i As Integer = 0 To objects.Length - 1
                offsets.Add(file.Length)
                file.Append((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Integer = file.Length
            file.Append("xref" & vbLf & "0 " & (objects.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each offset As Integer In offsets
                file.Append(offset.ToString("D10") & " 00000 n " & vbLf)
            Next
            file.Append("trailer" & vbLf & "<< /Size " & (objects.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            Return latin.GetBytes(file.ToString())
        End Function

        ''' <summary>
        ''' A TIFF image with the same lines as the PDF, as high as they need.
        ''' </summary>
        Private Shared Function Tiff(ByVal name As String, ByVal boxes As List(Of String())) As Byte()
            Dim lines As String() = {name}.Concat(boxes.Select(Function(b) b(1))).ToArray()
            Using bmp As New Bitmap(600, 80 + lines.Length * 22), g As Graphics = Graphics.FromImage(bmp), font As New Font(FontFamily.GenericSansSerif, 12)
                g.Clear(Color.White)
                Dim y As Single = 40
                For Each line As String In lines
                    g.DrawString(line, font, Brushes.Black, 40, y)
                    y += 22
                Next
                Dim ms As New MemoryStream
                bmp.Save(ms, ImageFormat.Tiff)
                Return ms.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' URL access: query is what follows "?" in /ReportServer?/Folder/Report&amp;rs:Format=F
        ''' (HTML4.0 when no format is given). A missing report gives status 404.
        ''' </summary>
        Public Shared Function UrlAccess(ByVal query As String, ByRef status As Integer, ByRef mimeType As String) As Byte()
            Dim parts As String() = query.Split("&"c)
            Dim path As String = HttpUtility.UrlDecode(parts(0))
            Dim format As String = "HTML4.0"
            For Each p As String In parts.Skip(1)
                Dim pair As String() = p.Split(New Char() {"="c}, 2)
                ' Only rs:Format is read here; a report server also takes report parameters and
                ' other rs: and rc: settings from these pairs.
                If pair.Length = 2 AndAlso String.Equals(HttpUtility.UrlDecode(pair(0)), "rs:Format", StringComparison.OrdinalIgnoreCase) Then format = HttpUtility.UrlDecode(pair(1))
            Next
            Dim name As String = Nothing
            Dim definition As Byte() = Nothing
            SyncLock Catalog.Lock
                Dim e As Entry = Catalog.Find(path)
                If e IsNot Nothing AndAlso e.Item.Type = ItemTypeEnum.Report Then
                    name = e.Item.Name
                    definition = e.Content
                End If
            End SyncLock
            mimeType = "text/plain; charset=utf-8"
            If name Is Nothing Then
                status = 404
                Return Encoding.UTF8.GetBytes("The report '" & path & "' cannot be found.")
            End If
            Try
                status = 200
                Return Render(format, name, definition, Nothing, mimeType, Nothing)
            Catch ex As SoapException
                status = 400
                Return Encoding.UTF8.GetBytes(ex.Message)
            End Try
        End Function

    End Class

End Namespace
