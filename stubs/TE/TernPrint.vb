' Stand-in for the SubSystems.TE Tern control: printing and print preview. The body is laid out word by word on
' a PrintDocument (fonts, colours, alignment, indents, spacing, list numbers, pictures, page and section breaks,
' each section's orientation and margins), with the header and footer (page number fields filled) on each page;
' the same drawing makes the preview's pages.
Namespace SubSystems.TE
    Partial Public Class Tern
        Private _printer As PrinterSettings, _pageSettings As PageSettings, _lineOut As Action(Of String, Single, Single, Single)

        Public Sub TerSetPrinter(ByVal printer As PrinterSettings, ByVal page As PageSettings, Optional ByVal p3 As Boolean = False)
            _printer = printer : _pageSettings = page
        End Sub

        ''' <summary>Prints the document, after the print dialog when asked; False when it could not.</summary>
        Public Function TerPrint(Optional ByVal dialog As Boolean = True) As Boolean
            Try
                Dim pd = MakePrintDocument()
                If dialog Then
                    Using dlg As New PrintDialog With {.Document = pd, .UseEXDialog = True}
                        If dlg.ShowDialog(Me) <> DialogResult.OK Then Return False
                    End Using
                End If
                Return PrintOut(pd)
            Catch
                Return False
            End Try
        End Function
        ''' <summary>The one place where a document goes to its printer, named by TerSetPrinter or chosen in the print dialog. The
        ''' PDF995 printer (stubs/PDF995) takes the rendered pages, each with its text lines.</summary>
        Private Function PrintOut(ByVal pd As PrintDocument) As Boolean
            If pd.PrinterSettings.PrinterName = "PDF995" Then
                Dim pdf As New PDF995.PdfPrinter
                For Each page In RenderPages(AddressOf pdf.AddText)
                    pdf.AddPage(page) : page.Dispose()
                Next
                pdf.EndDoc()
                Return True
            End If
            pd.Print()
            Return True
        End Function

        ''' <summary>Command 717: shows the laid-out pages in place of the text, and back (also by double-click or Esc).
        ''' The pages are drawn here, each when it comes into view, rather than through a print preview, which Mono
        ''' refuses without a printer.</summary>
        Private Sub TogglePreview()
            If _preview IsNot Nothing Then
                Controls.Remove(_preview) : _preview.Dispose() : _preview = Nothing
                _textBox.Visible = True
                Return
            End If
            _preview = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown,
                .WrapContents = False, .BackColor = Color.DimGray}
            For Each ps In PageStates()
                Dim page, margins As Rectangle, st = ps
                PageRects(st, page, margins)
                Dim pb As New PictureBox With {.BackColor = Color.White, .Size = New Size(page.Width * 3 \ 4, page.Height * 3 \ 4), .Margin = New Padding(12)}
                AddHandler pb.Paint, Sub(s, e)
                                         e.Graphics.ScaleTransform(0.75F, 0.75F)
                                         PrintPage(e.Graphics, page, margins, st.Copy())
                                     End Sub
                AddHandler pb.DoubleClick, Sub() BeginInvoke(New MethodInvoker(AddressOf TogglePreview))
                _preview.Controls.Add(pb)
            Next
            AddHandler _preview.KeyDown, Sub(s, e) If e.KeyCode = Keys.Escape Then BeginInvoke(New MethodInvoker(AddressOf TogglePreview))
            Controls.Add(_preview)
            _preview.BringToFront()
            _textBox.Visible = False
        End Sub

        Private Class PrintState
            Public Line, Row, Page As Integer, Nums As Dictionary(Of Integer, String), Fonts As New Dictionary(Of Integer, Font)
            Function Copy() As PrintState
                Return DirectCast(MemberwiseClone(), PrintState)
            End Function
        End Class
        ''' <summary>Page and margin rectangles (hundredths of an inch) of the section where the page begins.</summary>
        Private Sub PageRects(ByVal st As PrintState, ByRef page As Rectangle, ByRef margins As Rectangle)
            Dim f = MarkFmt(_body, SectionStart(_body, Math.Min(st.Line, _body.Lines - 1)))
            page = New Rectangle(0, 0, If(f.Landscape, 1100, 850), If(f.Landscape, 850, 1100))
            Dim ml = CInt(f.MarL / 14.4), mt = CInt(f.MarT / 14.4)
            margins = New Rectangle(ml, mt, page.Width - ml - CInt(f.MarR / 14.4), page.Height - mt - CInt(f.MarB / 14.4))
        End Sub
        ''' <summary>The state at the start of each page, found by laying the pages out on a scrap picture.</summary>
        Private Function PageStates() As List(Of PrintState)
            Dim res As New List(Of PrintState), st As New PrintState With {.Nums = ListNumbers(_body)}, more = True
            Using bmp As New Bitmap(1, 1)
                bmp.SetResolution(100, 100)
                Using g = Graphics.FromImage(bmp)
                    While more AndAlso res.Count < 5000
                        res.Add(st.Copy())
                        Dim page, margins As Rectangle
                        PageRects(st, page, margins)
                        more = PrintPage(g, page, margins, st)
                    End While
                End Using
            End Using
            Return res
        End Function
        ''' <summary>The printed pages one by one as pictures, at 100 pixels to the inch; lineOut, when given, gets
        ''' each drawn line's text, x, y and height.</summary>
        Friend Iterator Function RenderPages(Optional ByVal lineOut As Action(Of String, Single, Single, Single) = Nothing) As IEnumerable(Of Bitmap)
            For Each ps In PageStates()
                Dim page, margins As Rectangle
                PageRects(ps, page, margins)
                Dim bmp As New Bitmap(page.Width, page.Height)
                bmp.SetResolution(100, 100)
                Using g = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    _lineOut = lineOut
                    PrintPage(g, page, margins, ps)
                    _lineOut = Nothing
                End Using
                Yield bmp
            Next
        End Function
        Private Class Item
            Public Text As String, Fi As Integer, Width, Height As Single, Img As Image
        End Class
        Private Class PRow
            Public Items As New List(Of Item), Width, Height, Left As Single
        End Class

        Friend Function MakePrintDocument() As PrintDocument
            Dim pd As New PrintDocument With {.DocumentName = If(String.IsNullOrEmpty(Name), "Document", Name)}
            If _printer IsNot Nothing Then pd.PrinterSettings = _printer
            If _pageSettings IsNot Nothing Then pd.DefaultPageSettings = CType(_pageSettings.Clone(), PageSettings)
            Dim st As New PrintState
            AddHandler pd.BeginPrint, Sub(s, e)
                                          st.Line = 0 : st.Row = 0 : st.Page = 0 : st.Nums = ListNumbers(_body)
                                      End Sub
            AddHandler pd.QueryPageSettings, Sub(s, e)
                                                 Dim f = MarkFmt(_body, SectionStart(_body, Math.Min(st.Line, _body.Lines - 1)))
                                                 e.PageSettings.Landscape = f.Landscape
                                                 e.PageSettings.Margins = New Margins(CInt(f.MarL / 14.4), CInt(f.MarR / 14.4), CInt(f.MarT / 14.4), CInt(f.MarB / 14.4))
                                             End Sub
            AddHandler pd.PrintPage, Sub(s, e) e.HasMorePages = PrintPage(e.Graphics, e.PageBounds, e.MarginBounds, st)
            AddHandler pd.EndPrint, Sub(s, e)
                                        For Each f In st.Fonts.Values
                                            f.Dispose()
                                        Next
                                        st.Fonts.Clear()
                                    End Sub
            Return pd
        End Function

        ''' <summary>Draws the next page; True while pages remain.</summary>
        Private Function PrintPage(ByVal g As Graphics, ByVal page As Rectangle, ByVal r As Rectangle, ByVal st As PrintState) As Boolean
            Dim y As Single = r.Top, d = _body, first = True
            ' True while the page holds only empty paragraphs: a page break then starts no new page.
            Dim blank As Boolean = True
            st.Page += 1
            If Not _pageBack.IsEmpty Then
                Using b As New SolidBrush(_pageBack)
                    g.FillRectangle(b, page)
                End Using
            End If
            PrintBand(g, _header, r, (page.Top + r.Top) / 2.0F - 8, st)
            PrintBand(g, _footer, r, r.Bottom + (page.Bottom - r.Bottom) / 2.0F - 8, st)
            While st.Line < d.Lines
                Dim mf = MarkFmt(d, st.Line)
                If Not first AndAlso st.Row = 0 AndAlso (mf.SectBreak OrElse (mf.PageBreak AndAlso Not blank)) Then Return True
                If st.Row = 0 AndAlso Not first Then y += mf.SpBefore / 14.4F
                Dim rows = Layout(g, d, st.Line, r.Width, st)
                For k = st.Row To rows.Count - 1
                    If y + rows(k).Height > r.Bottom AndAlso Not first Then st.Row = k : Return True
                    DrawRow(g, rows(k), r.Left, y, st)
                    y += rows(k).Height
                    first = False
                    blank = blank AndAlso rows(k).Items.Count = 0
                Next
                y += mf.SpAfter / 14.4F
                st.Line += 1 : st.Row = 0
            End While
            Return False
        End Function

        ''' <summary>Header or footer: each of its paragraphs on one line, page fields showing the page number.</summary>
        Private Sub PrintBand(ByVal g As Graphics, ByVal d As TDoc, ByVal r As Rectangle, ByVal y As Single, ByVal st As PrintState)
            If d.Text.Length <= 1 Then Return
            For l = 0 To d.Lines - 1
                For Each row In Layout(g, d, l, r.Width, st, True)
                    DrawRow(g, row, r.Left, y, st)
                    y += row.Height
                Next
            Next
        End Sub

        Private Function FontOf(ByVal fi As Integer, ByVal st As PrintState) As Font
            Dim f As Font = Nothing
            If Not st.Fonts.TryGetValue(fi, f) Then
                Dim x = _formats(fi), fs = FontStyle.Regular
                If (x.Bits And 2) <> 0 Then fs = fs Or FontStyle.Bold
                If (x.Bits And 4) <> 0 Then fs = fs Or FontStyle.Italic
                If (x.Bits And 1) <> 0 Then fs = fs Or FontStyle.Underline
                If (x.Bits And 8) <> 0 Then fs = fs Or FontStyle.Strikeout
                Try
                    f = New Font(x.Font, Math.Max(1, x.Size), fs, GraphicsUnit.Point)
                Catch
                    f = New Font(FontFamily.GenericSansSerif, Math.Max(1, x.Size), fs, GraphicsUnit.Point)
                End Try
                st.Fonts(fi) = f
            End If
            Return f
        End Function

        ''' <summary>Breaks one paragraph into rows that fit the width (hundredths of an inch).</summary>
        Private Function Layout(ByVal g As Graphics, ByVal d As TDoc, ByVal line As Integer, ByVal width As Single, ByVal st As PrintState, Optional ByVal band As Boolean = False) As List(Of PRow)
            Dim sf = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
            sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            Dim s = d.Starts(line), m = d.MarkAt(line), mf = _formats(d.Formats(m))
            Dim left = mf.LeftInd / 14.4F, avail = Math.Max(50, width - left - mf.RightInd / 14.4F)
            Dim items As New List(Of Item)
            If Not band AndAlso st.Nums.ContainsKey(line) Then items.Add(New Item With {.Text = st.Nums(line) & "  ", .Fi = d.Formats(If(m > s, s, m))})
            Dim i = s
            While i < m
                Dim f = _formats(d.Formats(i))
                If f.Pict > 0 AndAlso f.Pict <= _pictures.Count Then
                    Dim pc = _pictures(f.Pict - 1), sc = Math.Min(1.0F, avail / Math.Max(1, pc.Width / 14.4F))
                    items.Add(New Item With {.Img = pc.Img(), .Width = pc.Width / 14.4F * sc, .Height = pc.Height / 14.4F * sc, .Fi = d.Formats(i)})
                    i += 1
                    Continue While
                End If
                Dim j = i
                While j < m AndAlso d.Formats(j) = d.Formats(i) AndAlso Not (j > i AndAlso d.Text(j - 1) = " "c AndAlso d.Text(j) <> " "c)
                    j += 1
                End While
                Dim t = d.Text.Substring(i, j - i).Replace(vbTab, "    ")
                If f.Field = "PAGE" Then t = st.Page.ToString()
                items.Add(New Item With {.Text = t, .Fi = d.Formats(i)})
                i = j
            End While
            Dim rows As New List(Of PRow), row As New PRow
            For Each it In items
                Dim fnt = FontOf(it.Fi, st)
                If it.Img Is Nothing Then it.Width = g.MeasureString(it.Text, fnt, PointF.Empty, sf).Width : it.Height = fnt.GetHeight(g)
                If row.Items.Count > 0 AndAlso row.Width + it.Width > avail AndAlso Not band Then rows.Add(row) : row = New PRow
                row.Items.Add(it) : row.Width += it.Width : row.Height = Math.Max(row.Height, it.Height)
            Next
            If row.Items.Count = 0 Then row.Height = FontOf(d.Formats(m), st).GetHeight(g)
            rows.Add(row)
            For Each rw In rows
                rw.Left = left + If(mf.Align = 1, (avail - rw.Width) / 2, If(mf.Align = 2, avail - rw.Width, 0))
                If mf.LineSp > 0 Then rw.Height = Math.Max(rw.Height, mf.LineSp / 14.4F)
            Next
            rows(0).Left += If(mf.Align = 0, mf.FirstInd / 14.4F, 0)
            Return rows
        End Function

        Private Sub DrawRow(ByVal g As Graphics, ByVal row As PRow, ByVal x0 As Single, ByVal y As Single, ByVal st As PrintState)
            Dim x = x0 + row.Left
            Dim sf = StringFormat.GenericTypographic
            For Each it In row.Items
                If it.Img IsNot Nothing Then
                    g.DrawImage(it.Img, x, y, it.Width, it.Height)
                Else
                    Dim f = _formats(it.Fi), c = If(f.Fore.IsEmpty, If((f.Bits And 256) <> 0, Color.Gray, Color.Black), f.Fore)
                    Dim fnt = FontOf(it.Fi, st)
                    If Not f.Back.IsEmpty Then
                        Using bb As New SolidBrush(f.Back)
                            g.FillRectangle(bb, x, y, it.Width, it.Height)
                        End Using
                    End If
                    Using b As New SolidBrush(c)
                        g.DrawString(it.Text, fnt, b, x, y + row.Height - it.Height, sf)
                    End Using
                End If
                x += it.Width
            Next
            If _lineOut IsNot Nothing Then _lineOut(String.Concat(row.Items.Select(Function(i) i.Text)), x0 + row.Left, y, row.Height)
        End Sub
    End Class
End Namespace
