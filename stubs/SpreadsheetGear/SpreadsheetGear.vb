' Stand-in for the SpreadsheetGear spreadsheet library, with only what 003's Form2 calls:
' Factory.GetWorkbook reads a CSV file into a workbook of one worksheet whose cells can be read
' and written, and WorkbookView is a control that shows the active worksheet's cells.
Namespace SpreadsheetGear

    Public Interface IRange
        Default ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As IRange
        Property Value() As Object
    End Interface

    Public Interface IWorksheetWindowInfo
        Property DisplayHeadings() As Boolean
        Property DisplayGridlines() As Boolean
        Property DisplayOutline() As Boolean
    End Interface

    Public Interface IWorksheet
        ReadOnly Property Cells() As IRange
        ReadOnly Property WindowInfo() As IWorksheetWindowInfo
        Property ProtectContents() As Boolean
    End Interface

    Public Interface IWorkbook
        ReadOnly Property ActiveWorksheet() As IWorksheet
    End Interface

    Public NotInheritable Class Factory
        ''' <summary>Reads a CSV file (comma separated, double quotes around fields that need them).</summary>
        Public Shared Function GetWorkbook(ByVal fileName As String) As IWorkbook
            Dim book As New Workbook
            Dim row As Integer = 0
            ' Every file is read as CSV lines, whatever its extension, while the real GetWorkbook
            ' also opens Excel workbook files; each field is stored as a string, and an empty
            ' field leaves its cell empty.
            For Each line As String In IO.File.ReadAllLines(fileName)
                Dim col As Integer = 0
                For Each field As String In SplitCsvLine(line)
                    If field <> "" Then book.Sheet.Cells(row, col).Value = field
                    col += 1
                Next
                row += 1
            Next
            Return book
        End Function

        Private Shared Function SplitCsvLine(ByVal line As String) As List(Of String)
            Dim fields As New List(Of String)
            Dim cur As New Text.StringBuilder
            Dim quoted As Boolean = False
            Dim i As Integer = 0
            While i < line.Length
                Dim c As Char = line(i)
                If quoted Then
                    If c = """"c AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                        cur.Append(c) : i += 1
                    ElseIf c = """"c Then
                        quoted = False
                    Else
                        cur.Append(c)
                    End If
                ElseIf c = """"c Then
                    quoted = True
                ElseIf c = ","c Then
                    fields.Add(cur.ToString()) : cur.Length = 0
                Else
                    cur.Append(c)
                End If
                i += 1
            End While
            fields.Add(cur.ToString())
            Return fields
        End Function
    End Class

    Friend Class Workbook
        Implements IWorkbook
        Friend ReadOnly Sheet As New Worksheet
        Public ReadOnly Property ActiveWorksheet() As IWorksheet Implements IWorkbook.ActiveWorksheet
            Get
                Return Sheet
            End Get
        End Property
    End Class

    Friend Class Worksheet
        Implements IWorksheet, IWorksheetWindowInfo
        ''' <summary>Cell values by (row, column), both zero-based.</summary>
        Friend ReadOnly Values As New Dictionary(Of Long, Object)
        Friend RowCount As Integer
        Friend ColumnCount As Integer
        Public Property ProtectContents() As Boolean Implements IWorksheet.ProtectContents
        Public Property DisplayHeadings() As Boolean = True Implements IWorksheetWindowInfo.DisplayHeadings
        Public Property DisplayGridlines() As Boolean = True Implements IWorksheetWindowInfo.DisplayGridlines
        Public Property DisplayOutline() As Boolean = True Implements IWorksheetWindowInfo.DisplayOutline

        Public ReadOnly Property Cells() As IRange Implements IWorksheet.Cells
            Get
                Return New Range(Me, -1, -1)
            End Get
        End Property

        Public ReadOnly Property WindowInfo() As IWorksheetWindowInfo Implements IWorksheet.WindowInfo
            Get
                Return Me
            End Get
        End Property
    End Class

    Friend Class Range
        Implements IRange
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _row, _column As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer)
            _sheet = sheet : _row = row : _column = column
        End Sub

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As IRange Implements IRange.Item
            Get
                Return New Range(_sheet, Math.Max(_row, 0) + row, Math.Max(_column, 0) + column)
            End Get
        End Property

        ''' <summary>An empty cell's value is Nothing.</summary>
        Public Property Value() As Object Implements IRange.Value
            Get
                Dim v As Object = Nothing
                _sheet.Values.TryGetValue(CLng(_row) << 20 Or _column, v)
                Return v
            End Get
            Set(ByVal v As Object)
                _sheet.Values(CLng(_row) << 20 Or _column) = v
                _sheet.RowCount = Math.Max(_sheet.RowCount, _row + 1)
                _sheet.ColumnCount = Math.Max(_sheet.ColumnCount, _column + 1)
            End Set
        End Property
    End Class

    Namespace Windows.Forms
        ''' <summary>Shows the active worksheet's cells in a read-only grid.</summary>
        Public Class WorkbookView
            Inherits UserControl
            Private ReadOnly _grid As New DataGridView
            Private _book As IWorkbook = New Workbook
            ''' <summary>
            ''' These properties are only stored and have no effect in this stub, unlike the real
            ''' control; DisplayOutline is never read either.
            ''' </summary>
            Public Property AllowChartExplorer As Boolean
            Public Property AllowRangeExplorer As Boolean
            Public Property AllowShapeExplorer As Boolean
            Public Property AllowWorkbookDesigner As Boolean
            Public Property AllowWorkbookExplorer As Boolean
            Public Property WorkbookSetState As String

            Public Sub New()
                _grid.Dock = DockStyle.Fill
                ' The grid is always read-only and ProtectContents is never read, whereas the real
                ' view lets the user edit the cells of an unprotected worksheet.
                _grid.ReadOnly = True
                _grid.AllowUserToAddRows = False
                Controls.Add(_grid)
            End Sub

            Public Property ActiveWorkbook() As IWorkbook
                Get
                    Return _book
                End Get
                Set(ByVal value As IWorkbook)
                    _book = value
                    ShowSheet()
                End Set
            End Property

            Public ReadOnly Property ActiveWorksheet() As IWorksheet
                Get
                    Return _book.ActiveWorksheet
                End Get
            End Property

            Public Sub GetLock()
                Threading.Monitor.Enter(Me)
            End Sub

            Public Sub ReleaseLock()
                If Threading.Monitor.IsEntered(Me) Then Threading.Monitor.Exit(Me)
                ShowSheet()
            End Sub

            Public Overrides Sub Refresh()
                ShowSheet()
                MyBase.Refresh()
            End Sub

            Private Sub ShowSheet()
                Dim sheet As Worksheet = CType(_book.ActiveWorksheet, Worksheet)
                _grid.ColumnHeadersVisible = sheet.DisplayHeadings
                _grid.RowHeadersVisible = sheet.DisplayHeadings
                _grid.CellBorderStyle = If(sheet.DisplayGridlines, DataGridViewCellBorderStyle.Single, DataGridViewCellBorderStyle.None)
                _grid.ColumnCount = sheet.ColumnCount
                _grid.RowCount = sheet.RowCount
                For r As Integer = 0 To sheet.RowCount - 1
                    For c As Integer = 0 To sheet.ColumnCount - 1
                        _grid.Rows(r).Cells(c).Value = sheet.Cells(r, c).Value
                    Next
                Next
            End Sub
        End Class
    End Namespace
End Namespace
