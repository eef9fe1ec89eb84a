' Stand-in for the SubSystems.TE Tern control: tables (each cell a paragraph that knows its table, row and
' column, written to RTF as real rows), fields and merge fields, hyperlinks, pictures and the table of contents.
Namespace SubSystems.TE
    Partial Public Class Tern
#Region "Tables"
        Public Sub TerCreateTable(ByVal rows As Integer, ByVal cols As Integer, Optional ByVal repaint As Boolean = True)
            Dim doc As TDoc = _current
            ' The repaint argument is never read here, as in every method of this stub that takes
            ' it; the real control redraws the window when it is True.
            If rows <= 0 OrElse cols <= 0 Then Return
            If doc.Caret <> doc.Starts(doc.LineOf(doc.Caret)) Then InsertTerText(vbLf)
            Dim position As Integer = doc.Caret
            Dim id As Integer = NewTableId()
            Dim markFormat As Fmt = MarkFmt(doc, doc.LineOf(position)).Clone()
            Dim formats As New List(Of Integer)
            markFormat.TakeChar(_formats(InsFmt(doc)))
            markFormat.PageBreak = False
            markFormat.SectBreak = False
            For row As Integer = 0 To rows - 1
                For col As Integer = 0 To cols - 1
                    Dim cellFormat As Fmt = markFormat.Clone()
                    cellFormat.Table = id
                    cellFormat.Row = row
                    cellFormat.Col = col
                    formats.Add(Intern(cellFormat))
                Next
            Next
            RawInsert(doc, position, New String(LF, rows * cols), formats)
            _lastTable = id
            SetSel(doc, position, position)
        End Sub
        Private Function CurTable(ByVal doc As TDoc) As Integer
            Dim table As Integer = MarkFmt(doc, doc.LineOf(doc.Caret)).Table
            Return If(table <> 0, table, _lastTable)
        End Function
        Private Function TableLines(ByVal doc As TDoc, ByVal id As Integer) As List(Of Integer)
            Dim lines As New List(Of Integer)
            For line As Integer = 0 To doc.Lines - 1
                If MarkFmt(doc, line).Table = id Then lines.Add(line)
            Next
            Return lines
        End Function
        ''' <summary>Moves to the start of cell (row, col) of the table on line table, or of the current table for -1.</summary>
        Public Sub TerPosTable(ByVal table As Integer, ByVal row As Integer, ByVal col As Integer, ByVal pos As Integer, Optional ByVal repaint As Boolean = True)
            Dim doc As TDoc = _current
            Dim id As Integer = If(table >= 0 AndAlso table < doc.Lines, MarkFmt(doc, table).Table, 0)
            If id = 0 Then id = CurTable(doc)
            For Each line As Integer In TableLines(doc, id)
                Dim format As Fmt = MarkFmt(doc, line)
                If format.Row = row AndAlso format.Col = col Then
                    Dim position As Integer = If(pos > 0, doc.MarkAt(line), doc.Starts(line))
                    SetSel(doc, position, position)
                    Return
                End If
            Next
        End Sub
        Public Sub TerGetTablePos(ByRef line As Integer, ByRef rowAlign As Integer, ByRef rowHeight As Integer)
            Dim lines As List(Of Integer) = TableLines(_current, CurTable(_current))
            line = If(lines.Count > 0, lines(0), -1)
            rowAlign = 0
            rowHeight = 0
        End Sub
        Public Sub TerSelectTable(ByVal table As Integer, Optional ByVal repaint As Boolean = True)
            Dim lines As List(Of Integer) = TableLines(_current, CurTable(_current))
            If lines.Count > 0 Then SetSel(_current, _current.Starts(lines(0)), _current.MarkAt(lines(lines.Count - 1)) + 1)
        End Sub
        Public Sub TerSelectCellText(Optional ByVal repaint As Boolean = True)
            Dim doc As TDoc = _current
            Dim format As Fmt = MarkFmt(doc, doc.LineOf(doc.Caret))
            If format.Table = 0 Then Return
            Dim cell As List(Of Integer) = TableLines(doc, format.Table).FindAll(Function(line) MarkFmt(doc, line).Row = format.Row AndAlso MarkFmt(doc, line).Col = format.Col)
            SetSel(doc, doc.Starts(cell(0)), doc.MarkAt(cell(cell.Count - 1)))
        End Sub
        ''' <summary>Selects the column of cells under the caret; formats then apply to every cell of it.</summary>
        Public Sub TerSelectCol(Optional ByVal repaint As Boolean = True)
            Dim doc As TDoc = _current
            Dim format As Fmt = MarkFmt(doc, doc.LineOf(doc.Caret))
            If format.Table = 0 Then Return
            Dim ranges As New List(Of Integer())
            For Each line As Integer In TableLines(doc, format.Table)
                If MarkFmt(doc, line).Col = format.Col Then ranges.Add({doc.Starts(line), doc.MarkAt(line) + 1})
            Next
            SetSel(doc, ranges(0)(0), ranges(0)(1))
            _columnSelection = ranges
        End Sub
        Public Sub TerCellBorder2(ByVal cells As Integer, ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer, ByVal unusedFlag As Boolean, Optional ByVal repaint As Boolean = True)
            Dim border As Integer = Math.Max(Math.Max(left, top), Math.Max(right, bottom))
            ' Every side gets the widest of the four widths, and the cells argument is not read;
            ' the real control sets the left, top, right and bottom borders each to its own width.
            ParaOp(Sub(format) If format.Table <> 0 Then format.Border = border)
        End Sub
        Public Sub TerCellWidth(ByVal cells As Integer, ByVal width As Integer, ByVal unusedValue As Integer, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(format) If format.Table <> 0 Then format.CellWidth = width)
        End Sub
        Public Sub TerPosAfterTable(Optional ByVal unusedFlag1 As Boolean = True, Optional ByVal unusedFlag2 As Boolean = True)
            Dim lines As List(Of Integer) = TableLines(_current, CurTable(_current))
            If lines.Count = 0 Then Return
            Dim position As Integer = Math.Min(_current.MarkAt(lines(lines.Count - 1)) + 1, _current.Text.Length - 1)
            SetSel(_current, position, position)
        End Sub
