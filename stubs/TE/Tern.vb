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
            _formats.Add(New Fmt)
            _formatIndexes(_formats(0).Key()) = 0
            BackColor = SystemColors.Window
            Controls.Add(_textBox)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' The key is neither kept nor checked here, while the library takes it as the control's
        ''' license. TerSetHtnLicenseKey below ignores its key in the same way.
        ''' </summary>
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
        Public Sub TerSetPageBkColor(ByVal pageColor As Color)
            _pageBack = pageColor
            _textBox.BackColor = pageColor
        End Sub
        Public Function TerGetParam(ByVal id As Integer) As Integer
            ' Only id 4, the number of styles, gets an answer here, and every other id gives 0.
            ' The library reports a value for each parameter id it defines.
            Return If(id = 4, _styles.Count, 0)
        End Function
        ''' <summary>
        ''' repaint is ignored here, as it is by the other methods that take one, while the library
        ''' repaints after the call only when it is True. The view is brought up to date from the
        ''' model only once the control's window exists.
        ''' </summary>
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
        Friend Function Intern(ByVal format As Fmt) As Integer
            Dim key As String = format.Key()
            Dim index As Integer
            If _formatIndexes.TryGetValue(key, index) Then Return index
            _formats.Add(format)
            _formatIndexes(key) = _formats.Count - 1
            Return _formats.Count - 1
        End Function
        Friend Function AddPic(ByVal picture As Pic) As Integer
            _pictures.Add(picture)
            Return _pictures.Count
        End Function
        Friend Function NewTableId() As Integer
            _nextTable += 1
            Return _nextTable
        End Function
        Friend Function StyleFromRtf(ByVal name As String, ByVal format As Fmt) As Integer
            Dim id As Integer = TerGetStyleId(name)
            If id >= 0 Then Return id
            Dim styleFormat As Fmt = format.CharOnly()
            styleFormat.TakePara(format)
            _styles.Add(New TStyle With {.Name = name, .Format = styleFormat})
            Return _styles.Count - 1
        End Function

        Private Shared Function Clean(ByVal text As String) As String
            If text Is Nothing Then Return ""
            Return text.Replace(ChrW(0), "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        End Function
        Private Function MarkFmt(ByVal doc As TDoc, ByVal line As Integer) As Fmt
            Return _formats(doc.Formats(doc.MarkAt(line)))
        End Function
        ''' <summary>Position of (line, col), col clamped to the line and its line feed.</summary>
        Private Shared Function RC(ByVal doc As TDoc, ByVal line As Integer, ByVal col As Integer) As Integer
            If line >= doc.Lines Then Return doc.Text.Length - 1
            Dim lineStart As Integer = doc.LineStart(line)
            Return lineStart + Math.Max(0, Math.Min(col, doc.MarkAt(line) + 1 - lineStart))
        End Function
        ''' <summary>The character format that typed or inserted text takes at the caret.</summary>
        Private Function InsFmt(ByVal doc As TDoc) As Integer
            If _insertFormat >= 0 AndAlso doc Is _current Then Return _insertFormat
            Dim position As Integer = Math.Min(doc.Caret, doc.Text.Length - 1)
            Dim source As Integer = If(position > 0 AndAlso doc.Text(position - 1) <> LF, doc.Formats(position - 1), doc.Formats(position))
            Return Intern(_formats(source).CharOnly())
        End Function

        Private Sub BeginEdit(ByVal doc As TDoc)
            If doc Is _body AndAlso _undoArmed Then
                _undo.Add(doc.Snapshot())
                _redo.Clear()
                _undoArmed = False
                If _undo.Count > 30 Then _undo.RemoveAt(0)
            End If
        End Sub
        Private Sub Changed(ByVal doc As TDoc)
            _modified = True
            doc.Changed()
            If doc Is _body Then
                _viewDirty = True
                Kick()
            End If
        End Sub
        Private Sub SetSel(ByVal doc As TDoc, ByVal anchor As Integer, ByVal caret As Integer)
            doc.Anchor = Math.Max(0, Math.Min(anchor, doc.Text.Length - 1))
            doc.Caret = Math.Max(0, Math.Min(caret, doc.Text.Length - 1))
            _insertFormat = -1
            _columnSelection = Nothing
            If doc Is _body Then
                _selDirty = True
                Kick()
            End If
        End Sub

        Private Sub RawInsert(ByVal doc As TDoc, ByVal position As Integer, ByVal text As String, ByVal formats As List(Of Integer))
            BeginEdit(doc)
            doc.Text = doc.Text.Insert(position, text)
            doc.Formats.InsertRange(position, formats)
            If doc.Anchor >= position Then doc.Anchor += text.Length
            If doc.Caret >= position Then doc.Caret += text.Length
            Changed(doc)
        End Sub
        Private Sub Delete(ByVal doc As TDoc, ByVal start As Integer, ByVal count As Integer)
            count = Math.Min(count, doc.Text.Length - 1 - start)
            If count <= 0 OrElse start < 0 Then Return
            BeginEdit(doc)
            doc.Text = doc.Text.Remove(start, count)
            doc.Formats.RemoveRange(start, count)
            doc.Anchor = If(doc.Anchor >= start + count, doc.Anchor - count, Math.Min(doc.Anchor, start))
            doc.Caret = If(doc.Caret >= start + count, doc.Caret - count, Math.Min(doc.Caret, start))
            Changed(doc)
        End Sub
        ''' <summary>Inserts text at position in the insertion format; a new paragraph keeps the split paragraph's format
        ''' and takes over its page or section break.</summary>
        Private Sub InsertPlain(ByVal doc As TDoc, ByVal position As Integer, ByVal text As String)
            text = Clean(text)
            If text.Length = 0 Then Return
            BeginEdit(doc)
            Dim charFormat As Integer = InsFmt(doc)
            Dim markPosition As Integer = doc.MarkAt(doc.LineOf(position))
            Dim markFormat As Fmt = _formats(doc.Formats(markPosition)).Clone()
            markFormat.TakeChar(_formats(charFormat))
            Dim firstMark As Integer = Intern(markFormat)
            Dim laterMarks As Integer = firstMark
            If markFormat.PageBreak OrElse markFormat.SectBreak Then
                Dim unbroken As Fmt = markFormat.Clone()
                unbroken.PageBreak = False
                unbroken.SectBreak = False
                laterMarks = Intern(unbroken)
            End If
            Dim formats As New List(Of Integer)(text.Length)
            Dim first As Boolean = True
            For Each character As Char In text
                If character = LF Then
                    formats.Add(If(first, firstMark, laterMarks))
                    first = False
                Else
                    formats.Add(charFormat)
                End If
            Next
            If Not first Then
                Dim splitFormat As Fmt = _formats(doc.Formats(markPosition)).Clone()
                If firstMark <> laterMarks Then
                    splitFormat.PageBreak = False
                    splitFormat.SectBreak = False
                End If
                doc.Formats(markPosition) = Intern(splitFormat)
            End If
            RawInsert(doc, position, text, formats)
        End Sub
        ''' <summary>Changes the format of the characters in the ranges through act.</summary>
        Private Sub ForRanges(ByVal doc As TDoc, ByVal ranges As IEnumerable(Of Integer()), ByVal act As Action(Of Fmt, Boolean))
            Dim cache As New Dictionary(Of Long, Integer)
            BeginEdit(doc)
            For Each range As Integer() In ranges
                For i As Integer = Math.Max(0, range(0)) To Math.Min(range(1), doc.Text.Length) - 1
                    Dim isMark As Boolean = doc.Text(i) = LF
                    Dim oldIndex As Integer = doc.Formats(i)
                    Dim newIndex As Integer
                    Dim key As Long = CLng(oldIndex) * 2 + If(isMark, 1, 0)
                    If Not cache.TryGetValue(key, newIndex) Then
                        Dim format As Fmt = _formats(oldIndex).Clone()
                        act(format, isMark)
                        newIndex = Intern(format)
                        cache(key) = newIndex
                    End If
                    doc.Formats(i) = newIndex
                Next
            Next
            Changed(doc)
        End Sub
        Private Function SelRanges(ByVal doc As TDoc) As List(Of Integer())
            If _columnSelection IsNot Nothing Then Return _columnSelection
            Dim ranges As New List(Of Integer())
            If doc.SelStart < doc.SelEnd Then ranges.Add({doc.SelStart, doc.SelEnd})
            Return ranges
        End Function
        ''' <summary>Character formatting: the style being edited, else the selection, else the insertion format.</summary>
        Private Sub CharOp(ByVal act As Action(Of Fmt))
            If _editStyle >= 0 Then
                act(_styles(_editStyle).Format)
                Return
            End If
            Dim doc As TDoc = _current
            Dim ranges As List(Of Integer()) = SelRanges(doc)
            If ranges.Count = 0 Then
                Dim format As Fmt = _formats(InsFmt(doc)).Clone()
                act(format)
                _insertFormat = Intern(format)
            Else
                ForRanges(doc, ranges, Sub(format, isMark) act(format))
            End If
        End Sub
        ''' <summary>Paragraph formatting: the style being edited, else the paragraphs of the selection or caret.</summary>
        Private Sub ParaOp(ByVal act As Action(Of Fmt))
            If _editStyle >= 0 Then
                act(_styles(_editStyle).Format)
                Return
            End If
            Dim doc As TDoc = _current
            ForRanges(doc, ParaMarks(doc), Sub(format, isMark) If isMark Then act(format))
        End Sub
        Private Function ParaMarks(ByVal doc As TDoc) As List(Of Integer())
            Dim marks As New List(Of Integer())
            For Each range As Integer() In If(_columnSelection, New List(Of Integer()) From {New Integer() {doc.SelStart, doc.SelEnd}})
                For line As Integer = doc.LineOf(range(0)) To doc.LineOf(Math.Max(range(0), range(1) - 1))
                    Dim mark As Integer = doc.MarkAt(line)
                    marks.Add({mark, mark + 1})
                Next
            Next
            Return marks
        End Function
