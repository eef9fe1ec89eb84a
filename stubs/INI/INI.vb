' Stand-in for kernel32's GetPrivateProfileStringW and WritePrivateProfileStringW, which INIAccess
' declared: the same calls working on INI text files ([Section] lines and Key=Value lines, names
' matched in any case). The returned string comes back ByRef, where kernel32 wrote into the
' caller's buffer.
Imports System.IO

Module PrivateProfile

    ''' <summary>
    ''' Copies into lpReturnedString the value of the key, lpDefault when the key is missing, the
    ''' key names of the section when lpKeyName is Nothing, or the section names when
    ''' lpApplicationName is Nothing; each name is followed by a null character. At most nSize - 1
    ''' characters are copied, and their count is returned.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim lines As List(Of String) = ReadProfile(lpFileName)
        Dim result As String = String.Empty
        If lpApplicationName Is Nothing Then
            For Each line As String In lines
                If IsSection(line) Then result &= SectionName(line) & vbNullChar
            Next
        Else
            Dim start As Integer = FindSection(lines, lpApplicationName)
            If lpKeyName Is Nothing Then
                If start >= 0 Then
                    For i As Integer = start + 1 To SectionEnd(lines, start) - 1
                        If lines(i).Contains("=") Then result &= KeyName(lines(i)) & vbNullChar
                    Next
                End If
            Else
                Dim index As Integer = FindKey(lines, start, lpKeyName)
                If index >= 0 Then
                    result = lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
                ElseIf lpDefault IsNot Nothing Then
                    result = lpDefault
                End If
            End If
        End If
        If result.Length > nSize - 1 Then result = result.Substring(0, Math.Max(nSize - 1, 0))
        lpReturnedString = result
        Return result.Length
    End Function

    ''' <summary>
    ''' Sets the key, adding the section and key when missing; a Nothing lpString deletes the
    ''' key and a Nothing lpKeyName the whole section. Returns 0 when the file cannot be written.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        If lpApplicationName Is Nothing Then Return 0
        Dim lines As List(Of String) = ReadProfile(lpFileName)
        Dim start As Integer = FindSection(lines, lpApplicationName)
        If lpKeyName Is Nothing Then
            If start >= 0 Then lines.RemoveRange(start, SectionEnd(lines, start) - start)
        ElseIf lpString Is Nothing Then
            Dim index As Integer = FindKey(lines, start, lpKeyName)
            If index >= 0 Then lines.RemoveAt(index)
        Else
            If start < 0 Then
                lines.Add("[" & lpApplicationName & "]")
                start = lines.Count - 1
            End If
            Dim index As Integer = FindKey(lines, start, lpKeyName)
            If index >= 0 Then
                lines(index) = KeyName(lines(index)) & "=" & lpString
            Else
                index = SectionEnd(lines, start)
                While index > start + 1 AndAlso lines(index - 1).Trim().Length = 0
                    index -= 1
                End While
                lines.Insert(index, lpKeyName & "=" & lpString)
            End If
        End If
        Try
            File.WriteAllLines(lpFileName, lines)
            Return 1
        Catch ex As IOException
            Return 0
        Catch ex As UnauthorizedAccessException
            Return 0
        End Try
    End Function

    Private Function ReadProfile(ByVal fileName As String) As List(Of String)
        If File.Exists(fileName) Then Return New List(Of String)(File.ReadAllLines(fileName))
        Return New List(Of String)
    End Function

    Private Function IsSection(ByVal line As String) As Boolean
        Return line.TrimStart().StartsWith("[")
    End Function

    Private Function SectionName(ByVal line As String) As String
        Dim name As String = line.Trim().Substring(1)
        If name.Contains("]") Then name = name.Substring(0, name.IndexOf("]"c))
        Return name.Trim()
    End Function

    Private Function KeyName(ByVal line As String) As String
        Return line.Substring(0, line.IndexOf("="c)).Trim()
    End Function

    Private Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
        Return lines.FindIndex(Function(line) IsSection(line) AndAlso String.Equals(SectionName(line), section, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' The index of the next section's line after start, or the line count.
    ''' </summary>
    Private Function SectionEnd(ByVal lines As List(Of String), ByVal start As Integer) As Integer
        Dim index As Integer = lines.FindIndex(start + 1, Function(line) IsSection(line))
        If index < 0 Then Return lines.Count
        Return index
    End Function

    Private Function FindKey(ByVal lines As List(Of String), ByVal start As Integer, ByVal key As String) As Integer
        If start < 0 Then Return -1
        For i As Integer = start + 1 To SectionEnd(lines, start) - 1
            If lines(i).Contains("=") AndAlso String.Equals(KeyName(lines(i)), key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

End Module
