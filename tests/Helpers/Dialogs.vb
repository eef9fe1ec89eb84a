Imports System.Reflection

''' <summary>
''' Answers the modal dialogs (forms, message boxes, file dialogs) that a job opens while the test
''' drives it on the UI thread: each answer in turn gets the next dialog shown and closes it. A
''' dialog with no answer left is cancelled. Every dialog seen is kept with its text.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly _answers As New Queue(Of Action(Of Form))
    Private ReadOnly _timer As New Timer With {.Interval = 50}
    Private ReadOnly _handled As New HashSet(Of Form)
    ''' <summary>Title and message of each dialog answered, in order.</summary>
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ByVal ParamArray answers() As Action(Of Form))
        For Each a As Action(Of Form) In answers
            _answers.Enqueue(a)
        Next
        ' A dialog already open (the one whose answer made this one) is not this one's to answer.
        _handled.UnionWith(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal))
        AddHandler _timer.Tick, AddressOf OnTick
        _timer.Start()
    End Sub

    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
        _handled.RemoveWhere(Function(x) Not x.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso Not _handled.Contains(f) Then
                _handled.Add(f)
                Seen.Add(f.Text & ": " & MessageOf(f))
                If _answers.Count > 0 Then
                    Try
                        _answers.Dequeue()(f)
                    Catch ex As Exception
                        Seen.Add("the answer failed: " & ex.ToString())
                        f.DialogResult = DialogResult.Cancel
                    End Try
                Else
                    f.DialogResult = DialogResult.Cancel
                End If
                Return
            End If
        Next
    End Sub

    ''' <summary>A message box's text, or else the dialog's title.</summary>
    Public Shared Function MessageOf(ByVal f As Form) As String
        Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fi Is Nothing Then Return f.Text
        Return CStr(fi.GetValue(f))
    End Function

    ''' <summary>An answer that closes the dialog with the given result (Yes, No, OK...).</summary>
    Public Shared Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>An answer to an open or save file dialog: types the path and confirms it.</summary>
    Public Shared Function PickFile(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   Find(Of ComboBox)(f, Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   Find(Of Button)(f, Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>An answer that runs some steps on the dialog's controls, then clicks the button with that text.</summary>
    Public Shared Function Fill(ByVal steps As Action(Of Form), ByVal button As String) As Action(Of Form)
        Return Sub(f)
                   steps(f)
                   Click(f, button)
               End Sub
    End Function

    ''' <summary>Clicks the first button, at any depth, whose text (less its "&amp;") is the given one.</summary>
    Public Shared Sub Click(ByVal parent As Control, ByVal text As String)
        Dim b As Button = Find(Of Button)(parent, Function(x) x.Text.Replace("&", "") = text)
        If b Is Nothing Then Throw New AssertionException("no button """ & text & """ on " & parent.Text)
        b.PerformClick()
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal match As Func(Of T, Boolean)) As T
        For Each c As Control In parent.Controls
            Dim x As T = TryCast(c, T)
            If x IsNot Nothing AndAlso match(x) Then Return x
            Dim deeper As T = Find(Of T)(c, match)
            If deeper IsNot Nothing Then Return deeper
        Next
        Return Nothing
    End Function

    ''' <summary>Stops answering.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub

    ''' <summary>Lets the dialogs' timer and the UI run for a while.</summary>
    Public Shared Sub Pump(ByVal milliseconds As Integer)
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While clock.ElapsedMilliseconds < milliseconds
    End Sub
End Class
