Imports System.IO

''' <summary>
''' Writes a temporary HTML page that embeds a PDF at full size and returns the page's path.
''' </summary>
Public Class Pdf

#Region "Methods"

    ''' <summary>
    ''' Each call creates a new file in the temp folder under a GUID name, so repeated calls get
    ''' separate files, and nothing here deletes them. The PDF path is written into the EMBED
    ''' tag unchanged, and String.Empty is returned after an error message.
    ''' </summary>
    Public Shared Function GetPDFViewerHTMPath(ByVal pdfPath As String) As String
        Try
            Dim fileName As String
            Dim filePath As String
            Dim sw As StreamWriter
            fileName = Guid.NewGuid.ToString
            filePath = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName & ".htm"
            sw = New StreamWriter(filePath)
            sw.WriteLine("<html>")
            sw.WriteLine("<head></head>")
            sw.WriteLine("<body bottommargin=0 leftmargin=0 rightmargin=0 topmargin=0>")
            sw.WriteLine("<EMBED SRC=" & Chr(34) & pdfPath & Chr(34) & " WIDTH=" & Chr(34) & "100%" & Chr(34) & " HEIGHT=" & Chr(34) & "100%" & Chr(34) & "></EMBED>")
            sw.WriteLine("</body>")
            sw.WriteLine("</html>")
            sw.Flush()
            sw.Close()
            Return filePath
        Catch ex As Exception
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return String.Empty
        End Try
    End Function

#End Region

End Class