#End Region

#Region "Fields and links"
        ''' <summary>The run around the caret whose characters share a non-empty key (a link or field).</summary>
        Private Function RunAt(ByVal doc As TDoc, ByVal key As Func(Of Fmt, String), ByRef runStart As Integer, ByRef runEnd As Integer) As String
            Dim position As Integer = Math.Min(doc.Caret, doc.Text.Length - 1)
            If key(_formats(doc.Formats(position))) Is Nothing AndAlso position > 0 Then position -= 1
            Dim runKey As String = key(_formats(doc.Formats(position)))
            If runKey Is Nothing Then Return Nothing
            runStart = position
            runEnd = position
            While runStart > 0 AndAlso key(_formats(doc.Formats(runStart - 1))) = runKey
                runStart -= 1
            End While
            While runEnd < doc.Text.Length AndAlso key(_formats(doc.Formats(runEnd))) = runKey
                runEnd += 1
            End While
            Return runKey
        End Function
        ''' <summary>Replaces [runStart, runEnd) with text in the format of its first character, less the field or link when drop.</summary>
        Private Sub ReplaceRun(ByVal doc As TDoc, ByVal runStart As Integer, ByVal runEnd As Integer, ByVal text As String, ByVal drop As Boolean)
            Dim format As Fmt = _formats(doc.Formats(runStart)).CharOnly(Not drop)
            SetSel(doc, runStart, runStart)
            Delete(doc, runStart, runEnd - runStart)
            _insertFormat = Intern(format)
            InsertPlain(doc, runStart, text)
            _insertFormat = -1
            doc.Anchor = doc.Caret
        End Sub
        ''' <summary>Inserts text with a special format; typing then goes on in the format from before.</summary>
        Private Sub InsertSpecial(ByVal text As String, ByVal act As Action(Of Fmt))
            Dim keep As Integer = InsFmt(_current)
            Dim format As Fmt = _formats(keep).Clone()
            act(format)
            _insertFormat = Intern(format)
            InsertTerText(text)
            _insertFormat = keep
        End Sub

        Public Sub TerInsertField(ByVal name As String, ByVal text As String, Optional ByVal repaint As Boolean = True)
            InsertSpecial(If(String.IsNullOrEmpty(text), name, text), Sub(format) format.Field = name)
        End Sub
        Public Function TerLocateField(ByVal kind As Integer, ByVal name As String, ByVal unusedFlag1 As Boolean, ByVal unusedFlag2 As Boolean) As Boolean
            Dim position As Integer = _current.Formats.FindIndex(Function(formatIndex) _formats(formatIndex).Field = name)
            If position >= 0 Then SetSel(_current, position, position)
            Return position >= 0
        End Function
        ''' <summary>Position and text of the field at the caret.</summary>
        Public Function TerGetField(ByRef line As Integer, ByRef col As Integer, ByVal kind As Integer, ByRef data As String) As Boolean
            Dim runStart, runEnd As Integer
            If RunAt(_current, Function(format) format.Field, runStart, runEnd) Is Nothing Then Return False
            TerAbsToRowCol(runStart, line, col)
            data = _current.Text.Substring(runStart, runEnd - runStart)
            Return True
        End Function
        Public Sub TerDeleteField(Optional ByVal repaint As Boolean = True)
            Dim runStart, runEnd As Integer
            If RunAt(_current, Function(format) format.Field, runStart, runEnd) IsNot Nothing Then Delete(_current, runStart, runEnd - runStart)
        End Sub
        ''' <summary>Raises MergeData for each merge field; a field the handler answers becomes its text.</summary>
        Public Sub TerMergeFields(ByVal names As String, ByVal data As String, Optional ByVal repaint As Boolean = True)
            For Each doc As TDoc In {_body, _header, _footer}
                Dim position As Integer = doc.Text.Length - 1
                While position >= 0
                    Dim instruction As String = _formats(doc.Formats(position)).Field
                    If instruction IsNot Nothing AndAlso instruction.StartsWith("MERGEFIELD ") Then
                        Dim fieldStart As Integer = position
                        While fieldStart > 0 AndAlso _formats(doc.Formats(fieldStart - 1)).Field = instruction
                            fieldStart -= 1
                        End While
                        Dim value As String = Nothing
                        RaiseEvent MergeData(Me, instruction.Substring(11), value)
                        If value IsNot Nothing Then
                            Dim editing As TDoc = _current
                            Dim anchor As Integer = doc.Anchor
                            Dim caret As Integer = doc.Caret
                            _current = doc
                            ReplaceRun(doc, fieldStart, position + 1, value, True)
                            _current = editing
                            doc.Anchor = Math.Min(anchor, doc.Text.Length - 1)
                            doc.Caret = Math.Min(caret, doc.Text.Length - 1)
                        End If
                        position = fieldStart
                    End If
                    position -= 1
                End While
            Next
        End Sub

        ''' <summary>Inserts text linked to code, in the link style and colour of SetTerFields.</summary>
        Public Function TerInsertHyperlink(ByVal text As String, ByVal code As String, ByVal unusedValue As Integer, Optional ByVal repaint As Boolean = True) As Short
            If String.IsNullOrEmpty(code) Then Return 0
            InsertSpecial(If(String.IsNullOrEmpty(text), code, text), Sub(format)
                                                                          format.Link = code
                                                                          format.Bits = format.Bits Or _linkStyle
                                                                          format.Fore = _linkColor
                                                                      End Sub)
            Return 1
        End Function
        Public Function TerGetHypertextEx(ByRef text As String, ByRef code As String, ByVal unusedFlag As Boolean) As Boolean
            Dim runStart, runEnd As Integer
            code = RunAt(_current, Function(format) format.Link, runStart, runEnd)
            If code Is Nothing Then
                code = ""
                Return False
            End If
            text = _current.Text.Substring(runStart, runEnd - runStart)
            Return True
        End Function
        Public Sub TerUpdateHyperlinkCode(ByVal code As String)
            Dim runStart, runEnd As Integer
            If RunAt(_current, Function(format) format.Link, runStart, runEnd) IsNot Nothing Then ForRanges(_current, {New Integer() {runStart, runEnd}}, Sub(format, isMark) format.Link = code)
        End Sub
        Public Sub TerUpdateHyperlinkText(ByVal text As String, Optional ByVal repaint As Boolean = True)
            Dim runStart, runEnd As Integer
            If RunAt(_current, Function(format) format.Link, runStart, runEnd) IsNot Nothing AndAlso Not String.IsNullOrEmpty(text) Then ReplaceRun(_current, runStart, runEnd, text, False)
        End Sub