#End Region

#Region "Text in and out"
        ''' <summary>Replaces the document; a new empty one keeps the page margins of the old.</summary>
        Private Sub Load(ByVal text As String)
            Dim oldFormat As Fmt = MarkFmt(_body, 0)
            Dim pageFormat As New Fmt With {.MarL = oldFormat.MarL, .MarR = oldFormat.MarR, .MarT = oldFormat.MarT, .MarB = oldFormat.MarB}
            _body = New TDoc
            _header = New TDoc
            _footer = New TDoc
            _current = _body
            _body.Formats(0) = Intern(pageFormat)
            _undo.Clear()
            _redo.Clear()
            _insertFormat = -1
            _columnSelection = Nothing
            _editStyle = -1
            If Not String.IsNullOrEmpty(text) Then
                InsertRtfBuf(text, 0, 0)
            End If
            SetSel(_body, 0, 0)
            Changed(_body)
            _modified = False
            _undoArmed = True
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
        Public Sub InsertRtfBuf(ByVal buffer As String, Optional ByVal line As Integer = -1, Optional ByVal col As Integer = -1, Optional ByVal repaint As Boolean = True)
            If String.IsNullOrEmpty(buffer) Then Return
            Dim doc As TDoc = _current
            Dim position As Integer = If(line = -1, doc.Caret, If(line < -1, doc.Text.Length - 1, RC(doc, line, col)))
            If Not IsRtf(buffer) Then
                SetSel(doc, position, position)
                InsertTerText(buffer)
                Return
            End If
            InsertRtf(doc, position, buffer, True)
        End Sub
        ''' <summary>Inserts RTF at position. The last paragraph mark of a buffer that ends a document is not inserted: its
        ''' last paragraph runs on into the paragraph at position, which takes that paragraph's format when it was empty.</summary>
        Private Sub InsertRtf(ByVal doc As TDoc, ByVal position As Integer, ByVal rtf As String, ByVal endsDocument As Boolean)
            Dim parsed As New Reader(Me, rtf)
            Dim text As String = parsed.Body.Text.ToString()
            Dim formats As List(Of Integer) = parsed.Body.Formats
            If endsDocument AndAlso text.EndsWith(LF) Then
                BeginEdit(doc)
                If doc.Text(position) = LF AndAlso (position = 0 OrElse doc.Text(position - 1) = LF) Then doc.Formats(position) = formats(formats.Count - 1)
                text = text.Remove(text.Length - 1)
                formats.RemoveAt(formats.Count - 1)
                Changed(doc)
            End If
            If text.Length > 0 Then RawInsert(doc, position, text, formats)
            If doc Is _body Then
                If parsed.Header IsNot Nothing Then _header = ToDoc(parsed.Header)
                If parsed.Footer IsNot Nothing Then _footer = ToDoc(parsed.Footer)
            End If
            SetSel(doc, position + text.Length, position + text.Length)
        End Sub
        Private Function ToDoc(ByVal part As Reader.Target) As TDoc
            Dim doc As New TDoc With {.Text = part.Text.ToString(), .Formats = part.Formats}
            If Not doc.Text.EndsWith(LF) Then
                doc.Text &= LF
                doc.Formats.Add(0)
            End If
            Return doc
        End Function

        Public Function ReadTerFile(ByVal path As String) As Boolean
            If Not File.Exists(path) Then Return False
            Dim bytes As Byte() = File.ReadAllBytes(path)
            ' Only the paragraphs' text and each run's bold, italic and underline come from a Word
            ' file here. Fonts, sizes, tables, pictures, headers and styles are dropped, while the
            ' library imports them. Any other file is loaded as RTF or plain text.
            If bytes.Length > 1 AndAlso bytes(0) = &H50 AndAlso bytes(1) = &H4B Then ' a zip: a Word document
                Load("")
                ReadDocx(bytes)
                SetSel(_body, 0, 0)
                _modified = False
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
            Using archive As New System.IO.Compression.ZipArchive(New MemoryStream(bytes))
                Dim xml As New System.Xml.XmlDocument
                Using stream As Stream = archive.GetEntry("word/document.xml").Open()
                    xml.Load(stream)
                End Using
                Dim namespaces As New System.Xml.XmlNamespaceManager(xml.NameTable)
                namespaces.AddNamespace("w", "http://schemas.openxmlformats.org/wordprocessingml/2006/main")
                For Each para As System.Xml.XmlNode In xml.SelectNodes("//w:body//w:p", namespaces)
                    For Each run As System.Xml.XmlNode In para.SelectNodes(".//w:r", namespaces)
                        Dim format As New Fmt
                        If run.SelectSingleNode("w:rPr/w:b", namespaces) IsNot Nothing Then format.Bits += 2
                        If run.SelectSingleNode("w:rPr/w:i", namespaces) IsNot Nothing Then format.Bits += 4
                        If run.SelectSingleNode("w:rPr/w:u", namespaces) IsNot Nothing Then format.Bits += 1
                        Dim runText As New StringBuilder
                        For Each node As System.Xml.XmlNode In run.ChildNodes
                            runText.Append(If(node.LocalName = "t", node.InnerText, If(node.LocalName = "tab", vbTab, If(node.LocalName = "br", " ", ""))))
                        Next
                        _insertFormat = Intern(format)
                        InsertTerText(runText.ToString())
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
                ' Every output format but 4 is written as RTF in ASCII here, while the library
                ' saves each of its formats, such as plain text, as set.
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
            Dim count As Integer = 0
            For Each word As String In _body.Text.Split({" "c, vbTab(0), LF, ChrW(160)}, StringSplitOptions.RemoveEmptyEntries)
                If word.Any(Function(character) Char.IsLetterOrDigit(character)) Then count += 1
            Next
            Return count
        End Function

        ''' <summary>Searches (flags: 1 whole word, 2 match case, &amp;H10 backward, &amp;H20 in the selection) and
        ''' returns the position or -1; with flag 4 replaces the text at [start, end] and returns 1 when it did.</summary>
        Public Function TerSearchReplace2(ByVal search As String, ByVal replace As String, ByVal flags As Integer, ByVal start As Integer, ByVal [end] As Integer) As Integer
            Dim doc As TDoc = _current
            Dim length As Integer = If(search, "").Length
            If length = 0 Then Return -1
            Dim comparison As StringComparison = If((flags And 2) <> 0, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim match As Func(Of Integer, Boolean) = Function(position As Integer) As Boolean
                                                         If position < 0 OrElse position + length > doc.Text.Length - 1 OrElse String.Compare(doc.Text, position, search, 0, length, comparison) <> 0 Then Return False
                                                         If (flags And 1) = 0 Then Return True
                                                         Return (position = 0 OrElse Not Char.IsLetterOrDigit(doc.Text(position - 1))) AndAlso (position + length >= doc.Text.Length OrElse Not Char.IsLetterOrDigit(doc.Text(position + length)))
                                                     End Function
            If (flags And 4) <> 0 Then
                If [end] - start + 1 <> length OrElse Not match(start) Then Return 0
                SetSel(doc, start, start)
                _insertFormat = Intern(_formats(doc.Formats(start)).CharOnly())
                Delete(doc, start, length)
                InsertPlain(doc, start, replace)
                _insertFormat = -1
                Return 1
            End If
            Dim rangeStart As Integer = 0
            Dim rangeEnd As Integer = doc.Text.Length - 1
            If (flags And &H20) <> 0 AndAlso doc.SelStart < doc.SelEnd Then
                rangeStart = doc.SelStart
                rangeEnd = doc.SelEnd
            End If
            If (flags And &H10) <> 0 Then
                For i As Integer = If(start > 0, Math.Min(start - 1, rangeEnd - length), rangeEnd - length) To rangeStart Step -1
                    If match(i) Then Return i
                Next
            Else
                For i As Integer = Math.Max(start, rangeStart) To rangeEnd - length
                    If match(i) Then Return i
                Next
            End If
            Return -1
        End Function
#End Region

#Region "Cursor and selection"
        Public Sub SetTerCursorPos(Optional ByVal line As Integer = -1, Optional ByVal col As Integer = 0, Optional ByVal repaint As Boolean = True)
            Dim position As Integer = If(line < 0, _current.Text.Length - 1, RC(_current, line, col))
            SetSel(_current, position, position)
        End Sub
        ''' <summary>
        ''' Line numbers here count paragraphs: a line runs to its line feed and is never wrapped
        ''' into screen lines, so a long paragraph is one line. The library numbers the lines of its
        ''' laid-out text. col is the offset from the paragraph's start.
        ''' </summary>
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
            If line < 0 OrElse line >= _current.Lines Then
                text = ""
                widths = New Integer() {}
                Return 0
            End If
            Dim lineStart As Integer = _current.Starts(line)
            Dim mark As Integer = _current.MarkAt(line)
            text = _current.Text.Substring(lineStart, mark - lineStart) & vbCr
            widths = New Integer(mark - lineStart) {}
            Return mark - lineStart + 1
        End Function
        Public Sub SelectTerText(ByVal line1 As Integer, ByVal col1 As Integer, ByVal line2 As Integer, ByVal col2 As Integer, Optional ByVal repaint As Boolean = True)
            SetSel(_current, RC(_current, line1, col1), RC(_current, line2, col2))
        End Sub
        Public Sub DeselectTerText(Optional ByVal repaint As Boolean = True)
            SetSel(_current, _current.Caret, _current.Caret)
        End Sub
        Public Sub TerSelectParaText(Optional ByVal repaint As Boolean = True)
            Dim line As Integer = _current.LineOf(_current.Caret)
            SetSel(_current, _current.Starts(line), _current.MarkAt(line))
        End Sub
        Public Sub TerGetSelection(ByRef line1 As Integer, ByRef col1 As Integer, ByRef line2 As Integer, ByRef col2 As Integer)
            TerAbsToRowCol(_current.Anchor, line1, col1)
            TerAbsToRowCol(_current.Caret, line2, col2)
        End Sub
        ''' <summary>Window position of (line, col): from the view when it is shown, else estimated.</summary>
        Public Sub TerTextPosToPix(ByVal kind As Integer, ByVal line As Integer, ByVal col As Integer, ByRef x As Integer, ByRef y As Integer)
            Dim position As Integer = RC(_current, line, col)
            If IsHandleCreated AndAlso Not _viewDirty AndAlso _current Is _body Then
                Dim location As Point = _textBox.GetPositionFromCharIndex(Math.Min(position, _textBox.TextLength))
                x = location.X
                y = location.Y
            Else
                x = (position - _current.LineStart(line)) * 7
                y = Math.Max(0, line) * 16
            End If
        End Sub
        ''' <summary>Finds, from (line, col) on, the next run within a line whose characters have all the style bits.</summary>
        Public Function TerLocateStyle(ByVal bits As Integer, ByRef line As Integer, ByRef col As Integer, ByRef length As Integer) As Boolean
            Dim doc As TDoc = _current
            Dim runStart As Integer = TerRowColToAbs(line, col)
            While runStart < doc.Text.Length AndAlso (doc.Text(runStart) = LF OrElse (_formats(doc.Formats(runStart)).Bits And bits) <> bits)
                runStart += 1
            End While
            If runStart >= doc.Text.Length Then Return False
            Dim runEnd As Integer = runStart
            While runEnd < doc.Text.Length AndAlso doc.Text(runEnd) <> LF AndAlso (_formats(doc.Formats(runEnd)).Bits And bits) = bits
                runEnd += 1
            End While
            TerAbsToRowCol(runStart, line, col)
            length = runEnd - runStart
            Return True
        End Function

        Public Sub GetTerFields(ByRef fields As tc.StrTerField)
            GetTerCursorPos(fields.CurLine, fields.CurCol)
            fields.TotalLines = _current.Lines
            fields.TotalPages = PageStarts().Count
            fields.LinkStyle = _linkStyle
            fields.LinkColor = _linkColor
            fields.LinkDblClick = _linkDblClick
        End Sub
        Public Sub SetTerFields(ByVal fields As tc.StrTerField)
            _linkStyle = fields.LinkStyle
            _linkColor = fields.LinkColor
            _linkDblClick = fields.LinkDblClick
        End Sub
