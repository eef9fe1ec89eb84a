' Stand-in for the PDF995 printer driver (a device, not rebuilt): what is printed to the printer named "PDF995"
' is written as a PDF file to the "Output File" named under [Parameters] in the driver's settings file,
' pdf995\res\pdf995.ini in the driver's own folder (beside this library). Each page is the printed page as a
' picture, laid over the page's text lines so that the file's text can be searched and copied. PDFsharp writes
' the file; the text uses DejaVu Sans (Debian's fonts-dejavu-core).
Imports System.Drawing.Imaging
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace PDF995
    ''' <summary>One print job: the pages in order, each after its text lines; EndDoc writes the file.</summary>
    Public Class PdfPrinter
        Private ReadOnly _document As New PdfDocument
        Private ReadOnly _lines As New List(Of Tuple(Of String, Single, Single, Single))

        ''' <summary>A line of text of the page being printed, at left, top with its height, in hundredths of an inch.</summary>
        Public Sub AddText(ByVal text As String, ByVal left As Single, ByVal top As Single, ByVal height As Single)
            If Not String.IsNullOrWhiteSpace(text) Then _lines.Add(Tuple.Create(text, left, top, height))
        End Sub

        ''' <summary>The printed page, at 100 pixels to the inch, over the text lines given since the last page.</summary>
        Public Sub AddPage(ByVal page As Bitmap)
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New PageTextFont
            Dim pdfPage As PdfPage = _document.AddPage()
            pdfPage.Width = XUnit.FromPoint(page.Width * 0.72)
            pdfPage.Height = XUnit.FromPoint(page.Height * 0.72)
            Dim png As New MemoryStream
            page.Save(png, ImageFormat.Png)
            png.Position = 0
            Using graphics As XGraphics = XGraphics.FromPdfPage(pdfPage)
                For Each textLine As Tuple(Of String, Single, Single, Single) In _lines
                    graphics.DrawString(textLine.Item1, New XFont("DejaVu Sans", Math.Max(1, textLine.Item4 * 0.72 * 0.8)), XBrushes.Black, textLine.Item2 * 0.72, textLine.Item3 * 0.72, XStringFormats.TopLeft)
                Next
                graphics.DrawImage(XImage.FromStream(png), 0, 0, pdfPage.Width.Point, pdfPage.Height.Point)
            End Using
            _lines.Clear()
        End Sub

        ''' <summary>Writes the pages to the Output File of the settings file; throws when it names none.</summary>
        Public Sub EndDoc()
            Dim iniFile As String = Path.Combine(Path.GetDirectoryName(GetType(PdfPrinter).Assembly.Location), "pdf995", "res", "pdf995.ini")
            Dim outFile As String = Nothing
            Dim section As String = ""
            For Each line As String In If(File.Exists(iniFile), File.ReadAllLines(iniFile), New String() {})
                If line.Trim().StartsWith("[") Then section = line.Trim()
                Dim equalsAt As Integer = line.IndexOf("="c)
                If equalsAt > 0 AndAlso section.Equals("[Parameters]", StringComparison.OrdinalIgnoreCase) AndAlso line.Substring(0, equalsAt).Trim().Equals("Output File", StringComparison.OrdinalIgnoreCase) Then outFile = line.Substring(equalsAt + 1).Trim()
            Next
            If String.IsNullOrEmpty(outFile) Then Throw New IOException("PDF995: no Output File in " & iniFile)
            _document.Save(outFile)
        End Sub

        Private Class PageTextFont
            Implements IFontResolver
            Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
                Return New FontResolverInfo("DejaVuSans")
            End Function
            Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
                Return File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf")
            End Function
        End Class
    End Class
End Namespace
