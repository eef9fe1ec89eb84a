Module Module1
    ''' <summary>
    ''' WithEvents is required so the Handles clause on _timer1_Tick can attach to this timer.
    ''' </summary>
    Private WithEvents _timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Written only by _timer1_Tick and polled by the wait loop in Main, so Main cannot leave the
    ''' loop before the first tick.
    ''' </summary>
    Private _exitFlag As Boolean = False

    Sub Main(ByVal args() As String)
        Dim _strFile As String = String.Empty

        Try
            Dim _psi As System.Diagnostics.ProcessStartInfo
            Dim _parameters As String = String.Empty
            ' The last argument becomes the program to relaunch, and all earlier ones are joined
            ' by single spaces for the updater. For example, a, b, Main.exe gives "a b" and
            ' Main.exe.
            For _ctr As Integer = 0 To args.GetLength(0) - 1
                If _ctr = args.GetLength(0) - 1 Then
                    _strFile = args.GetValue(_ctr).ToString
                    _strFile = _strFile.Trim
                Else
                    If String.IsNullOrEmpty(_parameters) Then
                        _parameters = args.GetValue(_ctr).ToString
                    Else
                        _parameters = _parameters + " " + args.GetValue(_ctr).ToString
                    End If
                End If
            Next
            _psi = New System.Diagnostics.ProcessStartInfo( _
              System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "ClientUpdater.exe"), _parameters)
            System.Diagnostics.Process.Start(_psi)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Failed to start BRADANOR ClientUpdater!", My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            End
        End Try

        ' A Windows Forms timer ticks only while messages are pumped on this thread, which the
        ' DoEvents loop below does.
        _timer1 = New System.Windows.Forms.Timer
        _timer1.Interval = 500
        _timer1.Enabled = True

        While Not _exitFlag
            System.Windows.Forms.Application.DoEvents()
        End While

        Try
            ' The check ignores case. With no arguments _strFile stays empty, so nothing is
            ' relaunched.
            If _strFile.ToUpper.EndsWith(".EXE") Then
                System.Diagnostics.Process.Start(System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, _strFile))
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Failed to restart the main program!", My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub _timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _timer1.Tick
        ' Matches any running process named ClientUpdater, without its extension, so the wait
        ' lasts until every such instance has exited.
        Dim _processes() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("ClientUpdater")
        If _processes.Length = 0 Then
            _exitFlag = True
        Else
            _exitFlag = False
        End If
    End Sub
End Module
