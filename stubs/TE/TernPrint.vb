' Stand-in for the SubSystems.TE Tern control: printing and print preview. The body is laid out word by word on
' a PrintDocument (fonts, colours, alignment, indents, spacing, list numbers, pictures, page and section breaks,
' each section's orientation and margins), with the header and footer (page number fields filled) on each page;
' the same drawing makes the preview's pages.
Namespace SubSystems.TE
    Partial Public Class Tern
        Private _printer As PrinterSettings, _pageSettings As PageSettings, _lineOut As Action(Of String, Single, Single, Single)

        Public Sub TerSetPrinter(ByVal printer As PrinterSettings, ByVal page As PageSettings, Optional ByVal unusedFlag As Boolean = False)
            _printer = printer
            _pageSettings = page
        End Sub

        ''' <summary>Prints the document, after the print dialog when asked; False when it could not.</summary>
        Public Function TerPrint(Optional ByVal dialog As Boolean = True) As Boolean
            Try
                Dim document As PrintDocument = MakePrintDocument()
                If dialog Then
                    Using chooser As New PrintDialog With {.Document = document, .UseEXDialog = True}
                        If chooser.ShowDialog(Me) <> DialogResult.OK Then Return False
                    End Using
                End If
                Return PrintOut(document)
            Catch
                Return False
            End Try
        End Function
        ''' <summary>The one place where a document goes to its printer, named by TerSetPrinter or chosen in the print dialog. The
        ''' PDF995 printer (stubs/PDF995) takes the rendered pages, each with its text lines.</summary>
        Private Function PrintOut(ByVal document As PrintDocument) As Boolean
            If document.PrinterSettings.PrinterName = "PDF995" Then
                Dim pdfPrinter As New PDF995.PdfPrinter
                For Each pageImage As Bitmap In RenderPages(AddressOf pdfPrinter.AddText)
                    pdfPrinter.AddPage(pageImage)
                    pageImage.Dispose()
                Next
                pdfPrinter.EndDoc()
                Return True
            End If
            document.Print()
            Return True
        End Function

        ''' <summary>Command 717: shows the laid-out pages in place of the text, and back (also by double-click or Esc).
        ''' The pages are drawn here, each when it comes into view, rather than through a print preview, which Mono
        ''' refuses without a printer.</summary>
        Private Sub TogglePreview()
            If _preview IsNot Nothing Then
                Controls.Remove(_preview)
                _preview.Dispose()
                _preview = Nothing
                _textBox.Visible = True
                Return
            End If
            _preview = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown,
                .WrapContents = False, .BackColor = Color.DimGray}
            For Each state As PrintState In PageStates()
                Dim page, margins As Rectangle
                Dim pageState As PrintState = state
                PageRects(pageState, page, margins)
                Dim pageBox As New PictureBox With {.BackColor = Color.White, .Size = New Size(page.Width * 3 \ 4, page.Height * 3 \ 4), .Margin = New Padding(12)}
                AddHandler pageBox.Paint, Sub(sender, e)
                                              e.Graphics.ScaleTransform(0.75F, 0.75F)
                                              PrintPage(e.Graphics, page, margins, pageState.Copy())
                                          End Sub
                AddHandler pageBox.DoubleClick, Sub() BeginInvoke(New MethodInvoker(AddressOf TogglePreview))
                _preview.Controls.Add(pageBox)
            Next
            AddHandler _preview.KeyDown, Sub(sender, e) If e.KeyCode = Keys.Escape Then BeginInvoke(New MethodInvoker(AddressOf TogglePreview))
            Controls.Add(_preview)
            _preview.BringToFront()
            _textBox.Visible = False
        End Sub

        Private Class PrintState
            Public Line, Row, Page As Integer, Numbers As Dictionary(Of Integer, String), Fonts As New Dictionary(Of Integer, Font)
            Function Copy() As PrintState
                Return DirectCast(MemberwiseClone(), PrintState)
            End Function
        End Class
        ''' <summary>Page and margin rectangles (hundredths of an inch) of the section where the page begins.</summary>
        Private Sub PageRects(ByVal state As PrintState, ByRef page As Rectangle, ByRef margins As Rectangle)
            Dim format As Fmt = MarkFmt(_body, SectionStart(_body, Math.Min(state.Line, _body.Lines - 1)))
            page = New Rectangle(0, 0, If(format.Landscape, 1100, 850), If(format.Landscape, 850, 1100))
            Dim marginLeft As Integer = CInt(format.MarL / 14.4)
            Dim marginTop As Integer = CInt(format.MarT / 14.4)
            margins = New Rectangle(marginLeft, marginTop, page.Width - marginLeft - CInt(format.MarR / 14.4), page.Height - marginTop - CInt(format.MarB / 14.4))
        End Sub
        ''' <summary>The state at the start of each page, found by laying the pages out on a scrap picture.</summary>
        Private Function PageStates() As List(Of PrintState)
            Dim states As New List(Of PrintState)
            Dim state As New PrintState With {.Numbers = ListNumbers(_body)}
            Dim more As Boolean = True
            Using scrap As New Bitmap(1, 1)
                scrap.SetResolution(100, 100)
                Using canvas As Graphics = Graphics.FromImage(scrap)
                    While more AndAlso states.Count < 5000
                        states.Add(state.Copy())
                        Dim page, margins As Rectangle
                        PageRects(state, page, margins)
                        more = PrintPage(canvas, page, margins, state)
                    End While
                End Using
            End Using
            Return states
        End Function
        ''' <summary>The printed pages one by one as pictures, at 100 pixels to the inch; lineOut, when given, gets
        ''' each drawn line's text, x, y and height.</summary>
        Friend Iterator Function RenderPages(Optional ByVal lineOut As Action(Of String, Single, Single, Single) = Nothing) As IEnumerable(Of Bitmap)
            For Each state As PrintState In PageStates()
                Dim page, margins As Rectangle
                PageRects(state, page, margins)
                Dim pageImage As New Bitmap(page.Width, page.Height)
                pageImage.SetResolution(100, 100)
                Using canvas As Graphics = Graphics.FromImage(pageImage)
                    canvas.Clear(Color.White)
                    _lineOut = lineOut
                    PrintPage(canvas, page, margins, state)
                    _lineOut = Nothing
                End Using
                Yield pageImage
            Next
        End Function
        Private Class Item
            Public Text As String, FormatIndex As Integer, Width, Height As Single, Picture As Image
        End Class
        Private Class PRow
            Public Items As New List(Of Item), Width, Height, Left As Single
        End Class

        Friend Function MakePrintDocument() As PrintDocument
            Dim document As New PrintDocument With {.DocumentName = If(String.IsNullOrEmpty(Name), "Document", Name)}
            If _printer IsNot Nothing Then document.PrinterSettings = _printer
            If _pageSettings IsNot Nothing Then document.DefaultPageSettings = CType(_pageSettings.Clone(), PageSettings)
            Dim state As New PrintState
            AddHandler document.BeginPrint, Sub(sender, e)
                                                state.Line = 0
                                                state.Row = 0
                                                state.Page = 0
                                                state.Numbers = ListNumbers(_body)
                                            End Sub
            AddHandler document.QueryPageSettings, Sub(sender, e)
                                                       Dim format As Fmt = MarkFmt(_body, SectionStart(_body, Math.Min(state.Line, _body.Lines - 1)))
                                                       e.PageSettings.Landscape = format.Landscape
                                                       e.PageSettings.Margins = New Margins(CInt(format.MarL / 14.4), CInt(format.MarR / 14.4), CInt(format.MarT / 14.4), CInt(format.MarB / 14.4))
                                                   End Sub
            AddHandler document.PrintPage, Sub(sender, e) e.HasMorePages = PrintPage(e.Graphics, e.PageBounds, e.MarginBounds, state)
            AddHandler document.EndPrint, Sub(sender, e)
                                              For Each stateFont As Font In state.Fonts.Values
                                                  stateFont.Dispose()
                                              Next
                                              state.Fonts.Clear()
                                          End Sub
            Return document
        End Function

        ''' <summary>Draws the next page; True while pages remain.</summary>
        Private Function PrintPage(ByVal canvas As Graphics, ByVal page As Rectangle, ByVal margins As Rectangle, ByVal state As PrintState) As Boolean
            Dim y As Single = margins.Top
            Dim doc As TDoc = _body
            Dim first As Boolean = True
            ' True while the page holds only empty paragraphs: a page break then starts no new page.
            Dim blank As Boolean = True
            state.Page += 1
            If Not _pageBack.IsEmpty Then
                Using brush As New SolidBrush(_pageBack)
                    canvas.FillRectangle(brush, page)
                End Using
            End If
            PrintBand(canvas, _header, margins, (page.Top + margins.Top) / 2.0F - 8, state)
            PrintBand(canvas, _footer, margins, margins.Bottom + (page.Bottom - margins.Bottom) / 2.0F - 8, state)
            While state.Line < doc.Lines
                Dim markFormat As Fmt = MarkFmt(doc, state.Line)
                If Not first AndAlso state.Row = 0 AndAlso (markFormat.SectBreak OrElse (markFormat.PageBreak AndAlso Not blank)) Then Return True
                If state.Row = 0 AndAlso Not first Then y += markFormat.SpBefore / 14.4F
                Dim rows As List(Of PRow) = Layout(canvas, doc, state.Line, margins.Width, state)
                For k As Integer = state.Row To rows.Count - 1
                    If y + rows(k).Height > margins.Bottom AndAlso Not first Then
                        state.Row = k
                        Return True
                    End If
                    DrawRow(canvas, rows(k), margins.Left, y, state)
                    y += rows(k).Height
                    first = False
                    blank = blank AndAlso rows(k).Items.Count = 0
                Next
                y += markFormat.SpAfter / 14.4F
                state.Line += 1
                state.Row = 0
            End While
            Return False
        End Function

        ''' <summary>Header or footer: each of its paragraphs on one line, page fields showing the page number.</summary>
        Private Sub PrintBand(ByVal canvas As Graphics, ByVal doc As TDoc, ByVal margins As Rectangle, ByVal y As Single, ByVal state As PrintState)
            If doc.Text.Length <= 1 Then Return
            For line As Integer = 0 To doc.Lines - 1
                For Each row As PRow In Layout(canvas, doc, line, margins.Width, state, True)
                    DrawRow(canvas, row, margins.Left, y, state)
                    y += row.Height
                Next
            Next
        End Sub

        Private Function FontOf(ByVal formatIndex As Integer, ByVal state As PrintState) As Font
            Dim runFont As Font = Nothing
            If Not state.Fonts.TryGetValue(formatIndex, runFont) Then
                Dim format As Fmt = _formats(formatIndex)
                Dim style As FontStyle = FontStyle.Regular
                If (format.Bits And 2) <> 0 Then style = style Or FontStyle.Bold
                If (format.Bits And 4) <> 0 Then style = style Or FontStyle.Italic
                If (format.Bits And 1) <> 0 Then style = style Or FontStyle.Underline
                If (format.Bits And 8) <> 0 Then style = style Or FontStyle.Strikeout
                Try
                    runFont = New Font(format.Font, Math.Max(1, format.Size), style, GraphicsUnit.Point)
                Catch
                    runFont = New Font(FontFamily.GenericSansSerif, Math.Max(1, format.Size), style, GraphicsUnit.Point)
                End Try
                state.Fonts(formatIndex) = runFont
            End If
            Return runFont
        End Function

        ''' <summary>Breaks one paragraph into rows that fit the width (hundredths of an inch).</summary>
        Private Function Layout(ByVal canvas As Graphics, ByVal doc As TDoc, ByVal line As Integer, ByVal width As Single, ByVal state As PrintState, Optional ByVal band As Boolean = False) As List(Of PRow)
            Dim measureFormat As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
            measureFormat.FormatFlags = measureFormat.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            Dim lineStart As Integer = doc.Starts(line)
            Dim mark As Integer = doc.MarkAt(line)
            Dim markFormat As Fmt = _formats(doc.Formats(mark))
            Dim left As Single = markFormat.LeftInd / 14.4F
            Dim available As Single = Math.Max(50, width - left - markFormat.RightInd / 14.4F)
            Dim items As New List(Of Item)
            If Not band AndAlso state.Numbers.ContainsKey(line) Then items.Add(New Item With {.Text = state.Numbers(line) & "  ", .FormatIndex = doc.Formats(If(mark > lineStart, lineStart, mark))})
            Dim position As Integer = lineStart
            While position < mark
                Dim format As Fmt = _formats(doc.Formats(position))
                If format.Pict > 0 AndAlso format.Pict <= _pictures.Count Then
                    Dim picture As Pic = _pictures(format.Pict - 1)
                    Dim scale As Single = Math.Min(1.0F, available / Math.Max(1, picture.Width / 14.4F))
                    items.Add(New Item With {.Picture = picture.Img(), .Width = picture.Width / 14.4F * scale, .Height = picture.Height / 14.4F * scale, .FormatIndex = doc.Formats(position)})
                    position += 1
                    Continue While
                End If
                Dim runEnd As Integer = position
                While runEnd < mark AndAlso doc.Formats(runEnd) = doc.Formats(position) AndAlso Not (runEnd > position AndAlso doc.Text(runEnd - 1) = " "c AndAlso doc.Text(runEnd) <> " "c)
                    runEnd += 1
                End While
                Dim runText As String = doc.Text.Substring(position, runEnd - position).Replace(vbTab, "    ")
                If format.Field = "PAGE" Then runText = state.Page.ToString()
                items.Add(New Item With {.Text = runText, .FormatIndex = doc.Formats(position)})
                position = runEnd
            End While
            Dim rows As New List(Of PRow)
            Dim row As New PRow
            For Each item As Item In items
                Dim itemFont As Font = FontOf(item.FormatIndex, state)
                If item.Picture Is Nothing Then
                    item.Width = canvas.MeasureString(item.Text, itemFont, PointF.Empty, measureFormat).Width
                    item.Height = itemFont.GetHeight(canvas)
                End If
                If row.Items.Count > 0 AndAlso row.Width + item.Width > available AndAlso Not band Then
                    rows.Add(row)
                    row = New PRow
                End If
                row.Items.Add(item)
                row.Width += item.Width
                row.Height = Math.Max(row.Height, item.Height)
            Next
            If row.Items.Count = 0 Then row.Height = FontOf(doc.Formats(mark), state).GetHeight(canvas)
            rows.Add(row)
            For Each laidRow As PRow In rows
                laidRow.Left = left + If(markFormat.Align = 1, (available - laidRow.Width) / 2, If(markFormat.Align = 2, available - laidRow.Width, 0))
                If markFormat.LineSp > 0 Then laidRow.Height = Math.Max(laidRow.Height, markFormat.LineSp / 14.4F)
            Next
            rows(0).Left += If(markFormat.Align = 0, markFormat.FirstInd / 14.4F, 0)
            Return rows
        End Function

        Private Sub DrawRow(ByVal canvas As Graphics, ByVal row As PRow, ByVal originX As Single, ByVal y As Single, ByVal state As PrintState)
            Dim x As Single = originX + row.Left
            Dim drawFormat As StringFormat = StringFormat.GenericTypographic
            For Each item As Item In row.Items
                If item.Picture IsNot Nothing Then
                    canvas.DrawImage(item.Picture, x, y, item.Width, item.Height)
                Else
                    Dim format As Fmt = _formats(item.FormatIndex)
                    Dim textColor As Color = If(format.Fore.IsEmpty, If((format.Bits And 256) <> 0, Color.Gray, Color.Black), format.Fore)
                    Dim itemFont As Font = FontOf(item.FormatIndex, state)
                    If Not format.Back.IsEmpty Then
                        Using backBrush As New SolidBrush(format.Back)
                            canvas.FillRectangle(backBrush, x, y, item.Width, item.Height)
                        End Using
                    End If
                    Using brush As New SolidBrush(textColor)
                        canvas.DrawString(item.Text, itemFont, brush, x, y + row.Height - item.Height, drawFormat)
                    End Using
                End If
                x += item.Width
            Next
            If _lineOut IsNot Nothing Then _lineOut(String.Concat(row.Items.Select(Function(rowItem) rowItem.Text)), originX + row.Left, y, row.Height)
        End Sub
    End Class
End Namespace
