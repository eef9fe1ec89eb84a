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
            Dim d = _body, txt = d.Text.Substring(0, d.Text.Length - 1), t0 = Environment.TickCount
            If _marks Then txt = txt.Replace(vbLf, ChrW(182) & vbLf)
            _rendering = True
            Try
                Try
                    _textBox.Rtf = WriteRtf(d, 0, d.Text.Length - 1, False, True)
                Catch
                End Try
                If _textBox.Text <> txt Then _textBox.Text = txt
                TerSetZoom(_zoom)
                _viewDirty = False
                ShowSel()
                _textBox.ScrollToCaret()
            Finally
                _rendering = False
            End Try
            _timer.Interval = Math.Max(100, Math.Min(3000, 2 * (Environment.TickCount - t0)))
            RaiseEvent UpdateToolbar(Me)
        End Sub
        Private Sub ShowSel()
            Dim was = _rendering
            _rendering = True
            Dim a = Math.Min(ViewPos(_body.SelStart), _textBox.TextLength), b = Math.Min(ViewPos(_body.SelEnd), _textBox.TextLength)
            _textBox.Select(a, b - a)
            _selDirty = False
            _rendering = was
        End Sub

        ''' <summary>Takes what the user changed in the view into the body: the span between the common start and end.</summary>
        Private Sub _textBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _textBox.TextChanged
            If _rendering OrElse _viewDirty Then Return
            Dim d = _body, v = If(_marks, _textBox.Text.Replace(ChrW(182), ""), _textBox.Text), m = d.Text.Length - 1, p = 0, s = 0
            Dim lim = Math.Min(v.Length, m)
            While p < lim AndAlso v(p) = d.Text(p)
                p += 1
            End While
            While s < lim - p AndAlso v(v.Length - 1 - s) = d.Text(m - 1 - s)
                s += 1
            End While
            Dim keep = _insertFormat
            d.Anchor = p : d.Caret = p
            Delete(d, p, m - s - p)
            _insertFormat = keep
            InsertPlain(d, p, v.Substring(p, v.Length - s - p))
            _viewDirty = _marks OrElse d.Text.Length - 1 <> v.Length ' the view held characters the model drops (CR, NUL) or lacks marks: redraw it
            If Not _viewDirty Then TakeSel()
            RaiseEvent UpdateToolbar(Me)
        End Sub
        ''' <summary>A body position in the view, and a view position in the body, counting the shown ¶ marks.</summary>
        Private Function ViewPos(ByVal i As Integer) As Integer
            Return If(_marks, i + _body.Text.Substring(0, Math.Min(i, _body.Text.Length)).Count(Function(c) c = vbLf), i)
        End Function
        Private Function BodyPos(ByVal i As Integer) As Integer
            Return If(_marks, i - _textBox.Text.Substring(0, Math.Min(i, _textBox.TextLength)).Count(Function(c) c = ChrW(182)), i)
        End Function
        Private Sub _textBox_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _textBox.SelectionChanged, _textBox.MouseUp, _textBox.KeyUp
            If _rendering OrElse _viewDirty Then Return
            If TakeSel() Then RaiseEvent UpdateToolbar(Me)
        End Sub
        Private Function TakeSel() As Boolean
            Dim a = BodyPos(_textBox.SelectionStart), b = BodyPos(_textBox.SelectionStart + _textBox.SelectionLength)
            If a = _body.SelStart AndAlso b = _body.SelEnd AndAlso _current Is _body Then Return False
            _current = _body
            _body.Anchor = Math.Min(a, _body.Text.Length - 1) : _body.Caret = Math.Min(b, _body.Text.Length - 1)
            _insertFormat = -1 : _columnSelection = Nothing : _selDirty = False
            Return True
        End Function

        Private Sub _textBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _textBox.KeyDown
            OnKeyDown(e)
            If e.Handled OrElse e.SuppressKeyPress Then e.SuppressKeyPress = True : Return
            If _viewDirty Then Render()
            _undoArmed = True
            Dim id = 0
            If e.Control AndAlso Not e.Alt Then
                id = If(e.KeyCode = Keys.C OrElse e.KeyCode = Keys.Insert, 629, If(e.KeyCode = Keys.X, 628, If(e.KeyCode = Keys.V, 630,
                     If(e.KeyCode = Keys.Z, 638, If(e.KeyCode = Keys.Y, 747, If(e.KeyCode = Keys.A, 625, 0))))))
                If id <> 0 Then
                    e.SuppressKeyPress = True : e.Handled = True
                    If id = 629 OrElse id = 625 OrElse Not (_textBox.ReadOnly OrElse ((id = 628 OrElse id = 630) AndAlso Protects(0))) Then TerCommand(id)
                    Return
                End If
            End If
            id = If(e.KeyCode = Keys.Enter, 763, If(e.KeyCode = Keys.Delete, 606, If(e.KeyCode = Keys.Back, 607, 0)))
            If id = 0 Then Return
            _ignore = False
            RaiseEvent Preprocess(Me, 1, id)
            If _ignore OrElse (Not _textBox.ReadOnly AndAlso Protects(If(id = 606, 1, If(id = 607, -1, 0)))) Then
                _ignore = False : e.SuppressKeyPress = True : e.Handled = True : Return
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
            Dim d = _body, a = d.SelStart, b = d.SelEnd, hit = False
            Dim prot = Function(i As Integer) i >= 0 AndAlso i < d.Text.Length AndAlso (_formats(d.Formats(i)).Bits And 512) <> 0
            If a = b AndAlso kind = 0 Then
                hit = prot(a) AndAlso (a = 0 OrElse prot(a - 1))
            Else
                If a = b AndAlso kind = 1 Then b = a + 1
                If a = b AndAlso kind = -1 Then a = b - 1
                For i = a To b - 1
                    If prot(i) Then hit = True : Exit For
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
            Dim d = _body, a, b As Integer, caret = d.Caret
            d.Caret = d.SelStart
            Dim code = RunAt(d, Function(f) f.Link, a, b)
            d.Caret = caret
            If code Is Nothing Then Return
            Dim link As New tc.StrHyperlink With {.code = code}
            RaiseEvent Hypertext(Me, link)
        End Sub

        Private Sub _textBox_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles _textBox.DragEnter, _textBox.DragOver
            Dim eff = DragDropEffects.None
            If Not _textBox.ReadOnly AndAlso e.Data.GetDataPresent(DataFormats.Text) Then
                eff = e.AllowedEffect And (DragDropEffects.Copy Or DragDropEffects.Move)
                RaiseEvent TextDrag(Me, eff)
            End If
            e.Effect = eff
        End Sub
        Private Sub _textBox_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles _textBox.DragDrop
            If e.Effect = DragDropEffects.None Then Return
            If _viewDirty Then Render()
            Dim p = _textBox.GetCharIndexFromPosition(_textBox.PointToClient(New Point(e.X, e.Y)))
            _current = _body
            SetSel(_body, p, p)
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
            If _ignore Then _ignore = False : Return
            Dim d = _current
            _undoArmed = _undoArmed OrElse id = 606 OrElse id = 607 OrElse id = 628 OrElse id = 630 OrElse id = 763
            Select Case id
                Case 606, 607 ' delete, backspace
                    If d.SelStart < d.SelEnd Then
                        Delete(d, d.SelStart, d.SelEnd - d.SelStart)
                    ElseIf id = 606 Then
                        Delete(d, d.Caret, 1)
                    ElseIf d.Caret > 0 Then
                        Delete(d, d.Caret - 1, 1)
                    End If
                    SetSel(d, d.Caret, d.Caret)
                Case 763 ' new paragraph
                    If d.SelStart < d.SelEnd Then Delete(d, d.SelStart, d.SelEnd - d.SelStart)
                    InsertTerText(vbLf)
                Case 625 : SetSel(d, 0, d.Text.Length - 1) ' select all
                Case 629 : CopySel()
                Case 628 : CopySel() : Delete(d, d.SelStart, d.SelEnd - d.SelStart)
                Case 630 : Paste()
                Case 638, 747 ' undo, redo
                    Dim from = If(id = 638, _undo, _redo), [to] = If(id = 638, _redo, _undo)
                    If from.Count > 0 Then
                        [to].Add(_body.Snapshot())
                        _body = from(from.Count - 1) : from.RemoveAt(from.Count - 1)
                        _current = _body : Changed(_body) : SetSel(_body, _body.Anchor, _body.Caret)
                    End If
                Case 643 : TerPrint(True)
                Case 717 : TogglePreview()
                Case 677 : _current = _body ' leave the header or footer
                Case 719 : InsertSpecial("#", Sub(f) f.Field = "PAGE") ' page number field
                Case 692 : _marks = Not _marks : _viewDirty = True : Kick() ' show or hide the paragraph marks
            End Select
            RaiseEvent Action(Me, 1, id)
        End Sub

        Private Sub CopySel()
            Dim d = _current
            If d.SelStart >= d.SelEnd Then Return
            Try
                Dim o As New DataObject
                o.SetData(DataFormats.Rtf, TerGetRtfSel())
                o.SetData(DataFormats.UnicodeText, TerGetTextSel())
                o.SetData(DataFormats.Text, TerGetTextSel())
                Clipboard.SetDataObject(o, True)
            Catch
            End Try
        End Sub
        Private Sub Paste()
            Dim d = _current
            Try
                Dim rtf = If(Clipboard.ContainsData(DataFormats.Rtf), TryCast(Clipboard.GetData(DataFormats.Rtf), String), Nothing)
                Dim txt = If(rtf Is Nothing AndAlso Clipboard.ContainsText(), Clipboard.GetText(), Nothing)
                Dim img = If(rtf Is Nothing AndAlso txt Is Nothing AndAlso Clipboard.ContainsImage(), Clipboard.GetImage(), Nothing)
                If rtf Is Nothing AndAlso txt Is Nothing AndAlso img Is Nothing Then Return
                If d.SelStart < d.SelEnd Then Delete(d, d.SelStart, d.SelEnd - d.SelStart)
                If rtf IsNot Nothing Then
                    InsertRtf(d, d.Caret, rtf, False)
                ElseIf txt IsNot Nothing Then
                    InsertTerText(txt)
                Else
                    InsertPicture(img)
                End If
            Catch
            End Try
        End Sub
#End Region
    End Class
End Namespace
