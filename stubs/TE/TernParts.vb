' Stand-in for the SubSystems.TE Tern control: tables (each cell a paragraph that knows its table, row and
' column, written to RTF as real rows), fields and merge fields, hyperlinks, pictures and the table of contents.
Namespace SubSystems.TE
    Partial Public Class Tern
#Region "Tables"
        Public Sub TerCreateTable(ByVal rows As Integer, ByVal cols As Integer, Optional ByVal repaint As Boolean = True)
            Dim d = _current
            If rows <= 0 OrElse cols <= 0 Then Return
            If d.Caret <> d.Starts(d.LineOf(d.Caret)) Then InsertTerText(vbLf)
            Dim p = d.Caret, id = NewTableId(), mf = MarkFmt(d, d.LineOf(p)).Clone(), fl As New List(Of Integer)
            mf.TakeChar(_formats(InsFmt(d)))
            mf.PageBreak = False : mf.SectBreak = False
            For r = 0 To rows - 1
                For c = 0 To cols - 1
                    Dim g = mf.Clone()
                    g.Table = id : g.Row = r : g.Col = c
                    fl.Add(Intern(g))
                Next
            Next
            RawInsert(d, p, New String(LF, rows * cols), fl)
            _lastTable = id
            SetSel(d, p, p)
        End Sub
        Private Function CurTable(ByVal d As TDoc) As Integer
            Dim t = MarkFmt(d, d.LineOf(d.Caret)).Table
            Return If(t <> 0, t, _lastTable)
        End Function
        Private Function TableLines(ByVal d As TDoc, ByVal id As Integer) As List(Of Integer)
            Dim res As New List(Of Integer)
            For l = 0 To d.Lines - 1
                If MarkFmt(d, l).Table = id Then res.Add(l)
            Next
            Return res
        End Function
        ''' <summary>Moves to the start of cell (row, col) of the table on line table, or of the current table for -1.</summary>
        Public Sub TerPosTable(ByVal table As Integer, ByVal row As Integer, ByVal col As Integer, ByVal pos As Integer, Optional ByVal repaint As Boolean = True)
            Dim d = _current, id = If(table >= 0 AndAlso table < d.Lines, MarkFmt(d, table).Table, 0)
            If id = 0 Then id = CurTable(d)
            For Each l In TableLines(d, id)
                Dim f = MarkFmt(d, l)
                If f.Row = row AndAlso f.Col = col Then
                    Dim p = If(pos > 0, d.MarkAt(l), d.Starts(l))
                    SetSel(d, p, p)
                    Return
                End If
            Next
        End Sub
        Public Sub TerGetTablePos(ByRef line As Integer, ByRef rowAlign As Integer, ByRef rowHeight As Integer)
            Dim ls = TableLines(_current, CurTable(_current))
            line = If(ls.Count > 0, ls(0), -1) : rowAlign = 0 : rowHeight = 0
        End Sub
        Public Sub TerSelectTable(ByVal table As Integer, Optional ByVal repaint As Boolean = True)
            Dim ls = TableLines(_current, CurTable(_current))
            If ls.Count > 0 Then SetSel(_current, _current.Starts(ls(0)), _current.MarkAt(ls(ls.Count - 1)) + 1)
        End Sub
        Public Sub TerSelectCellText(Optional ByVal repaint As Boolean = True)
            Dim d = _current, f = MarkFmt(d, d.LineOf(d.Caret))
            If f.Table = 0 Then Return
            Dim cell = TableLines(d, f.Table).FindAll(Function(l) MarkFmt(d, l).Row = f.Row AndAlso MarkFmt(d, l).Col = f.Col)
            SetSel(d, d.Starts(cell(0)), d.MarkAt(cell(cell.Count - 1)))
        End Sub
        ''' <summary>Selects the column of cells under the caret; formats then apply to every cell of it.</summary>
        Public Sub TerSelectCol(Optional ByVal repaint As Boolean = True)
            Dim d = _current, f = MarkFmt(d, d.LineOf(d.Caret))
            If f.Table = 0 Then Return
            Dim rs As New List(Of Integer())
            For Each l In TableLines(d, f.Table)
                If MarkFmt(d, l).Col = f.Col Then rs.Add({d.Starts(l), d.MarkAt(l) + 1})
            Next
            SetSel(d, rs(0)(0), rs(0)(1))
            _columnSelection = rs
        End Sub
        Public Sub TerCellBorder2(ByVal cells As Integer, ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer, ByVal p6 As Boolean, Optional ByVal repaint As Boolean = True)
            Dim w = Math.Max(Math.Max(left, top), Math.Max(right, bottom))
            ParaOp(Sub(f) If f.Table <> 0 Then f.Border = w)
        End Sub
        Public Sub TerCellWidth(ByVal cells As Integer, ByVal width As Integer, ByVal p3 As Integer, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(f) If f.Table <> 0 Then f.CellWidth = width)
        End Sub
        Public Sub TerPosAfterTable(Optional ByVal p1 As Boolean = True, Optional ByVal p2 As Boolean = True)
            Dim ls = TableLines(_current, CurTable(_current))
            If ls.Count = 0 Then Return
            Dim p = Math.Min(_current.MarkAt(ls(ls.Count - 1)) + 1, _current.Text.Length - 1)
            SetSel(_current, p, p)
        End Sub
