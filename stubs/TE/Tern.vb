' Stand-in for the SubSystems.TE Tern rich-text editor control: a Control that shows its document in a hosted
' RichTextBox and keeps the document itself in its own model (TernModel.vb), so every call works the same with
' or without a window. The view is redrawn from the model shortly after a change; what the user types in it is
' taken back into the model. Mono's RichTextBox keeps only text, fonts, colours and alignment through RTF, so
' indents, lists, styles, tables, fields, links, pictures, breaks and page set-up live in the model and in the
' RTF this control writes (TernRtf.vb). Printing lays the model out on a PrintDocument (TernPrint.vb).

Namespace SubSystems.TE
    ' VB cannot declare an event whose delegate returns a value; the program's Function handlers bind to this Sub
    ' delegate, and a handler has answered a field when it has set data.
    Public Delegate Sub MergeDataEventHandler(ByVal sender As Object, ByVal name As String, ByRef data As String)
    Public Delegate Sub TextDragEventHandler(ByVal sender As Object, ByRef effects As DragDropEffects)
    Public Delegate Sub HypertextEventHandler(ByVal sender As Object, ByRef link As tc.StrHyperlink)

    Partial Public Class Tern
        Inherits Control

        Public Event MergeData As MergeDataEventHandler
        Public Event TextDrag As TextDragEventHandler
        Public Event Hypertext As HypertextEventHandler
        Public Event UpdateToolbar(ByVal sender As Object)
        Public Event Preprocess(ByVal sender As Object, ByVal actionType As Integer, ByVal actionId As Integer)
        Public Event Action(ByVal sender As Object, ByVal actionType As Integer, ByVal actionId As Integer)

        Private ReadOnly _formats As New List(Of Fmt)
        Private ReadOnly _formatIndexes As New Dictionary(Of String, Integer)
        Private ReadOnly _styles As New List(Of TStyle) From {New TStyle With {.Name = "Normal", .Format = New Fmt}}
        Private ReadOnly _pictures As New List(Of Pic)
        Private ReadOnly _lists As New List(Of String()), _listOverrides As New List(Of Integer), _listNames As New List(Of String)
        Private ReadOnly _messages As New Dictionary(Of Integer, String)
        Private _body As New TDoc, _header As New TDoc, _footer As New TDoc, _current As TDoc = _body
        Private _insertFormat As Integer = -1, _editStyle As Integer = -1, _editStyleBefore As Fmt
        Private _columnSelection As List(Of Integer()), _lastTable, _nextTable As Integer
        Private _modified, _ignore, _linkDblClick As Boolean, _undoArmed As Boolean = True
        Private _undo As New List(Of TDoc), _redo As New List(Of TDoc)
        Private _zoom As Integer = 100, _outFormat As Integer = 2
        Private _linkStyle As Integer = 1, _linkColor As Color = Color.Blue, _pageBack As Color = Color.Empty

        Private WithEvents _textBox As New RichTextBox With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None, .HideSelection = False,
            .DetectUrls = False, .AcceptsTab = True, .AllowDrop = True}
        Private WithEvents _timer As New Timer With {.Interval = 100}
        Private _rendering, _viewDirty, _selDirty As Boolean
        ''' <summary>The view shows a ¶ before each paragraph end (TerCommand 692 turns it on and off).</summary>
        Private _marks As Boolean
        Private _preview As FlowLayoutPanel

        Public Sub New()
            _formats.Add(New Fmt) : _formatIndexes(_formats(0).Key()) = 0
            BackColor = SystemColors.Window
            Controls.Add(_textBox)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Public Shared Sub TerSetLicenseKey(ByVal key As String)
        End Sub
        Public Sub TerSetHtnLicenseKey(ByVal key As String)
        End Sub

#Region "Plain properties"
        Public Property PageMode As Boolean
        Public Property PrintViewMode As Boolean
        Public Property FittedView As Boolean
        Public Property BorderMargin As Boolean
        Public Property UseWindow As Boolean
        Public Property RTFOutput As Boolean
        Public Property ShowRuler As Boolean
        Public Property ShowVertRuler As Boolean
        Public Property ShowToolBar As Boolean
        Public Property ShowStatusBar As Boolean
        Public Property InServer As Boolean
        Public Property InWebPage As Boolean
        Public Property DoClassCleanup As Boolean
        Public Property DictPath As String
        Public Property HtmlAddOnKey As String
        Public Property SpellTimeKey As String
        Public Property SpellTimeDllFolder As String
        Public Property TernKey As String
        Public Property DocX As Object

        Public Property WordWrap As Boolean
            Get
                Return _textBox.WordWrap
            End Get
            Set(ByVal value As Boolean)
                _textBox.WordWrap = value
            End Set
        End Property
        Public Property HorzScrollBar As Boolean
            Get
                Return (_textBox.ScrollBars And RichTextBoxScrollBars.Horizontal) <> 0
            End Get
            Set(ByVal value As Boolean)
                _textBox.ScrollBars = If(value, _textBox.ScrollBars Or RichTextBoxScrollBars.Horizontal, _textBox.ScrollBars And Not RichTextBoxScrollBars.Horizontal)
            End Set
        End Property
        Public Property VertScrollBar As Boolean
            Get
                Return (_textBox.ScrollBars And RichTextBoxScrollBars.Vertical) <> 0
            End Get
            Set(ByVal value As Boolean)
                _textBox.ScrollBars = If(value, _textBox.ScrollBars Or RichTextBoxScrollBars.Vertical, _textBox.ScrollBars And Not RichTextBoxScrollBars.Vertical)
            End Set
        End Property
        Public Property ReadOnlyMode As Boolean
            Get
                Return _textBox.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                _textBox.ReadOnly = value
                _textBox.BackColor = BackColor
            End Set
        End Property
        ''' <summary>Setting a command number runs it, as TerCommand does.</summary>
        Public Property Command As Integer
            Get
                Return 0
            End Get
            Set(ByVal value As Integer)
                If value <> 0 Then TerCommand(value)
            End Set
        End Property
        ''' <summary>The document as RTF; setting it loads RTF or plain text ("" empties the document).</summary>
        Public Property Data As String
            Get
                Return GetTerBuffer()
            End Get
            Set(ByVal value As String)
                Load(value)
            End Set
        End Property

        ''' <summary>Display and behaviour flags of the real editor: accepted plainly.</summary>
        Public Sub TerSetFlags(ByVal isOn As Boolean, ByVal flags As Integer)
        End Sub
        Public Sub TerSetFlags2(ByVal isOn As Boolean, ByVal flags As Integer)
        End Sub
        Public Sub TerSetCustomMessage(ByVal id As Integer, ByVal text As String)
            _messages(id) = text
        End Sub
        Public Sub TerSetLinkDblClick(ByVal dblClick As Boolean)
            _linkDblClick = dblClick
        End Sub
        Public Sub TerSetModify(ByVal modified As Boolean)
            _modified = modified
        End Sub
        Public Function TerIsModified() As Boolean
            Return _modified
        End Function
        Public Sub TerIgnoreCommand()
            _ignore = True
        End Sub
        Public Function TerSetZoom(ByVal zoom As Integer) As Integer
            If zoom > 0 Then
                _zoom = Math.Max(10, Math.Min(400, zoom))
                Try
                    _textBox.ZoomFactor = _zoom / 100.0F
                Catch
                End Try
            End If
            Return _zoom
        End Function
        Public Sub TerSetPageBkColor(ByVal c As Color)
            _pageBack = c
            _textBox.BackColor = c
        End Sub
        Public Function TerGetParam(ByVal id As Integer) As Integer
            Return If(id = 4, _styles.Count, 0)
        End Function
        Public Sub TerRepaint(Optional ByVal repaint As Boolean = True)
            If IsHandleCreated Then SyncView()
        End Sub
        ''' <summary>Lays the pages out again: the table of contents then gives the pages its headings print on.</summary>
        Public Sub TerRepaginate(Optional ByVal repaint As Boolean = True)
            UpdateTocPages()
            TerRepaint(repaint)
        End Sub
        ''' <summary>Drawing objects (the header and footer rules) are accepted and not kept.</summary>
        Public Function TerInsertDrawObject(ByVal kind As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
            Return 0
        End Function
#End Region

#Region "Model plumbing"
        Friend Function Intern(ByVal f As Fmt) As Integer
            Dim k = f.Key(), i As Integer
            If _formatIndexes.TryGetValue(k, i) Then Return i
            _formats.Add(f) : _formatIndexes(k) = _formats.Count - 1
            Return _formats.Count - 1
        End Function
        Friend Function AddPic(ByVal p As Pic) As Integer
            _pictures.Add(p)
            Return _pictures.Count
        End Function
        Friend Function NewTableId() As Integer
            _nextTable += 1
            Return _nextTable
        End Function
        Friend Function StyleFromRtf(ByVal name As String, ByVal f As Fmt) As Integer
            Dim id = TerGetStyleId(name)
            If id >= 0 Then Return id
            Dim s = f.CharOnly()
            s.TakePara(f)
            _styles.Add(New TStyle With {.Name = name, .Format = s})
            Return _styles.Count - 1
        End Function

        Private Shared Function Clean(ByVal s As String) As String
            If s Is Nothing Then Return ""
            Return s.Replace(ChrW(0), "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        End Function
        Private Function MarkFmt(ByVal d As TDoc, ByVal line As Integer) As Fmt
            Return _formats(d.Formats(d.MarkAt(line)))
        End Function
        ''' <summary>Position of (line, col), col clamped to the line and its line feed.</summary>
        Private Shared Function RC(ByVal d As TDoc, ByVal line As Integer, ByVal col As Integer) As Integer
            If line >= d.Lines Then Return d.Text.Length - 1
            Dim s = d.LineStart(line)
            Return s + Math.Max(0, Math.Min(col, d.MarkAt(line) + 1 - s))
        End Function
        ''' <summary>The character format that typed or inserted text takes at the caret.</summary>
        Private Function InsFmt(ByVal d As TDoc) As Integer
            If _insertFormat >= 0 AndAlso d Is _current Then Return _insertFormat
            Dim p = Math.Min(d.Caret, d.Text.Length - 1)
            Dim src = If(p > 0 AndAlso d.Text(p - 1) <> LF, d.Formats(p - 1), d.Formats(p))
            Return Intern(_formats(src).CharOnly())
        End Function

        Private Sub BeginEdit(ByVal d As TDoc)
            If d Is _body AndAlso _undoArmed Then
                _undo.Add(d.Snapshot()) : _redo.Clear() : _undoArmed = False
                If _undo.Count > 30 Then _undo.RemoveAt(0)
            End If
        End Sub
        Private Sub Changed(ByVal d As TDoc)
            _modified = True
            d.Changed()
            If d Is _body Then _viewDirty = True : Kick()
        End Sub
        Private Sub SetSel(ByVal d As TDoc, ByVal a As Integer, ByVal c As Integer)
            d.Anchor = Math.Max(0, Math.Min(a, d.Text.Length - 1)) : d.Caret = Math.Max(0, Math.Min(c, d.Text.Length - 1))
            _insertFormat = -1 : _columnSelection = Nothing
            If d Is _body Then _selDirty = True : Kick()
        End Sub

        Private Sub RawInsert(ByVal d As TDoc, ByVal p As Integer, ByVal s As String, ByVal fl As List(Of Integer))
            BeginEdit(d)
            d.Text = d.Text.Insert(p, s) : d.Formats.InsertRange(p, fl)
            If d.Anchor >= p Then d.Anchor += s.Length
            If d.Caret >= p Then d.Caret += s.Length
            Changed(d)
        End Sub
        Private Sub Delete(ByVal d As TDoc, ByVal a As Integer, ByVal n As Integer)
            n = Math.Min(n, d.Text.Length - 1 - a)
            If n <= 0 OrElse a < 0 Then Return
            BeginEdit(d)
            d.Text = d.Text.Remove(a, n) : d.Formats.RemoveRange(a, n)
            d.Anchor = If(d.Anchor >= a + n, d.Anchor - n, Math.Min(d.Anchor, a))
            d.Caret = If(d.Caret >= a + n, d.Caret - n, Math.Min(d.Caret, a))
            Changed(d)
        End Sub
        ''' <summary>Inserts text at p in the insertion format; a new paragraph keeps the split paragraph's format
        ''' and takes over its page or section break.</summary>
        Private Sub InsertPlain(ByVal d As TDoc, ByVal p As Integer, ByVal text As String)
            text = Clean(text)
            If text.Length = 0 Then Return
            BeginEdit(d)
            Dim cf = InsFmt(d), mk = d.MarkAt(d.LineOf(p))
            Dim mf = _formats(d.Formats(mk)).Clone()
            mf.TakeChar(_formats(cf))
            Dim m1 = Intern(mf), m2 = m1
            If mf.PageBreak OrElse mf.SectBreak Then
                Dim g = mf.Clone()
                g.PageBreak = False : g.SectBreak = False
                m2 = Intern(g)
            End If
            Dim fl As New List(Of Integer)(text.Length), first = True
            For Each ch In text
                If ch = LF Then fl.Add(If(first, m1, m2)) : first = False Else fl.Add(cf)
            Next
            If Not first Then
                Dim old = _formats(d.Formats(mk)).Clone()
                If m1 <> m2 Then old.PageBreak = False : old.SectBreak = False
                d.Formats(mk) = Intern(old)
            End If
            RawInsert(d, p, text, fl)
        End Sub
        ''' <summary>Changes the format of the characters in the ranges through act.</summary>
        Private Sub ForRanges(ByVal d As TDoc, ByVal ranges As IEnumerable(Of Integer()), ByVal act As Action(Of Fmt, Boolean))
            Dim cache As New Dictionary(Of Long, Integer)
            BeginEdit(d)
            For Each r In ranges
                For i = Math.Max(0, r(0)) To Math.Min(r(1), d.Text.Length) - 1
                    Dim mark = d.Text(i) = LF, old = d.Formats(i), nw As Integer
                    Dim key = CLng(old) * 2 + If(mark, 1, 0)
                    If Not cache.TryGetValue(key, nw) Then
                        Dim c = _formats(old).Clone()
                        act(c, mark)
                        nw = Intern(c) : cache(key) = nw
                    End If
                    d.Formats(i) = nw
                Next
            Next
            Changed(d)
        End Sub
        Private Function SelRanges(ByVal d As TDoc) As List(Of Integer())
            If _columnSelection IsNot Nothing Then Return _columnSelection
            Dim res As New List(Of Integer())
            If d.SelStart < d.SelEnd Then res.Add({d.SelStart, d.SelEnd})
            Return res
        End Function
        ''' <summary>Character formatting: the style being edited, else the selection, else the insertion format.</summary>
        Private Sub CharOp(ByVal act As Action(Of Fmt))
            If _editStyle >= 0 Then act(_styles(_editStyle).Format) : Return
            Dim d = _current, rs = SelRanges(d)
            If rs.Count = 0 Then
                Dim f = _formats(InsFmt(d)).Clone()
                act(f)
                _insertFormat = Intern(f)
            Else
                ForRanges(d, rs, Sub(f, m) act(f))
            End If
        End Sub
        ''' <summary>Paragraph formatting: the style being edited, else the paragraphs of the selection or caret.</summary>
        Private Sub ParaOp(ByVal act As Action(Of Fmt))
            If _editStyle >= 0 Then act(_styles(_editStyle).Format) : Return
            Dim d = _current
            ForRanges(d, ParaMarks(d), Sub(f, m) If m Then act(f))
        End Sub
        Private Function ParaMarks(ByVal d As TDoc) As List(Of Integer())
            Dim res As New List(Of Integer())
            For Each r In If(_columnSelection, New List(Of Integer()) From {New Integer() {d.SelStart, d.SelEnd}})
                For l = d.LineOf(r(0)) To d.LineOf(Math.Max(r(0), r(1) - 1))
                    Dim m = d.MarkAt(l)
                    res.Add({m, m + 1})
                Next
            Next
            Return res
        End Function
#End Region

#Region "Text in and out"
        ''' <summary>Replaces the document; a new empty one keeps the page margins of the old.</summary>
        Private Sub Load(ByVal text As String)
            Dim old = MarkFmt(_body, 0), f0 As New Fmt With {.MarL = old.MarL, .MarR = old.MarR, .MarT = old.MarT, .MarB = old.MarB}
            _body = New TDoc : _header = New TDoc : _footer = New TDoc : _current = _body
            _body.Formats(0) = Intern(f0)
            _undo.Clear() : _redo.Clear() : _insertFormat = -1 : _columnSelection = Nothing : _editStyle = -1
            If Not String.IsNullOrEmpty(text) Then
                InsertRtfBuf(text, 0, 0)
            End If
            SetSel(_body, 0, 0)
            Changed(_body)
            _modified = False : _undoArmed = True
            If _preview IsNot Nothing Then TogglePreview()
        End Sub

        Public Function GetTerBuffer() As String
            Return WriteRtf(_body, 0, _body.Text.Length, True, False)
        End Function
        Public Function TerGetRtfSel() As String
            Return WriteRtf(_current, _current.SelStart, _current.SelEnd, False, False)
        End Function
        Public Function TerGetTextSel() As String
            Return _current.Text.Substring(_current.SelStart, _current.SelEnd - _current.SelStart).Replace(vbLf, vbCrLf)
        End Function

        Public Sub InsertTerText(ByVal text As String, Optional ByVal repaint As Boolean = True)
            InsertPlain(_current, _current.Caret, text)
            _current.Anchor = _current.Caret
        End Sub
        Public Sub TerInsertText(ByVal text As String, Optional ByVal line As Integer = -1, Optional ByVal col As Integer = -1, Optional ByVal repaint As Boolean = True)
            If line >= 0 Then SetSel(_current, RC(_current, line, col), RC(_current, line, col))
            InsertTerText(text, repaint)
        End Sub
        ''' <summary>Inserts an RTF (or plain text) buffer at (line, col), at the caret for -1, at the end for -2.</summary>
        Public Sub InsertRtfBuf(ByVal buf As String, Optional ByVal line As Integer = -1, Optional ByVal col As Integer = -1, Optional ByVal repaint As Boolean = True)
            If String.IsNullOrEmpty(buf) Then Return
            Dim d = _current
            Dim p = If(line = -1, d.Caret, If(line < -1, d.Text.Length - 1, RC(d, line, col)))
            If Not IsRtf(buf) Then SetSel(d, p, p) : InsertTerText(buf) : Return
            InsertRtf(d, p, buf, True)
        End Sub
        ''' <summary>Inserts RTF at p. The last paragraph mark of a buffer that ends a document is not inserted: its
        ''' last paragraph runs on into the paragraph at p, which takes that paragraph's format when it was empty.</summary>
        Private Sub InsertRtf(ByVal d As TDoc, ByVal p As Integer, ByVal buf As String, ByVal endsDocument As Boolean)
            Dim r As New Reader(Me, buf)
            Dim text As String = r.Body.Text.ToString()
            Dim formats As List(Of Integer) = r.Body.Formats
            If endsDocument AndAlso text.EndsWith(LF) Then
                BeginEdit(d)
                If d.Text(p) = LF AndAlso (p = 0 OrElse d.Text(p - 1) = LF) Then d.Formats(p) = formats(formats.Count - 1)
                text = text.Remove(text.Length - 1)
                formats.RemoveAt(formats.Count - 1)
                Changed(d)
            End If
            If text.Length > 0 Then RawInsert(d, p, text, formats)
            If d Is _body Then
                If r.Header IsNot Nothing Then _header = ToDoc(r.Header)
                If r.Footer IsNot Nothing Then _footer = ToDoc(r.Footer)
            End If
            SetSel(d, p + text.Length, p + text.Length)
        End Sub
        Private Function ToDoc(ByVal t As Reader.Target) As TDoc
            Dim d As New TDoc With {.Text = t.Text.ToString(), .Formats = t.Formats}
            If Not d.Text.EndsWith(LF) Then d.Text &= LF : d.Formats.Add(0)
            Return d
        End Function

        Public Function ReadTerFile(ByVal path As String) As Boolean
            If Not File.Exists(path) Then Return False
            Dim bytes = File.ReadAllBytes(path)
            If bytes.Length > 1 AndAlso bytes(0) = &H50 AndAlso bytes(1) = &H4B Then ' a zip: a Word document
                Load("")
                ReadDocx(bytes)
                SetSel(_body, 0, 0) : _modified = False
            Else
                Load(File.ReadAllText(path))
            End If
            Return True
        End Function
        Public Sub TerInsertRtfFile(ByVal path As String, Optional ByVal line As Integer = -1, Optional ByVal col As Integer = -1, Optional ByVal repaint As Boolean = True)
            InsertRtfBuf(File.ReadAllText(path), line, col, repaint)
        End Sub
        ''' <summary>The text paragraphs of a .docx, with bold, italic and underline.</summary>
        Private Sub ReadDocx(ByVal bytes As Byte())
            Using z As New System.IO.Compression.ZipArchive(New MemoryStream(bytes))
                Dim x As New System.Xml.XmlDocument
                Using s = z.GetEntry("word/document.xml").Open()
                    x.Load(s)
                End Using
                Dim ns As New System.Xml.XmlNamespaceManager(x.NameTable)
                ns.AddNamespace("w", "http://schemas.openxmlformats.org/wordprocessingml/2006/main")
                For Each para As System.Xml.XmlNode In x.SelectNodes("//w:body//w:p", ns)
                    For Each run As System.Xml.XmlNode In para.SelectNodes(".//w:r", ns)
                        Dim f As New Fmt
                        If run.SelectSingleNode("w:rPr/w:b", ns) IsNot Nothing Then f.Bits += 2
                        If run.SelectSingleNode("w:rPr/w:i", ns) IsNot Nothing Then f.Bits += 4
                        If run.SelectSingleNode("w:rPr/w:u", ns) IsNot Nothing Then f.Bits += 1
                        Dim t As New StringBuilder
                        For Each n As System.Xml.XmlNode In run.ChildNodes
                            t.Append(If(n.LocalName = "t", n.InnerText, If(n.LocalName = "tab", vbTab, If(n.LocalName = "br", " ", ""))))
                        Next
                        _insertFormat = Intern(f)
                        InsertTerText(t.ToString())
                    Next
                    InsertTerText(vbLf)
                Next
            End Using
        End Sub

        Public Sub TerSetOutputFormat(ByVal format As Integer)
            _outFormat = format
        End Sub
        ''' <summary>Writes the document as RTF, or as HTML after TerSetOutputFormat(4).</summary>
        Public Function SaveTerFile(ByVal path As String) As Boolean
            Try
                If _outFormat = 4 Then
                    File.WriteAllText(path, ToHtml(), New UTF8Encoding(False))
                Else
                    File.WriteAllText(path, GetTerBuffer(), Encoding.ASCII)
                End If
                Return True
            Catch
                Return False
            End Try
        End Function

        Public Function TerGetWordCount(Optional ByVal kind As Integer = 1) As Integer
            Dim n = 0
            For Each w In _body.Text.Split({" "c, vbTab(0), LF, ChrW(160)}, StringSplitOptions.RemoveEmptyEntries)
                If w.Any(Function(c) Char.IsLetterOrDigit(c)) Then n += 1
            Next
            Return n
        End Function

        ''' <summary>Searches (flags: 1 whole word, 2 match case, &amp;H10 backward, &amp;H20 in the selection) and
        ''' returns the position or -1; with flag 4 replaces the text at [start, end] and returns 1 when it did.</summary>
        Public Function TerSearchReplace2(ByVal search As String, ByVal replace As String, ByVal flags As Integer, ByVal start As Integer, ByVal [end] As Integer) As Integer
            Dim d = _current, n = If(search, "").Length
            If n = 0 Then Return -1
            Dim cmp = If((flags And 2) <> 0, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim match = Function(i As Integer) As Boolean
                            If i < 0 OrElse i + n > d.Text.Length - 1 OrElse String.Compare(d.Text, i, search, 0, n, cmp) <> 0 Then Return False
                            If (flags And 1) = 0 Then Return True
                            Return (i = 0 OrElse Not Char.IsLetterOrDigit(d.Text(i - 1))) AndAlso (i + n >= d.Text.Length OrElse Not Char.IsLetterOrDigit(d.Text(i + n)))
                        End Function
            If (flags And 4) <> 0 Then
                If [end] - start + 1 <> n OrElse Not match(start) Then Return 0
                SetSel(d, start, start)
                _insertFormat = Intern(_formats(d.Formats(start)).CharOnly())
                Delete(d, start, n)
                InsertPlain(d, start, replace)
                _insertFormat = -1
                Return 1
            End If
            Dim lo = 0, hi = d.Text.Length - 1
            If (flags And &H20) <> 0 AndAlso d.SelStart < d.SelEnd Then lo = d.SelStart : hi = d.SelEnd
            If (flags And &H10) <> 0 Then
                For i = If(start > 0, Math.Min(start - 1, hi - n), hi - n) To lo Step -1
                    If match(i) Then Return i
                Next
            Else
                For i = Math.Max(start, lo) To hi - n
                    If match(i) Then Return i
                Next
            End If
            Return -1
        End Function
#End Region

#Region "Cursor and selection"
        Public Sub SetTerCursorPos(Optional ByVal line As Integer = -1, Optional ByVal col As Integer = 0, Optional ByVal repaint As Boolean = True)
            Dim p = If(line < 0, _current.Text.Length - 1, RC(_current, line, col))
            SetSel(_current, p, p)
        End Sub
        Public Sub GetTerCursorPos(ByRef line As Integer, ByRef col As Integer)
            line = _current.LineOf(_current.Caret)
            col = _current.Caret - _current.Starts(line)
        End Sub
        Public Function TerGetCaretPos() As Integer
            Return _current.Caret
        End Function
        Public Function TerRowColToAbs(ByVal line As Integer, ByVal col As Integer) As Integer
            If line >= _current.Lines Then Return _current.Text.Length
            Return _current.LineStart(line) + Math.Max(0, col)
        End Function
        Public Sub TerAbsToRowCol(ByVal pos As Integer, ByRef line As Integer, ByRef col As Integer)
            pos = Math.Max(0, Math.Min(pos, _current.Text.Length))
            line = _current.LineOf(Math.Min(pos, _current.Text.Length - 1))
            col = pos - _current.Starts(line)
        End Sub
        ''' <summary>Length of the line with its paragraph mark; text gets the line, the mark as a carriage return.</summary>
        Public Function TerGetLine(ByVal line As Integer, ByRef text As String, ByRef widths As Integer()) As Integer
            If line < 0 OrElse line >= _current.Lines Then text = "" : widths = New Integer() {} : Return 0
            Dim s = _current.Starts(line), m = _current.MarkAt(line)
            text = _current.Text.Substring(s, m - s) & vbCr
            widths = New Integer(m - s) {}
            Return m - s + 1
        End Function
        Public Sub SelectTerText(ByVal line1 As Integer, ByVal col1 As Integer, ByVal line2 As Integer, ByVal col2 As Integer, Optional ByVal repaint As Boolean = True)
            SetSel(_current, RC(_current, line1, col1), RC(_current, line2, col2))
        End Sub
        Public Sub DeselectTerText(Optional ByVal repaint As Boolean = True)
            SetSel(_current, _current.Caret, _current.Caret)
        End Sub
        Public Sub TerSelectParaText(Optional ByVal repaint As Boolean = True)
            Dim l = _current.LineOf(_current.Caret)
            SetSel(_current, _current.Starts(l), _current.MarkAt(l))
        End Sub
        Public Sub TerGetSelection(ByRef line1 As Integer, ByRef col1 As Integer, ByRef line2 As Integer, ByRef col2 As Integer)
            TerAbsToRowCol(_current.Anchor, line1, col1)
            TerAbsToRowCol(_current.Caret, line2, col2)
        End Sub
        ''' <summary>Window position of (line, col): from the view when it is shown, else estimated.</summary>
        Public Sub TerTextPosToPix(ByVal kind As Integer, ByVal line As Integer, ByVal col As Integer, ByRef x As Integer, ByRef y As Integer)
            Dim p = RC(_current, line, col)
            If IsHandleCreated AndAlso Not _viewDirty AndAlso _current Is _body Then
                Dim pt = _textBox.GetPositionFromCharIndex(Math.Min(p, _textBox.TextLength))
                x = pt.X : y = pt.Y
            Else
                x = (p - _current.LineStart(line)) * 7 : y = Math.Max(0, line) * 16
            End If
        End Sub
        ''' <summary>Finds, from (line, col) on, the next run within a line whose characters have all the style bits.</summary>
        Public Function TerLocateStyle(ByVal bits As Integer, ByRef line As Integer, ByRef col As Integer, ByRef length As Integer) As Boolean
            Dim d = _current, i = TerRowColToAbs(line, col)
            While i < d.Text.Length AndAlso (d.Text(i) = LF OrElse (_formats(d.Formats(i)).Bits And bits) <> bits)
                i += 1
            End While
            If i >= d.Text.Length Then Return False
            Dim j = i
            While j < d.Text.Length AndAlso d.Text(j) <> LF AndAlso (_formats(d.Formats(j)).Bits And bits) = bits
                j += 1
            End While
            TerAbsToRowCol(i, line, col)
            length = j - i
            Return True
        End Function

        Public Sub GetTerFields(ByRef f As tc.StrTerField)
            GetTerCursorPos(f.CurLine, f.CurCol)
            f.TotalLines = _current.Lines
            f.TotalPages = PageStarts().Count
            f.LinkStyle = _linkStyle : f.LinkColor = _linkColor : f.LinkDblClick = _linkDblClick
        End Sub
        Public Sub SetTerFields(ByVal f As tc.StrTerField)
            _linkStyle = f.LinkStyle : _linkColor = f.LinkColor : _linkDblClick = f.LinkDblClick
        End Sub
#End Region

#Region "Character and paragraph formats, styles, lists"
        Public Sub SetTerFont(ByVal name As String, Optional ByVal repaint As Boolean = True)
            If String.IsNullOrEmpty(name) Then Return
            CharOp(Sub(f) f.Font = name)
        End Sub
        Public Sub SetTerPointSize(ByVal size As Single, Optional ByVal repaint As Boolean = True)
            If size > 0 Then CharOp(Sub(f) f.Size = size)
        End Sub
        ''' <summary>Style bits: 1 underline, 2 bold, 4 italic, 8 strikeout, &amp;H100 grey, 512 protected.</summary>
        Public Sub SetTerCharStyle(ByVal bits As Integer, Optional ByVal isOn As Boolean = True, Optional ByVal repaint As Boolean = True)
            CharOp(Sub(f) f.Bits = If(isOn, f.Bits Or bits, f.Bits And Not bits))
        End Sub
        Public Sub SetTerColor(ByVal c As Color, Optional ByVal repaint As Boolean = True)
            CharOp(Sub(f) f.Fore = c)
        End Sub
        Public Function TerGetEffectiveFont() As Integer
            Return InsFmt(_current)
        End Function
        Public Sub GetFontInfo(ByVal fontId As Integer, ByRef typeFace As String, ByRef size As Integer, ByRef style As Integer)
            Dim f = _formats(Math.Max(0, Math.Min(fontId, _formats.Count - 1)))
            typeFace = f.Font : size = CInt(f.Size) : style = f.Bits And 15
        End Sub
        Public Sub TerGetTextColor(ByVal fontId As Integer, ByRef fore As Color, ByRef back As Color)
            Dim f = _formats(Math.Max(0, Math.Min(fontId, _formats.Count - 1)))
            fore = If(f.Fore.IsEmpty, Color.Black, f.Fore) : back = If(f.Back.IsEmpty, Color.White, f.Back)
        End Sub

        ''' <summary>Alignment flags: 1 centre, 2 right, 1024 left, 2048 justify.</summary>
        Public Sub SetTerParaFmt(ByVal flags As Integer, Optional ByVal isOn As Boolean = True, Optional ByVal repaint As Boolean = True)
            Dim a = If((flags And 1) <> 0, 1, If((flags And 2) <> 0, 2, If((flags And 2048) <> 0, 3, 0)))
            ParaOp(Sub(f) f.Align = If(isOn, a, 0))
        End Sub
        Public Sub ParaLeftIndent(ByVal increase As Boolean, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(f) f.LeftInd = Math.Max(0, f.LeftInd + If(increase, 360, -360)))
        End Sub
        Public Sub TerSetParaSpacing2(ByVal before As Integer, ByVal after As Integer, ByVal between As Integer, ByVal lineSpacing As Integer, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(f)
                       f.SpBefore = before : f.SpAfter = after : f.SpBetween = between : f.LineSp = lineSpacing
                   End Sub)
        End Sub
        Public Function TerGetParaInfo4(line As Integer, flag As Boolean, ByRef leftIndent As Integer, ByRef rightIndent As Integer, ByRef firstIndent As Integer,
                                        ByRef tabId As Integer, ByRef styleId As Integer, ByRef cellId As Integer, ByRef parentCellId As Integer,
                                        ByRef shading As Integer, ByRef spaceBefore As Integer, ByRef spaceAfter As Integer, ByRef spaceBetween As Integer,
                                        ByRef flags As Integer, ByRef frameId As Integer, ByRef backColor As Color, ByRef lineSpacing As Integer) As Boolean
            Dim f = MarkFmt(_current, line)
            leftIndent = f.LeftInd : rightIndent = f.RightInd : firstIndent = f.FirstInd : tabId = 0 : styleId = f.Style
            cellId = f.Table : parentCellId = 0 : shading = 0 : spaceBefore = f.SpBefore : spaceAfter = f.SpAfter
            spaceBetween = f.SpBetween : flags = {1024, 1, 2, 2048}(Math.Max(0, Math.Min(f.Align, 3))) : frameId = 0
            backColor = If(f.Back.IsEmpty, Color.White, f.Back) : lineSpacing = f.LineSp
            Return True
        End Function
        Public Sub TerGetLineInfo(line As Integer, ByRef para As Integer, ByRef a As Integer, ByRef b As Integer, ByRef c As Integer,
                                  ByRef d As Integer, ByRef e As Integer, ByRef f As Integer, ByRef g As Integer)
            para = line : a = 0 : b = 0 : c = 0 : d = 0 : e = 0 : f = 0 : g = 0
        End Sub

        Public Sub TerSetBulletEx(ByVal isOn As Boolean, ByVal isBullet As Boolean, ByVal start As Integer, ByVal level As Integer, ByVal symbol As Integer, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(f)
                       f.Bullet = If(isOn, If(isBullet, 1, 2), 0)
                       If isOn Then f.List = 0
                   End Sub)
        End Sub
        Public Sub TerGetBulletInfo(kind As Integer, line As Integer, ByRef isBullet As Boolean, ByRef start As Integer, ByRef listId As Integer,
                                    ByRef symbol As Integer, ByRef attrib As Integer)
            Dim f = MarkFmt(_current, line)
            isBullet = f.Bullet = 1 : start = If(f.Bullet = 2 OrElse f.List > 0, 1, 0)
            listId = f.List : symbol = If(f.Bullet = 1, 183, 0) : attrib = 0
        End Sub
        ''' <summary>A new list, or the list already made under that name: the paragraphs of all its overrides number on together.</summary>
        Public Function TerEditList(ByVal begin As Boolean, ByVal id As Integer, ByVal p3 As Boolean, ByVal name As String, ByVal p5 As Boolean, ByVal p6 As Integer) As Integer
            Dim existing As Integer = If(String.IsNullOrEmpty(name), -1, _listNames.IndexOf(name))
            If existing >= 0 Then Return existing + 1
            _lists.Add(New String(8) {})
            _listNames.Add(name)
            Return _lists.Count
        End Function
        ''' <summary>Level numbering template of a list, "~1~.~2~" giving "1.2".</summary>
        Public Sub TerEditListLevel(begin As Boolean, listId As Integer, level As Integer, start As Integer, p5 As Integer, numType As Integer,
                                    template As String, p8 As Integer, p9 As Integer)
            If listId > 0 AndAlso listId <= _lists.Count AndAlso level >= 0 AndAlso level <= 8 Then _lists(listId - 1)(level) = template
        End Sub
        Public Function TerEditListOr(ByVal begin As Boolean, ByVal id As Integer, ByVal p3 As Boolean, ByVal listId As Integer, ByVal p5 As Boolean, ByVal p6 As Integer) As Integer
            _listOverrides.Add(listId)
            Return _listOverrides.Count
        End Function
        Public Sub TerSetParaList(ByVal p1 As Boolean, ByVal p2 As Integer, ByVal listOrId As Integer, ByVal level As Integer, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(f)
                       f.List = Math.Max(0, listOrId) : f.Level = level : f.Bullet = 0
                   End Sub)
        End Sub

        Public Function TerGetStyleId(ByVal name As String) As Integer
            Return _styles.FindIndex(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Function TerGetStyleInfo(ByVal id As Integer, ByRef name As String, ByRef type As Integer) As Boolean
            If id < 0 OrElse id >= _styles.Count Then name = "" : Return False
            name = _styles(id).Name : type = 2
            Return True
        End Function
        ''' <summary>Begins (True) or ends editing a named style; between the two, the format calls change the style.
        ''' A new style starts from the format at the caret. Ending applies what changed to its paragraphs.</summary>
        Public Function TerEditStyle(ByVal begin As Boolean, ByVal name As String, Optional ByVal create As Boolean = True, Optional ByVal type As Integer = 2, Optional ByVal repaint As Boolean = True) As Integer
            Dim id = TerGetStyleId(name)
            If begin Then
                If id < 0 Then
                    If Not create Then Return -1
                    Dim f = _formats(InsFmt(_current)).CharOnly()
                    f.TakePara(MarkFmt(_current, _current.LineOf(_current.Caret)))
                    _styles.Add(New TStyle With {.Name = name, .Format = f})
                    id = _styles.Count - 1
                End If
                _editStyle = id : _editStyleBefore = _styles(id).Format.Clone()
            ElseIf _editStyle >= 0 Then
                Dim sid = _editStyle, o = _editStyleBefore, n = _styles(sid).Format
                _editStyle = -1
                For Each d In {_body, _header, _footer}
                    Dim rs As New List(Of Integer())
                    For l = 0 To d.Lines - 1
                        If MarkFmt(d, l).Style = sid Then rs.Add({d.Starts(l), d.MarkAt(l) + 1})
                    Next
                    If rs.Count > 0 Then ForRanges(d, rs, Sub(f, m)
                                                              If n.Font <> o.Font Then f.Font = n.Font
                                                              If n.Size <> o.Size Then f.Size = n.Size
                                                              If n.Fore <> o.Fore Then f.Fore = n.Fore
                                                              f.Bits = (f.Bits And Not (n.Bits Xor o.Bits)) Or (n.Bits And (n.Bits Xor o.Bits))
                                                              If m Then f.TakePara(n)
                                                          End Sub)
                Next
            End If
            Return id
        End Function
        ''' <summary>Gives the paragraphs of the selection or caret the style: its paragraph and character formats.</summary>
        Public Sub TerSelectParaStyle(ByVal id As Integer, Optional ByVal repaint As Boolean = True)
            If id < 0 OrElse id >= _styles.Count Then Return
            Dim s = _styles(id).Format, d = _current, rs As New List(Of Integer())
            For Each r In ParaMarks(d)
                Dim l = d.LineOf(r(0))
                rs.Add({d.Starts(l), r(1)})
            Next
            ForRanges(d, rs, Sub(f, m)
                                 f.TakeChar(s)
                                 If m Then f.TakePara(s) : f.Style = id
                             End Sub)
        End Sub
#End Region

#Region "Breaks, sections and pages"
        Public Sub TerPageBreak(Optional ByVal repaint As Boolean = True)
            Break(False)
        End Sub
        Public Sub TerSectBreak(Optional ByVal repaint As Boolean = True)
            Break(True)
        End Sub
        ''' <summary>The paragraph at the caret (split off when the caret is inside a line) starts a new page or section.</summary>
        Private Sub Break(ByVal sect As Boolean)
            Dim d = _current
            If d.Caret <> d.Starts(d.LineOf(d.Caret)) Then InsertTerText(vbLf)
            Dim l = d.LineOf(d.Caret), sf = MarkFmt(d, SectionStart(d, l))
            ForRanges(d, {New Integer() {d.MarkAt(l), d.MarkAt(l) + 1}}, Sub(f, m)
                                                                            If sect Then f.SectBreak = True : f.Landscape = sf.Landscape : f.MarL = sf.MarL : f.MarR = sf.MarR : f.MarT = sf.MarT : f.MarB = sf.MarB Else f.PageBreak = True
                                                                        End Sub)
        End Sub
        Private Function SectionStart(ByVal d As TDoc, ByVal line As Integer) As Integer
            For l = Math.Min(line, d.Lines - 1) To 1 Step -1
                If MarkFmt(d, l).SectBreak Then Return l
            Next
            Return 0
        End Function
        Private Function SectionStarts() As List(Of Integer)
            Dim res As New List(Of Integer) From {0}
            For l = 1 To _body.Lines - 1
                If MarkFmt(_body, l).SectBreak Then res.Add(l)
            Next
            Return res
        End Function
        Private Function SectionOf(ByVal line As Integer) As Integer
            Return SectionStarts().FindLastIndex(Function(s) s <= line)
        End Function
        ''' <summary>Pages as the breaks make them: the first lines of the pages. A page break on a page that so far
        ''' holds only empty paragraphs starts no new page.</summary>
        Private Function PageStarts() As List(Of Integer)
            Dim res As New List(Of Integer) From {0}
            Dim blank As Boolean = _body.MarkAt(0) = 0
            For l = 1 To _body.Lines - 1
                Dim f = MarkFmt(_body, l)
                If f.SectBreak OrElse (f.PageBreak AndAlso Not blank) Then
                    res.Add(l)
                    blank = True
                End If
                blank = blank AndAlso _body.MarkAt(l) = _body.Starts(l)
            Next
            Return res
        End Function
        ''' <summary>Applies act to the first paragraph of the current section, of every section (-1), or of section n.</summary>
        Private Sub SectOp(ByVal sect As Integer, ByVal act As Action(Of Fmt))
            Dim lines = If(sect = -1, SectionStarts(), New List(Of Integer) From {
                If(sect >= 0, SectionStarts()(Math.Min(sect, SectionStarts().Count - 1)), SectionStart(_body, _body.LineOf(_body.Caret)))})
            ForRanges(_body, lines.Select(Function(l) New Integer() {_body.MarkAt(l), _body.MarkAt(l) + 1}), Sub(f, m) act(f))
        End Sub
        Public Sub TerSetSectOrient(Optional ByVal portrait As Boolean = True, Optional ByVal repaint As Boolean = True)
            SectOp(-2, Sub(f) f.Landscape = Not portrait)
        End Sub
        ''' <summary>Margins in twips for the current section (-2), every section (-1) or section n; -1 keeps a margin.</summary>
        Public Sub TerSetMarginEx(ByVal sect As Integer, ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer, ByVal header As Integer, ByVal footer As Integer, Optional ByVal repaint As Boolean = True)
            SectOp(sect, Sub(f)
                             If left >= 0 Then f.MarL = left
                             If right >= 0 Then f.MarR = right
                             If top >= 0 Then f.MarT = top
                             If bottom >= 0 Then f.MarB = bottom
                         End Sub)
        End Sub
        Public Function TerGetMarginEx(ByVal sect As Integer, ByRef left As Integer, ByRef right As Integer, ByRef top As Integer, ByRef bottom As Integer, ByRef header As Integer, ByRef footer As Integer) As Integer
            Dim f = MarkFmt(_body, SectionStart(_body, _body.LineOf(_body.Caret)))
            left = f.MarL : right = f.MarR : top = f.MarT : bottom = f.MarB : header = 720 : footer = 720
            Return SectionStarts().Count
        End Function
        Public Sub TerGetSectInfo(ByRef sect As Integer, ByRef leftMargin As Integer, ByRef defaultHeader As Boolean, ByRef topMargin As Integer)
            Dim l = _body.LineOf(_body.Caret), f = MarkFmt(_body, SectionStart(_body, l))
            sect = SectionOf(l) : leftMargin = f.MarL : defaultHeader = True : topMargin = f.MarT
        End Sub
        Public Sub TerSetSectEx(ByVal sect As Integer, ByVal leftMargin As Integer, Optional ByVal flag As Object = 0, Optional ByVal p4 As Integer = 0)
            If leftMargin > 0 Then SectOp(-2, Sub(f) f.MarL = leftMargin)
        End Sub
        Public Sub TerGetPageCount(ByRef count As Integer, ByRef first As Integer)
            count = PageStarts().Count : first = 0
        End Sub
        Public Function TerPageFromLine(ByVal line As Integer) As Integer
            Return PageStarts().FindLastIndex(Function(s) s <= line)
        End Function
        Public Function TerGetPageFirstLine(ByVal page As Integer) As Integer
            Dim ps = PageStarts()
            Return ps(Math.Max(0, Math.Min(page, ps.Count - 1)))
        End Function
        Public Function TerGetPageSect(ByVal page As Integer) As Integer
            Return SectionOf(TerGetPageFirstLine(page))
        End Function
        Public Function TerGetSeqSect(ByVal sect As Integer) As Integer
            Return sect
        End Function
        ''' <summary>True when the page is portrait.</summary>
        Public Function TerGetPageOrient(ByVal page As Integer) As Boolean
            Return Not MarkFmt(_body, SectionStart(_body, TerGetPageFirstLine(page))).Landscape
        End Function
        Public Sub TerGetPageOrientEx(ByVal page As Integer, ByRef width As Integer, ByRef orient As Integer)
            Dim land = Not TerGetPageOrient(page)
            width = If(land, 15840, 12240) : orient = If(land, 1, 0)
        End Sub
        Public Sub TerPosPage(ByVal page As Integer)
            _current = _body
            Dim p = _body.LineStart(TerGetPageFirstLine(page))
            SetSel(_body, p, p)
        End Sub
        ''' <summary>Moves editing into the header (isHeader) or footer, at its start (pos 0) or end; command 677 returns.</summary>
        Public Sub TerPosHdrFtr(ByVal sect As Integer, ByVal isHeader As Boolean, ByVal pos As Integer, Optional ByVal repaint As Boolean = True)
            _current = If(isHeader, _header, _footer)
            Dim p = If(pos = 0, 0, _current.Text.Length - 1)
            SetSel(_current, p, p)
        End Sub
        Public Sub TerPosHdrFtrEx(ByVal sect As Integer, ByVal kind As Char, ByVal pos As Integer, Optional ByVal repaint As Boolean = True)
            TerPosHdrFtr(sect, kind = ChrW(17), pos, repaint)
        End Sub
#End Region
    End Class
End Namespace