#End Region

#Region "Character and paragraph formats, styles, lists"
        Public Sub SetTerFont(ByVal name As String, Optional ByVal repaint As Boolean = True)
            If String.IsNullOrEmpty(name) Then Return
            CharOp(Sub(format) format.Font = name)
        End Sub
        Public Sub SetTerPointSize(ByVal size As Single, Optional ByVal repaint As Boolean = True)
            If size > 0 Then CharOp(Sub(format) format.Size = size)
        End Sub
        ''' <summary>Style bits: 1 underline, 2 bold, 4 italic, 8 strikeout, &amp;H100 grey, 512 protected.</summary>
        Public Sub SetTerCharStyle(ByVal bits As Integer, Optional ByVal isOn As Boolean = True, Optional ByVal repaint As Boolean = True)
            CharOp(Sub(format) format.Bits = If(isOn, format.Bits Or bits, format.Bits And Not bits))
        End Sub
        Public Sub SetTerColor(ByVal textColor As Color, Optional ByVal repaint As Boolean = True)
            CharOp(Sub(format) format.Fore = textColor)
        End Sub
        Public Function TerGetEffectiveFont() As Integer
            Return InsFmt(_current)
        End Function
        Public Sub GetFontInfo(ByVal fontId As Integer, ByRef typeFace As String, ByRef size As Integer, ByRef style As Integer)
            Dim format As Fmt = _formats(Math.Max(0, Math.Min(fontId, _formats.Count - 1)))
            typeFace = format.Font
            size = CInt(format.Size)
            style = format.Bits And 15
        End Sub
        Public Sub TerGetTextColor(ByVal fontId As Integer, ByRef fore As Color, ByRef back As Color)
            Dim format As Fmt = _formats(Math.Max(0, Math.Min(fontId, _formats.Count - 1)))
            fore = If(format.Fore.IsEmpty, Color.Black, format.Fore)
            back = If(format.Back.IsEmpty, Color.White, format.Back)
        End Sub

        ''' <summary>Alignment flags: 1 centre, 2 right, 1024 left, 2048 justify.</summary>
        Public Sub SetTerParaFmt(ByVal flags As Integer, Optional ByVal isOn As Boolean = True, Optional ByVal repaint As Boolean = True)
            Dim align As Integer = If((flags And 1) <> 0, 1, If((flags And 2) <> 0, 2, If((flags And 2048) <> 0, 3, 0)))
            ParaOp(Sub(format) format.Align = If(isOn, align, 0))
        End Sub
        Public Sub ParaLeftIndent(ByVal increase As Boolean, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(format) format.LeftInd = Math.Max(0, format.LeftInd + If(increase, 360, -360)))
        End Sub
        Public Sub TerSetParaSpacing2(ByVal before As Integer, ByVal after As Integer, ByVal between As Integer, ByVal lineSpacing As Integer, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(format)
                       format.SpBefore = before
                       format.SpAfter = after
                       format.SpBetween = between
                       format.LineSp = lineSpacing
                   End Sub)
        End Sub
        Public Function TerGetParaInfo4(ByVal line As Integer, ByVal flag As Boolean, ByRef leftIndent As Integer, ByRef rightIndent As Integer, ByRef firstIndent As Integer,
                                        ByRef tabId As Integer, ByRef styleId As Integer, ByRef cellId As Integer, ByRef parentCellId As Integer,
                                        ByRef shading As Integer, ByRef spaceBefore As Integer, ByRef spaceAfter As Integer, ByRef spaceBetween As Integer,
                                        ByRef flags As Integer, ByRef frameId As Integer, ByRef backColor As Color, ByRef lineSpacing As Integer) As Boolean
            Dim format As Fmt = MarkFmt(_current, line)
            leftIndent = format.LeftInd
            rightIndent = format.RightInd
            firstIndent = format.FirstInd
            ' Tab, parent cell, shading and frame ids always read 0 here, and cellId is the
            ' model's table number. The library reports the paragraph's own values.
            tabId = 0
            styleId = format.Style
            cellId = format.Table
            parentCellId = 0
            shading = 0
            spaceBefore = format.SpBefore
            spaceAfter = format.SpAfter
            spaceBetween = format.SpBetween
            flags = {1024, 1, 2, 2048}(Math.Max(0, Math.Min(format.Align, 3)))
            frameId = 0
            backColor = If(format.Back.IsEmpty, Color.White, format.Back)
            lineSpacing = format.LineSp
            Return True
        End Function
        ''' <summary>The stand-in keeps no line layout: para gets the line, the other values 0.</summary>
        Public Sub TerGetLineInfo(ByVal line As Integer, ByRef para As Integer, ByRef info1 As Integer, ByRef info2 As Integer, ByRef info3 As Integer,
                                  ByRef info4 As Integer, ByRef info5 As Integer, ByRef info6 As Integer, ByRef info7 As Integer)
            para = line
            info1 = 0
            info2 = 0
            info3 = 0
            info4 = 0
            info5 = 0
            info6 = 0
            info7 = 0
        End Sub

        ''' <summary>
        ''' start, level and symbol are not kept here, while the library stores what is given.
        ''' Through TerGetBulletInfo, a bullet reads back as symbol 183 and a numbered paragraph as
        ''' start 1.
        ''' </summary>
        Public Sub TerSetBulletEx(ByVal isOn As Boolean, ByVal isBullet As Boolean, ByVal start As Integer, ByVal level As Integer, ByVal symbol As Integer, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(format)
                       format.Bullet = If(isOn, If(isBullet, 1, 2), 0)
                       If isOn Then format.List = 0
                   End Sub)
        End Sub
        Public Sub TerGetBulletInfo(ByVal kind As Integer, ByVal line As Integer, ByRef isBullet As Boolean, ByRef start As Integer, ByRef listId As Integer,
                                    ByRef symbol As Integer, ByRef attrib As Integer)
            Dim format As Fmt = MarkFmt(_current, line)
            isBullet = format.Bullet = 1
            start = If(format.Bullet = 2 OrElse format.List > 0, 1, 0)
            listId = format.List
            symbol = If(format.Bullet = 1, 183, 0)
            attrib = 0
        End Sub
        ''' <summary>A new list, or the list already made under that name: the paragraphs of all its overrides number on together.</summary>
        Public Function TerEditList(ByVal begin As Boolean, ByVal id As Integer, ByVal unusedFlag1 As Boolean, ByVal name As String, ByVal unusedFlag2 As Boolean, ByVal unusedValue As Integer) As Integer
            Dim existing As Integer = If(String.IsNullOrEmpty(name), -1, _listNames.IndexOf(name))
            If existing >= 0 Then Return existing + 1
            _lists.Add(New String(8) {})
            _listNames.Add(name)
            Return _lists.Count
        End Function
        ''' <summary>Level numbering template of a list, "~1~.~2~" giving "1.2".</summary>
        Public Sub TerEditListLevel(ByVal begin As Boolean, ByVal listId As Integer, ByVal level As Integer, ByVal start As Integer, ByVal unusedValue1 As Integer, ByVal numType As Integer,
                                    ByVal template As String, ByVal unusedValue2 As Integer, ByVal unusedValue3 As Integer)
            If listId > 0 AndAlso listId <= _lists.Count AndAlso level >= 0 AndAlso level <= 8 Then _lists(listId - 1)(level) = template
        End Sub
        Public Function TerEditListOr(ByVal begin As Boolean, ByVal id As Integer, ByVal unusedFlag1 As Boolean, ByVal listId As Integer, ByVal unusedFlag2 As Boolean, ByVal unusedValue As Integer) As Integer
            _listOverrides.Add(listId)
            Return _listOverrides.Count
        End Function
        Public Sub TerSetParaList(ByVal unusedFlag As Boolean, ByVal unusedValue As Integer, ByVal listOrId As Integer, ByVal level As Integer, Optional ByVal repaint As Boolean = True)
            ParaOp(Sub(format)
                       format.List = Math.Max(0, listOrId)
                       format.Level = level
                       format.Bullet = 0
                   End Sub)
        End Sub

        Public Function TerGetStyleId(ByVal name As String) As Integer
            Return _styles.FindIndex(Function(style) String.Equals(style.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Function TerGetStyleInfo(ByVal id As Integer, ByRef name As String, ByRef type As Integer) As Boolean
            If id < 0 OrElse id >= _styles.Count Then
                name = ""
                Return False
            End If
            name = _styles(id).Name
            ' Every style reads back as type 2 here, whatever type TerEditStyle was given, while
            ' the library reports each style's own type.
            type = 2
            Return True
        End Function
        ''' <summary>Begins (True) or ends editing a named style; between the two, the format calls change the style.
        ''' A new style starts from the format at the caret. Ending applies what changed to its paragraphs.</summary>
        Public Function TerEditStyle(ByVal begin As Boolean, ByVal name As String, Optional ByVal create As Boolean = True, Optional ByVal type As Integer = 2, Optional ByVal repaint As Boolean = True) As Integer
            Dim id As Integer = TerGetStyleId(name)
            If begin Then
                If id < 0 Then
                    If Not create Then Return -1
                    Dim format As Fmt = _formats(InsFmt(_current)).CharOnly()
                    format.TakePara(MarkFmt(_current, _current.LineOf(_current.Caret)))
                    _styles.Add(New TStyle With {.Name = name, .Format = format})
                    id = _styles.Count - 1
                End If
                _editStyle = id
                _editStyleBefore = _styles(id).Format.Clone()
            ElseIf _editStyle >= 0 Then
                Dim styleId As Integer = _editStyle
                Dim before As Fmt = _editStyleBefore
                Dim after As Fmt = _styles(styleId).Format
                _editStyle = -1
                For Each doc As TDoc In {_body, _header, _footer}
                    Dim ranges As New List(Of Integer())
                    For line As Integer = 0 To doc.Lines - 1
                        If MarkFmt(doc, line).Style = styleId Then ranges.Add({doc.Starts(line), doc.MarkAt(line) + 1})
                    Next
                    If ranges.Count > 0 Then ForRanges(doc, ranges, Sub(format, isMark)
                                                                        If after.Font <> before.Font Then format.Font = after.Font
                                                                        If after.Size <> before.Size Then format.Size = after.Size
                                                                        If after.Fore <> before.Fore Then format.Fore = after.Fore
                                                                        format.Bits = (format.Bits And Not (after.Bits Xor before.Bits)) Or (after.Bits And (after.Bits Xor before.Bits))
                                                                        If isMark Then format.TakePara(after)
                                                                    End Sub)
                Next
            End If
            Return id
        End Function
        ''' <summary>Gives the paragraphs of the selection or caret the style: its paragraph and character formats.</summary>
        Public Sub TerSelectParaStyle(ByVal id As Integer, Optional ByVal repaint As Boolean = True)
            If id < 0 OrElse id >= _styles.Count Then Return
            Dim styleFormat As Fmt = _styles(id).Format
            Dim doc As TDoc = _current
            Dim ranges As New List(Of Integer())
            For Each mark As Integer() In ParaMarks(doc)
                Dim line As Integer = doc.LineOf(mark(0))
                ranges.Add({doc.Starts(line), mark(1)})
            Next
            ForRanges(doc, ranges, Sub(format, isMark)
                                       format.TakeChar(styleFormat)
                                       If isMark Then
                                           format.TakePara(styleFormat)
                                           format.Style = id
                                       End If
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
        Private Sub Break(ByVal isSection As Boolean)
            Dim doc As TDoc = _current
            If doc.Caret <> doc.Starts(doc.LineOf(doc.Caret)) Then InsertTerText(vbLf)
            Dim line As Integer = doc.LineOf(doc.Caret)
            Dim sectionFormat As Fmt = MarkFmt(doc, SectionStart(doc, line))
            ForRanges(doc, {New Integer() {doc.MarkAt(line), doc.MarkAt(line) + 1}}, Sub(format, isMark)
                                                                                         If isSection Then
                                                                                             format.SectBreak = True
                                                                                             format.Landscape = sectionFormat.Landscape
                                                                                             format.MarL = sectionFormat.MarL
                                                                                             format.MarR = sectionFormat.MarR
                                                                                             format.MarT = sectionFormat.MarT
                                                                                             format.MarB = sectionFormat.MarB
                                                                                         Else
                                                                                             format.PageBreak = True
                                                                                         End If
                                                                                     End Sub)
        End Sub
        Private Function SectionStart(ByVal doc As TDoc, ByVal line As Integer) As Integer
            For candidate As Integer = Math.Min(line, doc.Lines - 1) To 1 Step -1
                If MarkFmt(doc, candidate).SectBreak Then Return candidate
            Next
            Return 0
        End Function
        Private Function SectionStarts() As List(Of Integer)
            Dim starts As New List(Of Integer) From {0}
            For line As Integer = 1 To _body.Lines - 1
                If MarkFmt(_body, line).SectBreak Then starts.Add(line)
            Next
            Return starts
        End Function
        Private Function SectionOf(ByVal line As Integer) As Integer
            Return SectionStarts().FindLastIndex(Function(start) start <= line)
        End Function
        ''' <summary>Pages as the breaks make them: the first lines of the pages. A page break on a page that so far
        ''' holds only empty paragraphs starts no new page.</summary>
        Private Function PageStarts() As List(Of Integer)
            ' Only explicit breaks make pages here: text that runs past a page's length starts no
            ' new page, while the library also paginates by laid-out length. Page counts, pages of
            ' lines and first lines of pages all come from this list.
            Dim starts As New List(Of Integer) From {0}
            Dim blank As Boolean = _body.MarkAt(0) = 0
            For line As Integer = 1 To _body.Lines - 1
                Dim format As Fmt = MarkFmt(_body, line)
                If format.SectBreak OrElse (format.PageBreak AndAlso Not blank) Then
                    starts.Add(line)
                    blank = True
                End If
                blank = blank AndAlso _body.MarkAt(line) = _body.Starts(line)
            Next
            Return starts
        End Function
        ''' <summary>Applies act to the first paragraph of the current section, of every section (-1), or of section sect.</summary>
        Private Sub SectOp(ByVal sect As Integer, ByVal act As Action(Of Fmt))
            Dim lines As List(Of Integer) = If(sect = -1, SectionStarts(), New List(Of Integer) From {
                If(sect >= 0, SectionStarts()(Math.Min(sect, SectionStarts().Count - 1)), SectionStart(_body, _body.LineOf(_body.Caret)))})
            ForRanges(_body, lines.Select(Function(line) New Integer() {_body.MarkAt(line), _body.MarkAt(line) + 1}), Sub(format, isMark) act(format))
        End Sub
        Public Sub TerSetSectOrient(Optional ByVal portrait As Boolean = True, Optional ByVal repaint As Boolean = True)
            SectOp(-2, Sub(format) format.Landscape = Not portrait)
        End Sub
        ''' <summary>Margins in twips for the current section (-2), every section (-1) or section sect; -1 keeps a margin.</summary>
        Public Sub TerSetMarginEx(ByVal sect As Integer, ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer, ByVal header As Integer, ByVal footer As Integer, Optional ByVal repaint As Boolean = True)
            ' The header and footer distances are ignored here, while the library sets them along
            ' with the margins.
            SectOp(sect, Sub(format)
                             If left >= 0 Then format.MarL = left
                             If right >= 0 Then format.MarR = right
                             If top >= 0 Then format.MarT = top
                             If bottom >= 0 Then format.MarB = bottom
                         End Sub)
        End Sub
        Public Function TerGetMarginEx(ByVal sect As Integer, ByRef left As Integer, ByRef right As Integer, ByRef top As Integer, ByRef bottom As Integer, ByRef header As Integer, ByRef footer As Integer) As Integer
            ' sect is ignored: the margins come from the section that holds the body's caret.
            ' Header and footer always read 720 twips, while the library reports the asked
            ' section's own values. The return value is the number of sections.
            Dim format As Fmt = MarkFmt(_body, SectionStart(_body, _body.LineOf(_body.Caret)))
            left = format.MarL
            right = format.MarR
            top = format.MarT
            bottom = format.MarB
            header = 720
            footer = 720
            Return SectionStarts().Count
        End Function
        Public Sub TerGetSectInfo(ByRef sect As Integer, ByRef leftMargin As Integer, ByRef defaultHeader As Boolean, ByRef topMargin As Integer)
            Dim line As Integer = _body.LineOf(_body.Caret)
            Dim format As Fmt = MarkFmt(_body, SectionStart(_body, line))
            sect = SectionOf(line)
            leftMargin = format.MarL
            defaultHeader = True
            topMargin = format.MarT
        End Sub
        Public Sub TerSetSectEx(ByVal sect As Integer, ByVal leftMargin As Integer, Optional ByVal flag As Object = 0, Optional ByVal unusedValue As Integer = 0)
            ' sect and flag are ignored here. Only the left margin of the section at the body's
            ' caret changes, and only for a value above 0.
            If leftMargin > 0 Then SectOp(-2, Sub(format) format.MarL = leftMargin)
        End Sub
        Public Sub TerGetPageCount(ByRef count As Integer, ByRef first As Integer)
            count = PageStarts().Count
            first = 0
        End Sub
        Public Function TerPageFromLine(ByVal line As Integer) As Integer
            Return PageStarts().FindLastIndex(Function(start) start <= line)
        End Function
        Public Function TerGetPageFirstLine(ByVal page As Integer) As Integer
            Dim starts As List(Of Integer) = PageStarts()
            Return starts(Math.Max(0, Math.Min(page, starts.Count - 1)))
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
            Dim landscape As Boolean = Not TerGetPageOrient(page)
            ' The width is one of two fixed values chosen by orientation alone, since no paper
            ' size is kept here. The library reports the page's own width.
            width = If(landscape, 15840, 12240)
            orient = If(landscape, 1, 0)
        End Sub
        Public Sub TerPosPage(ByVal page As Integer)
            _current = _body
            Dim position As Integer = _body.LineStart(TerGetPageFirstLine(page))
            SetSel(_body, position, position)
        End Sub
        ''' <summary>Moves editing into the header (isHeader) or footer, at its start (pos 0) or end; command 677 returns.</summary>
        Public Sub TerPosHdrFtr(ByVal sect As Integer, ByVal isHeader As Boolean, ByVal pos As Integer, Optional ByVal repaint As Boolean = True)
            ' One header and one footer serve the whole document here, so sect is ignored, while
            ' the library keeps them per section. TerGetSectInfo likewise always reports the
            ' default header.
            _current = If(isHeader, _header, _footer)
            Dim position As Integer = If(pos = 0, 0, _current.Text.Length - 1)
            SetSel(_current, position, position)
        End Sub
        Public Sub TerPosHdrFtrEx(ByVal sect As Integer, ByVal kind As Char, ByVal pos As Integer, Optional ByVal repaint As Boolean = True)
            TerPosHdrFtr(sect, kind = ChrW(17), pos, repaint)
        End Sub
#End Region
    End Class
End Namespace