#End Region

#Region "Fields and links"
        ''' <summary>The run around the caret whose characters share a non-empty key (a link or field).</summary>
        Private Function RunAt(ByVal d As TDoc, ByVal key As Func(Of Fmt, String), ByRef a As Integer, ByRef b As Integer) As String
            Dim p = Math.Min(d.Caret, d.Text.Length - 1)
            If key(_formats(d.Formats(p))) Is Nothing AndAlso p > 0 Then p -= 1
            Dim k = key(_formats(d.Formats(p)))
            If k Is Nothing Then Return Nothing
            a = p : b = p
            While a > 0 AndAlso key(_formats(d.Formats(a - 1))) = k
                a -= 1
            End While
            While b < d.Text.Length AndAlso key(_formats(d.Formats(b))) = k
                b += 1
            End While
            Return k
        End Function
        ''' <summary>Replaces [a, b) with text in the format of its first character, less the field or link when drop.</summary>
        Private Sub ReplaceRun(ByVal d As TDoc, ByVal a As Integer, ByVal b As Integer, ByVal text As String, ByVal drop As Boolean)
            Dim f = _formats(d.Formats(a)).CharOnly(Not drop)
            SetSel(d, a, a)
            Delete(d, a, b - a)
            _insertFormat = Intern(f)
            InsertPlain(d, a, text)
            _insertFormat = -1
            d.Anchor = d.Caret
        End Sub
        ''' <summary>Inserts text with a special format; typing then goes on in the format from before.</summary>
        Private Sub InsertSpecial(ByVal text As String, ByVal act As Action(Of Fmt))
            Dim keep = InsFmt(_current), f = _formats(keep).Clone()
            act(f)
            _insertFormat = Intern(f)
            InsertTerText(text)
            _insertFormat = keep
        End Sub

        Public Sub TerInsertField(ByVal name As String, ByVal text As String, Optional ByVal repaint As Boolean = True)
            InsertSpecial(If(String.IsNullOrEmpty(text), name, text), Sub(f) f.Field = name)
        End Sub
        Public Function TerLocateField(ByVal kind As Integer, ByVal name As String, ByVal p3 As Boolean, ByVal p4 As Boolean) As Boolean
            Dim i = _current.Formats.FindIndex(Function(x) _formats(x).Field = name)
            If i >= 0 Then SetSel(_current, i, i)
            Return i >= 0
        End Function
        ''' <summary>Position and text of the field at the caret.</summary>
        Public Function TerGetField(ByRef line As Integer, ByRef col As Integer, ByVal kind As Integer, ByRef data As String) As Boolean
            Dim a, b As Integer
            If RunAt(_current, Function(f) f.Field, a, b) Is Nothing Then Return False
            TerAbsToRowCol(a, line, col)
            data = _current.Text.Substring(a, b - a)
            Return True
        End Function
        Public Sub TerDeleteField(Optional ByVal repaint As Boolean = True)
            Dim a, b As Integer
            If RunAt(_current, Function(f) f.Field, a, b) IsNot Nothing Then Delete(_current, a, b - a)
        End Sub
        ''' <summary>Raises MergeData for each merge field; a field the handler answers becomes its text.</summary>
        Public Sub TerMergeFields(ByVal names As String, ByVal data As String, Optional ByVal repaint As Boolean = True)
            For Each d In {_body, _header, _footer}
                Dim i = d.Text.Length - 1
                While i >= 0
                    Dim fl = _formats(d.Formats(i)).Field
                    If fl IsNot Nothing AndAlso fl.StartsWith("MERGEFIELD ") Then
                        Dim a = i
                        While a > 0 AndAlso _formats(d.Formats(a - 1)).Field = fl
                            a -= 1
                        End While
                        Dim value As String = Nothing
                        RaiseEvent MergeData(Me, fl.Substring(11), value)
                        If value IsNot Nothing Then
                            Dim cur = _current, anchor = d.Anchor, caret = d.Caret
                            _current = d
                            ReplaceRun(d, a, i + 1, value, True)
                            _current = cur : d.Anchor = Math.Min(anchor, d.Text.Length - 1) : d.Caret = Math.Min(caret, d.Text.Length - 1)
                        End If
                        i = a
                    End If
                    i -= 1
                End While
            Next
        End Sub

        ''' <summary>Inserts text linked to code, in the link style and colour of SetTerFields.</summary>
        Public Function TerInsertHyperlink(ByVal text As String, ByVal code As String, ByVal p3 As Integer, Optional ByVal repaint As Boolean = True) As Short
            If String.IsNullOrEmpty(code) Then Return 0
            InsertSpecial(If(String.IsNullOrEmpty(text), code, text), Sub(f)
                                                                          f.Link = code : f.Bits = f.Bits Or _linkStyle : f.Fore = _linkColor
                                                                      End Sub)
            Return 1
        End Function
        Public Function TerGetHypertextEx(ByRef text As String, ByRef code As String, ByVal p3 As Boolean) As Boolean
            Dim a, b As Integer
            code = RunAt(_current, Function(f) f.Link, a, b)
            If code Is Nothing Then code = "" : Return False
            text = _current.Text.Substring(a, b - a)
            Return True
        End Function
        Public Sub TerUpdateHyperlinkCode(ByVal code As String)
            Dim a, b As Integer
            If RunAt(_current, Function(f) f.Link, a, b) IsNot Nothing Then ForRanges(_current, {New Integer() {a, b}}, Sub(f, m) f.Link = code)
        End Sub
        Public Sub TerUpdateHyperlinkText(ByVal text As String, Optional ByVal repaint As Boolean = True)
            Dim a, b As Integer
            If RunAt(_current, Function(f) f.Link, a, b) IsNot Nothing AndAlso Not String.IsNullOrEmpty(text) Then ReplaceRun(_current, a, b, text, False)
        End Sub
