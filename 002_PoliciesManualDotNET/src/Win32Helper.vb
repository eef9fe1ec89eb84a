Imports System.Runtime.InteropServices

Public NotInheritable Class Win32Helper

	<DllImport("user32.dll", SetLastError:=True, CallingConvention:=CallingConvention.StdCall, CharSet:=CharSet.Unicode)> _
	Public Shared Function SetForegroundWindow(ByVal handle As IntPtr) As Boolean
	End Function

	<DllImport("user32.dll", SetLastError:=True, CallingConvention:=CallingConvention.StdCall, CharSet:=CharSet.Unicode)> _
	Public Shared Function ShowWindow(ByVal handle As IntPtr, ByVal nCmd As Integer) As Boolean
	End Function

	''Gets the process that is currently running that is NOT THIS PROCESS
	Public Shared Function GetRunningInstance(ByVal processName As String) As Process
		' GetProcessesByName matches the process name without the ".exe" extension, so the list
		' includes this running process as well as any other copies.
		Dim allRunningInstances() As Process = Process.GetProcessesByName(processName)
		Dim proc As Process
		For Each proc In allRunningInstances
			' Returns the first copy whose Id differs from this one; with several other copies,
			' the one returned depends on the array's order.
			If proc.Id <> Process.GetCurrentProcess.Id Then
				Return proc
			End If
		Next
		' Nothing means no other copy was found, so callers must check for it before using the
		' result.
		Return Nothing
	End Function

End Class