#End Region

#Region "Pictures and contents"
        Public Function TerInsertPictureFile(ByVal path As String, Optional ByVal embed As Object = True, Optional ByVal align As Integer = 0, Optional ByVal repaint As Boolean = True) As Boolean
            Try
                Dim bytes As Byte() = File.ReadAllBytes(path)
                InsertPicture(Image.FromStream(New MemoryStream(bytes)), bytes)
                Return True
            Catch
                Return False
            End Try
        End Function
        Private Sub InsertPicture(ByVal picture As Image, Optional ByVal bytes As Byte() = Nothing)
            Dim kind As String = If(picture.RawFormat.Equals(Imaging.ImageFormat.Jpeg), "jpeg", "png")
            If bytes Is Nothing OrElse Not (kind = "jpeg" OrElse picture.RawFormat.Equals(Imaging.ImageFormat.Png)) Then
                Dim stream As New MemoryStream
                picture.Save(stream, Imaging.ImageFormat.Png)
                bytes = stream.ToArray()
                kind = "png"
            End If
            Dim dpiX As Single = If(picture.HorizontalResolution > 1, picture.HorizontalResolution, 96)
            Dim dpiY As Single = If(picture.VerticalResolution > 1, picture.VerticalResolution, 96)
            Dim number As Integer = AddPic(New Pic With {.Data = bytes, .Kind = kind, .Width = CInt(picture.Width * 1440 / dpiX), .Height = CInt(picture.Height * 1440 / dpiY)})
            InsertSpecial(ChrW(&HFFFC), Sub(format) format.Pict = number)
        End Sub

        ''' <summary>Inserts a table of contents at the caret: one "toc n" paragraph (text, tab, page) per "heading n"
        ''' paragraph. The contents take a page of their own: what follows them starts on the next page.</summary>
        Public Sub TerInsertToc(Optional ByVal repaint As Boolean = True)
            Dim doc As TDoc = _body
            Dim items As New List(Of Tuple(Of Integer, String, Integer))
            For Each line As Integer In HeadingLines()
                Dim level As Integer = Integer.Parse(StyleName(line).Substring(8))
                items.Add(Tuple.Create(level, doc.Text.Substring(doc.Starts(line), doc.MarkAt(line) - doc.Starts(line)).Trim(), TerPageFromLine(line) + 1))
            Next
            _current = _body
            For Each entry As Tuple(Of Integer, String, Integer) In items
                Dim id As Integer = TerGetStyleId("toc " & entry.Item1)
                If id < 0 Then
                    Dim format As New Fmt With {.LeftInd = (entry.Item1 - 1) * 220}
                    _styles.Add(New TStyle With {.Name = "toc " & entry.Item1, .Format = format})
                    id = _styles.Count - 1
                End If
                Dim entryStart As Integer = doc.Caret
                InsertTerText(entry.Item2 & vbTab & entry.Item3 & vbLf)
                Dim entryEnd As Integer = doc.Caret
                SetSel(doc, entryStart, entryStart)
                TerSelectParaStyle(id)
                SetSel(doc, entryEnd, entryEnd)
            Next
            If items.Count = 0 Then Return
            Dim after As Integer = doc.MarkAt(doc.LineOf(doc.Caret))
            ForRanges(doc, {New Integer() {after, after + 1}}, Sub(format, isMark) format.PageBreak = True)
        End Sub

        ''' <summary>The name of the style of a body paragraph.</summary>
        Private Function StyleName(ByVal line As Integer) As String
            Return _styles(Math.Min(MarkFmt(_body, line).Style, _styles.Count - 1)).Name
        End Function

        ''' <summary>The body paragraphs in a "heading n" style that hold text, in order.</summary>
        Private Function HeadingLines() As List(Of Integer)
            Dim lines As New List(Of Integer)
            For line As Integer = 0 To _body.Lines - 1
                Dim level As Integer
                Dim name As String = StyleName(line)
                If name.StartsWith("heading ", StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(name.Substring(8), level) _
                    AndAlso _body.Text.Substring(_body.Starts(line), _body.MarkAt(line) - _body.Starts(line)).Trim() <> "" Then lines.Add(line)
            Next
            Return lines
        End Function

        ''' <summary>Writes into each "toc n" paragraph, after its last tab, the page on which its heading (the
        ''' headings taken in order) begins when the document is printed.</summary>
        Private Sub UpdateTocPages()
            Dim doc As TDoc = _body
            Dim tocLines As New List(Of Integer)
            For line As Integer = 0 To doc.Lines - 1
                If StyleName(line).StartsWith("toc ", StringComparison.OrdinalIgnoreCase) Then tocLines.Add(line)
            Next
            If tocLines.Count = 0 Then Return
            Dim headings As List(Of Integer) = HeadingLines()
            Dim starts As List(Of PrintState) = PageStates()
            Dim anchor As Integer = doc.Anchor
            Dim caret As Integer = doc.Caret
            Dim current As TDoc = _current
            _current = doc
            For k As Integer = Math.Min(tocLines.Count, headings.Count) - 1 To 0 Step -1
                Dim page As Integer = starts.FindLastIndex(Function(state) state.Line < headings(k) OrElse (state.Line = headings(k) AndAlso state.Row = 0)) + 1
                Dim tabAt As Integer = doc.Text.LastIndexOf(vbTab(0), doc.MarkAt(tocLines(k)), doc.MarkAt(tocLines(k)) - doc.Starts(tocLines(k)))
                If tabAt >= 0 AndAlso doc.Text.Substring(tabAt + 1, doc.MarkAt(tocLines(k)) - tabAt - 1) <> page.ToString() Then
                    ReplaceRun(doc, tabAt + 1, doc.MarkAt(tocLines(k)), page.ToString(), False)
                End If
            Next
            _current = current
            doc.Anchor = Math.Min(anchor, doc.Text.Length - 1)
            doc.Caret = Math.Min(caret, doc.Text.Length - 1)
        End Sub
#End Region
    End Class
End Namespace
