' Stand-in for the report viewer (Microsoft.Reporting.WinForms), a renderer that NuGet does not
' serve: the members LibrocassaNET calls. LocalReport reads the data set names and the parameters
' from the report definition (.rdlc) at ReportPath; the viewer shows, and Render returns, a plain
' rendering of the report: its title, its parameters and the rows of the data sets it names.
Imports System.Collections.ObjectModel
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports System.Xml.Linq

Public Enum DisplayMode
    Normal
    PrintLayout
End Enum

Public Enum ZoomMode
    FullPage
    PageWidth
    Percent
End Enum

Public Class Warning
End Class

Public Class ReportParameter
    Public Property Name As String
    Public Property Values As New List(Of String)

    Public Sub New(ByVal name As String, ByVal value As String)
        Me.Name = name
        Values.Add(value)
    End Sub
End Class

Public Class ReportDataSource
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class ReportDataSourceCollection
    Inherits Collection(Of ReportDataSource)
End Class

Public Class RenderingCompleteEventArgs
    Inherits EventArgs
End Class

Public Class LocalReport
    Private Shared ReadOnly Latin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)
    Private ReadOnly _dataSources As New ReportDataSourceCollection
    Private ReadOnly _parameters As New Dictionary(Of String, String)

    Public Property ReportPath As String = ""
    Public Property ReportEmbeddedResource As String = ""
    Public Property DisplayName As String = ""

    Public ReadOnly Property DataSources() As ReportDataSourceCollection
        Get
            Return _dataSources
        End Get
    End Property

    Private Function Definition() As XElement
        Return XElement.Load(ReportPath)
    End Function

    Private Function DefinedNames(ByVal element As String) As List(Of String)
        Return (From e In Definition().Descendants() Where e.Name.LocalName = element Select CStr(e.Attribute("Name"))).ToList()
    End Function

    ''' <summary>
    ''' As the real viewer does, a parameter the report does not define is refused.
    ''' </summary>
    Public Sub SetParameters(ByVal parameters As IEnumerable(Of ReportParameter))
        Dim defined As List(Of String) = DefinedNames("ReportParameter")
        For Each p As ReportParameter In parameters
            If Not defined.Contains(p.Name) Then Throw New ArgumentException(String.Format("An attempt was made to set a report parameter '{0}' that is not defined in this report.", p.Name))
            _parameters(p.Name) = p.Values.FirstOrDefault()
        Next
    End Sub

    ''' <summary>
    ''' The report as lines of text: title, parameters, then for each data set the report names the
    ''' rows of the data source of that name, one line each, the columns aligned in width, or
    ''' separated by tabs.
    ''' </summary>
    Friend Function Lines(Optional ByVal tabs As Boolean = False) As List(Of String)
        Dim result As New List(Of String) From {DisplayName, ""}
        For Each p As KeyValuePair(Of String, String) In _parameters
            result.Add(p.Key & ": " & p.Value)
        Next
        For Each dataSetName As String In DefinedNames("DataSet")
            Dim source As ReportDataSource = _dataSources.LastOrDefault(Function(s) s.Name = dataSetName)
            Dim table As DataTable = If(source Is Nothing, Nothing, TryCast(source.Value, DataTable))
            If table Is Nothing Then Continue For
            Dim rows As New List(Of String()) From {(From c As DataColumn In table.Columns Select c.ColumnName).ToArray()}
            rows.AddRange(From row As DataRow In table.Rows Select (From v In row.ItemArray Select Testo(v)).ToArray())
            Dim widths() As Integer = (From i In Enumerable.Range(0, table.Columns.Count) Select rows.Max(Function(r) r(i).Length)).ToArray()
            result.Add("")
            For Each cells As String() In rows
                result.Add(If(tabs, String.Join(vbTab, cells), String.Join("  ", cells.Select(Function(c, i) c.PadRight(widths(i)))).TrimEnd()))
            Next
        Next
        Return result
    End Function

    Private Shared Function Testo(ByVal value As Object) As String
        If TypeOf value Is Date Then
            Dim d As Date = CDate(value)
            Return If(d.TimeOfDay = TimeSpan.Zero, d.ToShortDateString(), d.ToString())
        End If
        If TypeOf value Is Decimal Then Return CDec(value).ToString("N2")
        Return Convert.ToString(value)
    End Function

    ''' <summary>
    ''' Excel: the lines as tab-separated text; Word: an RTF document; PDF: a PDF page of text;
    ''' Image: a picture of the page in the OutputFormat of deviceInfo (JPEG, TIFF or EMF).
    ''' </summary>
    Public Function Render(ByVal format As String, ByVal deviceInfo As String, ByRef mimeType As String, ByRef encoding As String, ByRef fileNameExtension As String, ByRef streams() As String, ByRef warnings() As Warning) As Byte()
        streams = New String() {}
        warnings = New Warning() {}
        encoding = "utf-8"
        Select Case format.ToUpperInvariant()
            Case "EXCEL"
                mimeType = "application/vnd.ms-excel"
                fileNameExtension = "xls"
                Return New UTF8Encoding(True).GetBytes(String.Join(vbCrLf, Lines(True)) & vbCrLf)
            Case "WORD"
                mimeType = "application/msword"
                fileNameExtension = "doc"
                Return System.Text.Encoding.ASCII.GetBytes(Rtf())
            Case "PDF"
                mimeType = "application/pdf"
                fileNameExtension = "pdf"
                Return Pdf()
            Case "IMAGE"
                Return Immagine(deviceInfo, mimeType, fileNameExtension)
            Case Else
                Throw New ArgumentException("Formato di stampa non gestito: " & format)
        End Select
    End Function

    Private Function Rtf() As String
        Dim sb As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0 Courier New;}}\f0\fs18 ")
        For Each line As String In Lines()
            For Each c As Char In line
                Select Case c
                    Case "\"c, "{"c, "}"c
                        sb.Append("\" & c)
                    Case vbTab
                        sb.Append("\tab ")
                    Case Else
                        If AscW(c) < 128 Then sb.Append(c) Else sb.Append("\u" & AscW(c) & "?")
                End Select
            Next
            sb.Append("\par" & vbCrLf)
        Next
        Return sb.Append("}").ToString()
    End Function

    Private Function Pdf() As Byte()
        ' A landscape page, and Courier (0.6 em wide) no larger than 9 points and small enough for
        ' the longest line to fit between the margins.
        Dim corpo As Double = Math.Min(9, (842 - 60) / (0.6 * Math.Max(1, Lines().Max(Function(l) l.Length))))
        Dim text As New StringBuilder(String.Format(Globalization.CultureInfo.InvariantCulture, "BT /F1 {0:0.##} Tf {1:0.##} TL 30 565 Td ", corpo, corpo * 1.2))
        For Each line As String In Lines()
            text.Append("(" & line.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj T* ")
        Next
        text.Append("ET")
        Dim objects As String() = {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 842 595] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
            "<< /Length " & Latin1.GetByteCount(text.ToString()) & " >>" & vbLf & "stream" & vbLf & text.ToString() & vbLf & "endstream",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>"}
        Dim pdfText As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i As Integer = 0 To objects.Length - 1
            offsets.Add(Latin1.GetByteCount(pdfText.ToString()))
            pdfText.Append((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Integer = Latin1.GetByteCount(pdfText.ToString())
        pdfText.Append("xref" & vbLf & "0 " & (objects.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each offset As Integer In offsets
            pdfText.Append(offset.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        pdfText.Append("trailer << /Size " & (objects.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF")
        Return Latin1.GetBytes(pdfText.ToString())
    End Function

    ''' <summary>
    ''' The page drawn as text on white, landscape.
    ''' </summary>
    Friend Function Pagina() As Bitmap
        Dim page As New Bitmap(1169, 827)
        Using g As Graphics = Graphics.FromImage(page)
            g.Clear(Color.White)
            DisegnaRighe(g, Lines(), page.Width)
        End Using
        Return page
    End Function

    ''' <summary>
    ''' Draws the lines from 30 pixels in, one character at a time at a fixed pitch, so that each
    ''' character keeps the monospaced width (no ligature moves the columns), in a monospaced font no
    ''' larger than 9 points and small enough for the longest line to fit the width. Returns the
    ''' size drawn.
    ''' </summary>
    Friend Shared Function DisegnaRighe(ByVal g As Graphics, ByVal righe As List(Of String), ByVal larghezza As Integer) As Size
        Dim colonne As Integer = Math.Max(1, righe.Max(Function(r) r.Length))
        Dim passo As Single
        Using prova As New Font(FontFamily.GenericMonospace, 9)
            passo = g.MeasureString(New String("0"c, 100), prova, PointF.Empty, StringFormat.GenericTypographic).Width / 100
        End Using
        Using font As New Font(FontFamily.GenericMonospace, Math.Min(9.0F, 9.0F * (larghezza - 60) / (passo * colonne)))
            passo = g.MeasureString(New String("0"c, 100), font, PointF.Empty, StringFormat.GenericTypographic).Width / 100
            Dim y As Single = 30
            For Each riga As String In righe
                For i As Integer = 0 To riga.Length - 1
                    g.DrawString(riga(i), font, Brushes.Black, 30 + i * passo, y, StringFormat.GenericTypographic)
                Next
                y += font.GetHeight(g) + 2
            Next
            Return New Size(CInt(60 + colonne * passo), CInt(y + 30))
        End Using
    End Function

    Private Function Immagine(ByVal deviceInfo As String, ByRef mimeType As String, ByRef fileNameExtension As String) As Byte()
        Dim outputFormat As String = CStr(XElement.Parse(deviceInfo).Element("OutputFormat")).Trim().ToUpperInvariant()
        Dim imageFormat As ImageFormat
        Select Case outputFormat
            Case "JPEG"
                imageFormat = ImageFormat.Jpeg
                mimeType = "image/jpeg"
                fileNameExtension = "jpg"
            Case "TIFF"
                imageFormat = ImageFormat.Tiff
                mimeType = "image/tiff"
                fileNameExtension = "tif"
            Case Else
                ' EMF: GDI+ under Mono has no EMF encoder, so the page is written as PNG.
                imageFormat = ImageFormat.Png
                mimeType = "image/png"
                fileNameExtension = "png"
        End Select
        Using page As Bitmap = Pagina(), stream As New MemoryStream()
            page.Save(stream, imageFormat)
            Return stream.ToArray()
        End Using
    End Function
End Class

''' <summary>
''' Shows the plain rendering of its LocalReport once the display mode is set.
''' </summary>
Public Class ReportViewer
    Inherits UserControl

    Private ReadOnly _localReport As New LocalReport
    Private ReadOnly _testo As New Pagina With {.Dock = DockStyle.Fill}

    ''' <summary>
    ''' The page on the screen: its lines drawn as in the pictures, at 9 points, scrolling; Text
    ''' holds them too.
    ''' </summary>
    Private Class Pagina
        Inherits Panel

        Public Sub New()
            AutoScroll = True
            BackColor = Color.White
            DoubleBuffered = True
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Using g As Graphics = CreateGraphics()
                AutoScrollMinSize = LocalReport.DisegnaRighe(g, Righe(), Integer.MaxValue)
            End Using
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Private Function Righe() As List(Of String)
            Return Text.Split({vbCrLf}, StringSplitOptions.None).ToList()
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
            LocalReport.DisegnaRighe(e.Graphics, Righe(), Integer.MaxValue)
            MyBase.OnPaint(e)
        End Sub
    End Class

    Public Event RenderingComplete(ByVal sender As Object, ByVal e As RenderingCompleteEventArgs)

    Public Property ZoomMode As ZoomMode = ZoomMode.PageWidth
    Public Property ShowPromptAreaButton As Boolean = True

    Public Sub New()
        Controls.Add(_testo)
    End Sub

    Public ReadOnly Property LocalReport() As LocalReport
        Get
            Return _localReport
        End Get
    End Property

    Public Sub SetDisplayMode(ByVal mode As DisplayMode)
        _testo.Text = String.Join(vbCrLf, _localReport.Lines())
        RaiseEvent RenderingComplete(Me, New RenderingCompleteEventArgs)
    End Sub
End Class
