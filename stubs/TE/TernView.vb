' Stand-in for the SubSystems.TE Tern control: its on-screen side. The hosted RichTextBox is redrawn from the
' model a moment after changes; the user's typing is taken back into the model; keys, mouse, drag and drop and
' the editing commands (TerCommand numbers) raise the control's events as the program expects.
Namespace SubSystems.TE
    Partial Public Class Tern
        Private Sub Kick()
            If Not _timer.Enabled Then _timer.Start()
        End Sub
        Private Sub _timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
            _timer.Stop()
            _undoArmed = True
            If IsHandleCreated Then SyncView()
        End Sub
        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            _viewDirty = True
            Kick()
        End Sub
        Private Sub SyncView()
            If _viewDirty Then
                Render()
            ElseIf _selDirty Then
                ShowSel()
            End If
        End Sub
        ''' <summary>Redraws the view from the body; the view's text always equals the body's (less its last mark, and
        ''' with a ¶ before each paragraph end while the marks are shown).</summary>
        Private Sub Render()
            Dim doc As TDoc = _body
            Dim viewText As String = doc.Text.Substring(0, doc.Text.Length - 1)
            Dim startTicks As Integer = Environment.TickCount
            If _marks Then viewText = viewText.Replace(vbLf, ChrW(182) & vbLf)
            _rendering = True
            Try
                Try
                    _textBox.Rtf = WriteRtf(doc, 0, doc.Text.Length - 1, False, True)
                Catch
                End Try
                If _textBox.Text <> viewText Then _textBox.Text = viewText
                TerSetZoom(_zoom)
                _viewDirty = False
                ShowSel()
                _textBox.ScrollToCaret()
            Finally
                _rendering = False
            End Try
            _timer.Interval = Math.Max(100, Math.Min(3000, 2 * (Environment.TickCount - startTicks)))
            RaiseEvent UpdateToolbar(Me)
        End Sub
        Private Sub ShowSel()
            Dim wasRendering As Boolean = _rendering
            _rendering = True
            Dim selStart As Integer = Math.Min(ViewPos(_body.SelStart), _textBox.TextLength)
            Dim selEnd As Integer = Math.Min(ViewPos(_body.SelEnd), _textBox.TextLength)
            _textBox.Select(selStart, selEnd - selStart)
            _selDirty = False
            _rendering = wasRendering
        End Sub

        ''' <summary>Takes what the user changed in the view into the body: the span between the common start and end.</summary>
        Private Sub _textBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _textBox.TextChanged
            If _rendering OrElse _viewDirty Then Return
            Dim doc As TDoc = _body
            Dim viewText As String = If(_marks, _textBox.Text.Replace(ChrW(182), ""), _textBox.Text)
            Dim bodyLength As Integer = doc.Text.Length - 1
            Dim prefix As Integer = 0
            Dim suffix As Integer = 0
            Dim limit As Integer = Math.Min(viewText.Length, bodyLength)
            While prefix < limit AndAlso viewText(prefix) = doc.Text(prefix)
                prefix += 1
            End While
            While suffix < limit - prefix AndAlso viewText(viewText.Length - 1 - suffix) = doc.Text(bodyLength - 1 - suffix)
                suffix += 1
            End While
            Dim keep As Integer = _insertFormat
            doc.Anchor = prefix
            doc.Caret = prefix
            Delete(doc, prefix, bodyLength - suffix - prefix)
            _insertFormat = keep
            InsertPlain(doc, prefix, viewText.Substring(prefix, viewText.Length - suffix - prefix))
            _viewDirty = _marks OrElse doc.Text.Length - 1 <> viewText.Length ' the view held characters the model drops (CR, NUL) or lacks marks: redraw it
            If Not _viewDirty Then TakeSel()
            RaiseEvent UpdateToolbar(Me)
        End Sub
        ''' <summary>A body position in the view, and a view position in the body, counting the shown ¶ marks.</summary>
        Private Function ViewPos(ByVal position As Integer) As Integer
            Return If(_marks, position + _body.Text.Substring(0, Math.Min(position, _body.Text.Length)).Count(Function(character) character = vbLf), position)
        End Function
        Private Function BodyPos(ByVal position As Integer) As Integer
            Return If(_marks, position - _textBox.Text.Substring(0, Math.Min(position, _textBox.TextLength)).Count(Function(character) character = ChrW(182)), position)
        End Function
        Private Sub _textBox_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _textBox.SelectionChanged, _textBox.MouseUp, _textBox.KeyUp
            If _rendering OrElse _viewDirty Then Return
            If TakeSel() Then RaiseEvent UpdateToolbar(Me)
        End Sub
        Private Function TakeSel() As Boolean
            Dim selStart As Integer = BodyPos(_textBox.SelectionStart)
            Dim selEnd As Integer = BodyPos(_textBox.SelectionStart + _textBox.SelectionLength)
            If selStart = _body.SelStart AndAlso selEnd = _body.SelEnd AndAlso _current Is _body Then Return False
            _current = _body
            _body.Anchor = Math.Min(selStart, _body.Text.Length - 1)
            _body.Caret = Math.Min(selEnd, _body.Text.Length - 1)
            _insertFormat = -1
            _columnSelection = Nothing
            _selDirty = False
            Return True
        End Function

        Private Sub _textBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _textBox.KeyDown
            OnKeyDown(e)
            If e.Handled OrElse e.SuppressKeyPress Then
                e.SuppressKeyPress = True
                Return
            End If
            If _viewDirty Then Render()
            _undoArmed = True
            Dim id As Integer = 0
            If e.Control AndAlso Not e.Alt Then
                id = If(e.KeyCode = Keys.C OrElse e.KeyCode = Keys.Insert, 629, If(e.KeyCode = Keys.X, 628, If(e.KeyCode = Keys.V, 630,
                     If(e.KeyCode = Keys.Z, 638, If(e.KeyCode = Keys.Y, 747, If(e.KeyCode = Keys.A, 625, 0))))))
                If id <> 0 Then
                    e.SuppressKeyPress = True
                    e.Handled = True
                    If id = 629 OrElse id = 625 OrElse Not (_textBox.ReadOnly OrElse ((id = 628 OrElse id = 630) AndAlso Protects(0))) Then TerCommand(id)
                    Return
                End If
            End If
            id = If(e.KeyCode = Keys.Enter, 763, If(e.KeyCode = Keys.Delete, 606, If(e.KeyCode = Keys.Back, 607, 0)))
            If id = 0 Then Return
            _ignore = False
            RaiseEvent Preprocess(Me, 1, id)
            If _ignore OrElse (Not _textBox.ReadOnly AndAlso Protects(If(id = 606, 1, If(id = 607, -1, 0)))) Then
                _ignore = False
                e.SuppressKeyPress = True
                e.Handled = True
                Return
            End If
            RaiseEvent Action(Me, 1, id)
        End Sub
        Private Sub _textBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _textBox.KeyPress
            OnKeyPress(e)
            If Not e.Handled AndAlso e.KeyChar >= " "c AndAlso Not _textBox.ReadOnly AndAlso Protects(0) Then e.Handled = True
        End Sub
        ''' <summary>True (with the program's message 32) when the user's edit would touch protected text:
        ''' kind 0 types at the caret or over the selection, 1 deletes forward, -1 backward.</summary>
        Private Function Protects(ByVal kind As Integer) As Boolean
            Dim doc As TDoc = _body
            Dim rangeStart As Integer = doc.SelStart
            Dim rangeEnd As Integer = doc.SelEnd
            Dim hit As Boolean = False
            Dim isProtected As Func(Of Integer, Boolean) = Function(position As Integer) position >= 0 AndAlso position < doc.Text.Length AndAlso (_formats(doc.Formats(position)).Bits And 512) <> 0
            If rangeStart = rangeEnd AndAlso kind = 0 Then
                hit = isProtected(rangeStart) AndAlso (rangeStart = 0 OrElse isProtected(rangeStart - 1))
            Else
                If rangeStart = rangeEnd AndAlso kind = 1 Then rangeEnd = rangeStart + 1
                If rangeStart = rangeEnd AndAlso kind = -1 Then rangeStart = rangeEnd - 1
                For i As Integer = rangeStart To rangeEnd - 1
                    If isProtected(i) Then
                        hit = True
                        Exit For
                    End If
                Next
            End If
            If hit AndAlso _messages.ContainsKey(32) Then MessageBox.Show(_messages(32), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return hit
        End Function

        Private Sub _textBox_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _textBox.MouseDown
            _undoArmed = True
            OnMouseDown(e)
        End Sub
        Private Sub _textBox_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _textBox.MouseClick
            If Not _viewDirty Then TakeSel()
            OnMouseClick(e)
            If e.Button = MouseButtons.Left AndAlso Not _linkDblClick Then FollowLink()
        End Sub
        Private Sub _textBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles _textBox.DoubleClick
            If Not _viewDirty Then TakeSel()
            OnDoubleClick(e)
            If _linkDblClick Then FollowLink()
        End Sub
        ''' <summary>Raises Hypertext for the link at the selection or caret.</summary>
        Private Sub FollowLink()
            Dim doc As TDoc = _body
            Dim runStart, runEnd As Integer
            Dim caret As Integer = doc.Caret
            doc.Caret = doc.SelStart
            Dim code As String = RunAt(doc, Function(format) format.Link, runStart, runEnd)
            doc.Caret = caret
            If code Is Nothing Then Return
            Dim link As New tc.StrHyperlink With {.code = code}
            RaiseEvent Hypertext(Me, link)
        End Sub

        Private Sub _textBox_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles _textBox.DragEnter, _textBox.DragOver
            Dim effects As DragDropEffects = DragDropEffects.None
            If Not _textBox.ReadOnly AndAlso e.Data.GetDataPresent(DataFormats.Text) Then
                effects = e.AllowedEffect And (DragDropEffects.Copy Or DragDropEffects.Move)
                RaiseEvent TextDrag(Me, effects)
            End If
            e.Effect = effects
        End Sub
        Private Sub _textBox_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles _textBox.DragDrop
            If e.Effect = DragDropEffects.None Then Return
            If _viewDirty Then Render()
            Dim position As Integer = _textBox.GetCharIndexFromPosition(_textBox.PointToClient(New Point(e.X, e.Y)))
            _current = _body
            SetSel(_body, position, position)
            InsertTerText(CStr(e.Data.GetData(DataFormats.Text)))
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            _textBox.Focus()
        End Sub
        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return MyBase.Focused OrElse _textBox.Focused
            End Get
        End Property
        Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
            MyBase.OnBackColorChanged(e)
            _textBox.BackColor = BackColor
        End Sub
        Protected Overrides Sub OnCursorChanged(ByVal e As EventArgs)
            MyBase.OnCursorChanged(e)
            _textBox.Cursor = Cursor
        End Sub
        Protected Overrides Sub OnContextMenuStripChanged(ByVal e As EventArgs)
            MyBase.OnContextMenuStripChanged(e)
            _textBox.ContextMenuStrip = ContextMenuStrip
        End Sub

#Region "Commands"
        ''' <summary>Runs an editor command: Preprocess may cancel it with TerIgnoreCommand, Action follows it.</summary>
        Public Sub TerCommand(ByVal id As Integer)
            _ignore = False
            RaiseEvent Preprocess(Me, 1, id)
            If _ignore Then
                _ignore = False
                Return
            End If
            Dim doc As TDoc = _current
            _undoArmed = _undoArmed OrElse id = 606 OrElse id = 607 OrElse id = 628 OrElse id = 630 OrElse id = 763
            ' Only the ids in these cases change anything in this stub. Any other id still raises
            ' Preprocess and Action but edits nothing, unlike the TE control, whose TerCommand
            ' carries out its whole set of editing commands.
            Select Case id
                Case 606, 607 ' delete, backspace
                    If doc.SelStart < doc.SelEnd Then
                        Delete(doc, doc.SelStart, doc.SelEnd - doc.SelStart)
                    ElseIf id = 606 Then
                        Delete(doc, doc.Caret, 1)
                    ElseIf doc.Caret > 0 Then
                        Delete(doc, doc.Caret - 1, 1)
                    End If
                    SetSel(doc, doc.Caret, doc.Caret)
                Case 763 ' new paragraph
                    If doc.SelStart < doc.SelEnd Then Delete(doc, doc.SelStart, doc.SelEnd - doc.SelStart)
                    InsertTerText(vbLf)
                Case 625 ' select all
                    SetSel(doc, 0, doc.Text.Length - 1)
                Case 629
                    CopySel()
                Case 628
                    CopySel()
                    Delete(doc, doc.SelStart, doc.SelEnd - doc.SelStart)
                Case 630
                    Paste()
                Case 638, 747 ' undo, redo
                    Dim source As List(Of TDoc) = If(id = 638, _undo, _redo)
                    Dim target As List(Of TDoc) = If(id = 638, _redo, _undo)
                    If source.Count > 0 Then
                        target.Add(_body.Snapshot())
                        _body = source(source.Count - 1)
                        source.RemoveAt(source.Count - 1)
                        _current = _body
                        Changed(_body)
                        SetSel(_body, _body.Anchor, _body.Caret)
                    End If
                Case 643
                    TerPrint(True)
                Case 717
                    TogglePreview()
                Case 677 ' leave the header or footer
                    _current = _body
                Case 719 ' page number field
                    InsertSpecial("#", Sub(format) format.Field = "PAGE")
                Case 692 ' show or hide the paragraph marks
                    _marks = Not _marks
                    _viewDirty = True
                    Kick()
            End Select
            RaiseEvent Action(Me, 1, id)
        End Sub

        Private Sub CopySel()
            Dim doc As TDoc = _current
            If doc.SelStart >= doc.SelEnd Then Return
            Try
                Dim clipboardData As New DataObject
                clipboardData.SetData(DataFormats.Rtf, TerGetRtfSel())
                clipboardData.SetData(DataFormats.UnicodeText, TerGetTextSel())
                clipboardData.SetData(DataFormats.Text, TerGetTextSel())
                Clipboard.SetDataObject(clipboardData, True)
            Catch
            End Try
        End Sub
        Private Sub Paste()
            Dim doc As TDoc = _current
            Try
                Dim rtf As String = If(Clipboard.ContainsData(DataFormats.Rtf), TryCast(Clipboard.GetData(DataFormats.Rtf), String), Nothing)
                Dim text As String = If(rtf Is Nothing AndAlso Clipboard.ContainsText(), Clipboard.GetText(), Nothing)
                Dim picture As Image = If(rtf Is Nothing AndAlso text Is Nothing AndAlso Clipboard.ContainsImage(), Clipboard.GetImage(), Nothing)
                If rtf Is Nothing AndAlso text Is Nothing AndAlso picture Is Nothing Then Return
                If doc.SelStart < doc.SelEnd Then Delete(doc, doc.SelStart, doc.SelEnd - doc.SelStart)
                If rtf IsNot Nothing Then
                    InsertRtf(doc, doc.Caret, rtf, False)
                ElseIf text IsNot Nothing Then
                    InsertTerText(text)
                Else
                    InsertPicture(picture)
                End If
            Catch
            End Try
        End Sub
#End Region
    End Class
End Namespace
