' Stand-in for ComponentOne C1Report (a renderer): runs a format file's RecordSource on SQL Server and lays the rows
' out as text lines (column: value); prints them without a physical printer.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Xml

Namespace C1.C1Report
    Public Class C1Report
        Friend ReadOnly Lines As New List(Of String)
        Private _next As Integer
        Public ReadOnly Property DataSource As DataSource
        Public ReadOnly Property Layout As New Layout
        Public ReadOnly Property Document As New ReportDocument

        Public Sub New()
            DataSource = New DataSource(Me)
            AddHandler Document.BeginPrint, Sub() _next = 0
            AddHandler Document.PrintPage, AddressOf PrintPage
        End Sub

        ' What the PDF exporter takes.
        Public ReadOnly Property C1Document As C1Report
            Get
                ' Returns the report itself, so the exporter can read its Lines; in C1Report this
                ' property gives a C1PrintDocument built from the rendered report.
                Return Me
            End Get
        End Property

        ' Reads the named report's RecordSource from a format file: <Reports><Report><Name/><DataSource><RecordSource/>.
        Public Sub Load(fileName As String, reportName As String)
            Dim x As New XmlDocument
            x.Load(fileName)
            For Each r As XmlNode In x.SelectNodes("/Reports/Report")
                If r.SelectSingleNode("Name")?.InnerText = reportName Then
                    DataSource.RecordSource = r.SelectSingleNode("DataSource/RecordSource")?.InnerText
                    Exit Sub
                End If
            Next
            Throw New ArgumentException("Report '" & reportName & "' not found in " & fileName)
        End Sub

        ' Runs RecordSource against the server the (OLE DB style) ConnectionString names.
        Public Sub Render()
            Dim b As New DbConnectionStringBuilder With {.ConnectionString = DataSource.ConnectionString}
            b.Remove("Provider")
            Lines.Clear()
            ' Only SQL Server is reached here: the OLE DB Provider key is dropped and SqlClient
            ' opens the rest, where C1Report would open the source through OLE DB.
            Using cn As New SqlConnection(b.ConnectionString), cmd As New SqlCommand(DataSource.RecordSource, cn)
                cn.Open()
                Using rd As SqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        If Lines.Count > 0 Then Lines.Add("")
                        For i As Integer = 0 To rd.FieldCount - 1
                            Lines.Add(rd.GetName(i) & ": " & Convert.ToString(rd(i)))
                        Next
                    End While
                End Using
            End Using
        End Sub

        ' Margins are in twips; each line is 14 points high.
        Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
            Dim y As Single = CSng(Layout.MarginTop / 14.4)
            Using f As New Font("Arial", 10)
                Do While _next < Lines.Count AndAlso y + 19.4F <= e.PageBounds.Height - Layout.MarginBottom / 14.4
                    e.Graphics.DrawString(Lines(_next), f, Brushes.Black, CSng(Layout.MarginLeft / 14.4), y)
                    y += 19.4F
                    _next += 1
                Loop
            End Using
            e.HasMorePages = _next < Lines.Count
        End Sub

    End Class

    ' The printer (a device): with no installed printer each copy's pages are drawn on a bitmap, so Print() works
    ' without a printer or spooler (Mono's own Print() refuses then).
    Public Class ReportDocument
        Inherits PrintDocument
        Public Shadows Sub Print()
            If PrinterSettings.IsValid Then MyBase.Print() : Return
            For c As Integer = 1 To Math.Max(1, PrinterSettings.Copies)
                OnBeginPrint(New PrintEventArgs)
                Dim more As Boolean = True
                Do While more
                    Using bmp As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(bmp)
                        Dim e As New PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
                        OnPrintPage(e)
                        more = e.HasMorePages AndAlso Not e.Cancel
                    End Using
                Loop
                OnEndPrint(New PrintEventArgs)
            Next
        End Sub
    End Class

    Public Class DataSource
        Public Property ConnectionString As String
        Public Property RecordSource As String
        Public ReadOnly Property ParentReport As C1Report
        Friend Sub New(parent As C1Report)
            ParentReport = parent
        End Sub
    End Class

    Public Class Layout
        Public Property MarginLeft As Double = 1440
        Public Property MarginTop As Double = 1440
        Public Property MarginRight As Double = 1440
        Public Property MarginBottom As Double = 1440
    End Class
End Namespace

Namespace C1.C1Preview.Export
    ' Writes the rendered report's lines to a PDF (through PDFsharp).
    Public Class PdfExporter
        Public Property Document As C1.C1Report.C1Report
        ''' <summary>
        ''' ShowOptions and Preview are stored but never read by Export; the C1Preview exporters use
        ''' them to show an options dialog and to open the file once written.
        ''' </summary>
        Public Property ShowOptions As Boolean
        Public Property Preview As Boolean

        Shared Sub New()
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver
        End Sub

        Public Sub Export(fileName As String)
            Dim lay As C1.C1Report.Layout = Document.Layout
            Dim pdf As New PdfSharp.Pdf.PdfDocument
            Dim font As New PdfSharp.Drawing.XFont("Arial", 10)
            Dim g As PdfSharp.Drawing.XGraphics = Nothing
            Dim y As Double = 0
            For Each line As String In Document.Lines
                If g Is Nothing OrElse y + 14 > g.PageSize.Height - lay.MarginBottom / 20 Then
                    g?.Dispose()
                    g = PdfSharp.Drawing.XGraphics.FromPdfPage(pdf.AddPage())
                    y = lay.MarginTop / 20
                End If
                y += 14
                g.DrawString(line, font, PdfSharp.Drawing.XBrushes.Black, lay.MarginLeft / 20, y - 3)
            Next
            If g Is Nothing Then pdf.AddPage()
            g?.Dispose()
            pdf.Save(fileName)
        End Sub
    End Class
End Namespace