#End Region

#Region "Pictures and contents"
        Public Function TerInsertPictureFile(ByVal path As String, Optional ByVal embed As Object = True, Optional ByVal align As Integer = 0, Optional ByVal repaint As Boolean = True) As Boolean
            Try
                Dim bytes = File.ReadAllBytes(path)
                InsertPicture(Image.FromStream(New MemoryStream(bytes)), bytes)
                Return True
            Catch
                Return False
            End Try
        End Function
        Private Sub InsertPicture(ByVal img As Image, Optional ByVal bytes As Byte() = Nothing)
            Dim kind = If(img.RawFormat.Equals(Imaging.ImageFormat.Jpeg), "jpeg", "png")
            If bytes Is Nothing OrElse Not (kind = "jpeg" OrElse img.RawFormat.Equals(Imaging.ImageFormat.Png)) Then
                Dim ms As New MemoryStream
                img.Save(ms, Imaging.ImageFormat.Png)
                bytes = ms.ToArray() : kind = "png"
            End If
            Dim dpiX = If(img.HorizontalResolution > 1, img.HorizontalResolution, 96), dpiY = If(img.VerticalResolution > 1, img.VerticalResolution, 96)
            Dim n = AddPic(New Pic With {.Data = bytes, .Kind = kind, .Width = CInt(img.Width * 1440 / dpiX), .Height = CInt(img.Height * 1440 / dpiY)})
            InsertSpecial(ChrW(&HFFFC), Sub(f) f.Pict = n)
        End Sub

        ''' <summary>Inserts a table of contents at the caret: one "toc n" paragraph (text, tab, page) per "heading n"
        ''' paragraph. The contents take a page of their own: what follows them starts on the next page.</summary>
        Public Sub TerInsertToc(Optional ByVal repaint As Boolean = True)
            Dim d = _body, items As New List(Of Tuple(Of Integer, String, Integer))
            For Each l As Integer In HeadingLines()
                Dim lv As Integer = Integer.Parse(StyleName(l).Substring(8))
                items.Add(Tuple.Create(lv, d.Text.Substring(d.Starts(l), d.MarkAt(l) - d.Starts(l)).Trim(), TerPageFromLine(l) + 1))
            Next
            _current = _body
            For Each it In items
                Dim id = TerGetStyleId("toc " & it.Item1)
                If id < 0 Then
                    Dim f As New Fmt With {.LeftInd = (it.Item1 - 1) * 220}
                    _styles.Add(New TStyle With {.Name = "toc " & it.Item1, .Format = f})
                    id = _styles.Count - 1
                End If
                Dim p = d.Caret
                InsertTerText(it.Item2 & vbTab & it.Item3 & vbLf)
                Dim q = d.Caret
                SetSel(d, p, p)
                TerSelectParaStyle(id)
                SetSel(d, q, q)
            Next
            If items.Count = 0 Then Return
            Dim after As Integer = d.MarkAt(d.LineOf(d.Caret))
            ForRanges(d, {New Integer() {after, after + 1}}, Sub(f, m) f.PageBreak = True)
        End Sub

        ''' <summary>The name of the style of a body paragraph.</summary>
        Private Function StyleName(ByVal line As Integer) As String
            Return _styles(Math.Min(MarkFmt(_body, line).Style, _styles.Count - 1)).Name
        End Function

        ''' <summary>The body paragraphs in a "heading n" style that hold text, in order.</summary>
        Private Function HeadingLines() As List(Of Integer)
            Dim lines As New List(Of Integer)
            For l = 0 To _body.Lines - 1
                Dim level As Integer
                Dim name As String = StyleName(l)
                If name.StartsWith("heading ", StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(name.Substring(8), level) _
                    AndAlso _body.Text.Substring(_body.Starts(l), _body.MarkAt(l) - _body.Starts(l)).Trim() <> "" Then lines.Add(l)
            Next
            Return lines
        End Function

        ''' <summary>Writes into each "toc n" paragraph, after its last tab, the page on which its heading (the
        ''' headings taken in order) begins when the document is printed.</summary>
        Private Sub UpdateTocPages()
            Dim d As TDoc = _body
            Dim tocLines As New List(Of Integer)
            For l = 0 To d.Lines - 1
                If StyleName(l).StartsWith("toc ", StringComparison.OrdinalIgnoreCase) Then tocLines.Add(l)
            Next
            If tocLines.Count = 0 Then Return
            Dim headings As List(Of Integer) = HeadingLines()
            Dim starts As List(Of PrintState) = PageStates()
            Dim anchor As Integer = d.Anchor
            Dim caret As Integer = d.Caret
            Dim current As TDoc = _current
            _current = d
            For k = Math.Min(tocLines.Count, headings.Count) - 1 To 0 Step -1
                Dim page As Integer = starts.FindLastIndex(Function(s) s.Line < headings(k) OrElse (s.Line = headings(k) AndAlso s.Row = 0)) + 1
                Dim tabAt As Integer = d.Text.LastIndexOf(vbTab(0), d.MarkAt(tocLines(k)), d.MarkAt(tocLines(k)) - d.Starts(tocLines(k)))
                If tabAt >= 0 AndAlso d.Text.Substring(tabAt + 1, d.MarkAt(tocLines(k)) - tabAt - 1) <> page.ToString() Then
                    ReplaceRun(d, tabAt + 1, d.MarkAt(tocLines(k)), page.ToString(), False)
                End If
            Next
            _current = current
            d.Anchor = Math.Min(anchor, d.Text.Length - 1)
            d.Caret = Math.Min(caret, d.Text.Length - 1)
        End Sub
#End Region
    End Class
End Namespace
