' Stand-in for the Microsoft Excel interop library (Excel is a host program and is not to be had).
' Workbooks live in memory and SaveAs writes them in a plain XML format of this stand-in's own, which
' Workbooks.Open reads back:
'   <workbook tabs="true" active="1">
'     <sheet name="..." visible="-1|0|2" gridlines="true" headings="true" protected="false">
'       <col c="2" width="20"/>
'       <cell r="1" c="2" t="s|n|b|d" font="Arial" size="9" italic="true" link="#'Sheet'!A1">value</cell>
'       <ole left="50" top="40" width="500" height="100" locked="true">RTF of the embedded Word document</ole>
'     </sheet>
'   </workbook>
' An embedded object opens (Verb) as a document of the Word stand-in; what is pasted into it stays in
' the workbook. The display members (gridlines, headings, tabs, protection) are only kept.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlOLEVerb
        xlVerbOpen = 2
    End Enum

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
        xlSheetVeryHidden = 2
    End Enum

    Public Class Application
        Public Property FileValidation As Global.Microsoft.Office.Core.MsoFileValidationMode
        Public Property DisplayAlerts As Boolean = True
        ''' <summary>The object selected last (an embedded object, whose ShapeRange the code reads).</summary>
        Public Property Selection As Object
        Public ReadOnly Property Workbooks As Workbooks
        Private _word As Global.Old.Word9.Interop.Application

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>The Word that opens the embedded documents, started on first use.</summary>
        Friend ReadOnly Property Word As Global.Old.Word9.Interop.Application
            Get
                If _word Is Nothing Then _word = New Global.Old.Word9.Interop.Application
                Return _word
            End Get
        End Property

        ''' <summary>
        ''' Quit here only forgets the open workbooks, without closing or saving them, unlike Excel,
        ''' where it ends the application itself.
        ''' </summary>
        Public Sub Quit()
            Workbooks.List.Clear()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Friend ReadOnly List As New List(Of Workbook)

        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub

        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing) As Workbook
            Dim book As New Global.Old.Excel9.Interop.Workbook
            book.App = _app
            Using stream As FileStream = File.OpenRead(Filename)
                book.Load(XDocument.Load(stream).Root)
            End Using
            List.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend App As Application
        Friend Active As Worksheet
        Friend Tabs As Boolean = True
        Public ReadOnly Property Worksheets As Sheets

        Public Sub New()
            Worksheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return App
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return Active
            End Get
        End Property

        ''' <summary>
        ''' Index is ignored in this stub, and each call gives a new window over the same workbook,
        ''' unlike Excel, where Windows(Index) picks one of the workbook's windows.
        ''' </summary>
        Public ReadOnly Property Windows(ByVal Index As Integer) As Window
            Get
                Return New Window(Me)
            End Get
        End Property

        Public Sub SaveAs(ByVal Filename As String)
            Dim bookXml As XElement = <workbook tabs=<%= Tabs %> active=<%= Worksheets.List.IndexOf(Active) + 1 %>>
                                          <%= From sheet In Worksheets.List Select sheet.ToXml() %>
                                      </workbook>
            Using stream As FileStream = File.Create(Filename)
                bookXml.Save(stream)
            End Using
        End Sub

        ''' <summary>
        ''' SaveChanges is ignored in this stub, and nothing is written, unlike Excel, which saves
        ''' the workbook first when SaveChanges is True.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            App.Workbooks.List.Remove(Me)
        End Sub

        Friend Sub Load(ByVal bookXml As XElement)
            Tabs = CBool(bookXml.Attribute("tabs"))
            For Each sheetXml As XElement In bookXml.<sheet>
                Dim sheet As Worksheet = NewSheet(sheetXml.@name)
                sheet.Visible = CInt(sheetXml.@visible)
                sheet.Gridlines = CBool(sheetXml.Attribute("gridlines"))
                sheet.Headings = CBool(sheetXml.Attribute("headings"))
                sheet.IsProtected = CBool(sheetXml.Attribute("protected"))
                For Each columnXml As XElement In sheetXml.<col>
                    sheet.Widths(CInt(columnXml.@c)) = CDbl(columnXml.Attribute("width"))
                Next
                For Each cellXml As XElement In sheetXml.<cell>
                    Dim cell As Font = sheet.Cells(CInt(cellXml.@r), CInt(cellXml.@c)).Cell()
                    Select Case cellXml.@t
                        Case "n"
                            cell.Value = CDbl(cellXml)
                        Case "b"
                            cell.Value = CBool(cellXml)
                        Case "d"
                            cell.Value = CDate(cellXml)
                        Case Else
                            cell.Value = cellXml.Value
                    End Select
                    cell.Name = cellXml.@font
                    If cellXml.@size IsNot Nothing Then cell.Size = CDbl(cellXml.Attribute("size"))
                    If cellXml.@italic IsNot Nothing Then cell.Italic = CBool(cellXml.Attribute("italic"))
                    cell.Link = cellXml.@link
                Next
                For Each oleXml As XElement In sheetXml.<ole>
                    sheet.OLEObjects.NewObject(oleXml.Value, CDbl(oleXml.Attribute("left")), CDbl(oleXml.Attribute("top")),
                                               CDbl(oleXml.Attribute("width")), CDbl(oleXml.Attribute("height"))).Locked = CBool(oleXml.Attribute("locked"))
                Next
                Worksheets.List.Add(sheet)
            Next
            Active = Worksheets.List(CInt(bookXml.@active) - 1)
        End Sub

        Friend Function NewSheet(ByVal name As String) As Worksheet
            Dim sheet As New Global.Old.Excel9.Interop.Worksheet
            sheet.Book = Me
            sheet.NameValue = name
            Return sheet
        End Function

        Friend Function NameTaken(ByVal name As String, Optional ByVal except As Worksheet = Nothing) As Boolean
            Return Worksheets.List.Exists(Function(sheet) sheet IsNot except AndAlso String.Compare(sheet.Name, name, True) = 0)
        End Function
    End Class

    Public Class Sheets
        Private ReadOnly _book As Workbook
        Friend ReadOnly List As New List(Of Worksheet)

        Friend Sub New(ByVal book As Workbook)
            _book = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>A sheet by its 1-based index or by its name, compared without regard to case.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    Dim found As Worksheet = List.Find(Function(sheet) String.Compare(sheet.Name, CStr(Index), True) = 0)
                    If found Is Nothing Then Throw New ArgumentException("There is no sheet named " & CStr(Index) & ".")
                    Return found
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Adds a new empty sheet before Before, after After, or else before the active sheet.</summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing) As Worksheet
            Dim number As Integer = List.Count + 1
            Do While _book.NameTaken("Sheet" & number)
                number += 1
            Loop
            Dim sheet As Worksheet = _book.NewSheet("Sheet" & number)
            Insert(sheet, Before, After)
            Return sheet
        End Function

        Friend Sub Insert(ByVal sheet As Worksheet, ByVal Before As Object, ByVal After As Object)
            Dim position As Integer
            If Before IsNot Nothing Then
                position = List.IndexOf(CType(Before, Worksheet))
            ElseIf After IsNot Nothing Then
                position = List.IndexOf(CType(After, Worksheet)) + 1
            Else
                position = Math.Max(List.IndexOf(_book.Active), 0)
            End If
            List.Insert(position, sheet)
            _book.Active = sheet
        End Sub
    End Class

    ''' <summary>The workbook's window: the gridline and heading switches act on the active sheet.</summary>
    Public Class Window
        Private ReadOnly _book As Workbook

        Friend Sub New(ByVal book As Workbook)
            _book = book
        End Sub

        Public Property DisplayGridlines As Boolean
            Get
                Return _book.Active.Gridlines
            End Get
            Set(ByVal value As Boolean)
                _book.Active.Gridlines = value
            End Set
        End Property

        Public Property DisplayHeadings As Boolean
            Get
                Return _book.Active.Headings
            End Get
            Set(ByVal value As Boolean)
                _book.Active.Headings = value
            End Set
        End Property

        Public Property DisplayWorkbookTabs As Boolean
            Get
                Return _book.Tabs
            End Get
            Set(ByVal value As Boolean)
                _book.Tabs = value
            End Set
        End Property
    End Class

    Public Class Worksheet
        Friend Book As Workbook
        Friend NameValue As String
        Friend Gridlines As Boolean = True
        Friend Headings As Boolean = True
        Friend IsProtected As Boolean
        Friend ReadOnly Widths As New Dictionary(Of Integer, Double)
        Friend ReadOnly CellMap As New Dictionary(Of String, Font)
        Public Property Visible As XlSheetVisibility = XlSheetVisibility.xlSheetVisible
        Public ReadOnly Property OLEObjects As OLEObjects
        Public ReadOnly Property Hyperlinks As New Hyperlinks

        Public Sub New()
            OLEObjects = New OLEObjects(Me)
        End Sub

        ''' <summary>Excel refuses a name that another sheet of the workbook has.</summary>
        Public Property Name As String
            Get
                Return NameValue
            End Get
            Set(ByVal value As String)
                ' This stub checks only for a duplicate name, unlike Excel, which also refuses
                ' names longer than 31 characters or holding : \ / ? * [ or ].
                If Book.NameTaken(value, Me) Then Throw New ArgumentException("Cannot rename a sheet to the same name as another sheet.")
                NameValue = value
            End Set
        End Property

        ''' <summary>All the cells, indexed from A1: Cells(row, column).</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Global.Old.Excel9.Interop.Range With {.Sheet = Me, .Row = 1, .Column = 1}
            End Get
        End Property

        Public ReadOnly Property Shapes As OLEObjects
            Get
                Return OLEObjects
            End Get
        End Property

        Public Sub [Select]()
            Book.Active = Me
        End Sub

        ''' <summary>
        ''' This stub lets the last sheet go and then leaves no active sheet, unlike Excel, which
        ''' refuses to delete a workbook's only visible sheet. It also never prompts, whatever
        ''' DisplayAlerts holds, where Excel asks first when alerts are on.
        ''' </summary>
        Public Sub Delete()
            Book.Worksheets.List.Remove(Me)
            If Book.Active Is Me Then Book.Active = Book.Worksheets.List.FirstOrDefault()
        End Sub

        ''' <summary>
        ''' Password is ignored in this stub, unlike Excel, which keeps it and then needs it to
        ''' unprotect the sheet.
        ''' </summary>
        Public Sub Protect(Optional ByVal Password As Object = Nothing)
            IsProtected = True
        End Sub

        ''' <summary>Copies the sheet, cells and embedded objects, before Before or after After; the copy becomes active.</summary>
        Public Sub Copy(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing)
            ' With neither Before nor After, this stub puts the copy into the same workbook before
            ' the active sheet, unlike Excel, which puts it into a new workbook. The copy is also
            ' left unprotected, where Excel's copy of a protected sheet stays protected.
            Dim number As Integer = 2
            Do While Book.NameTaken(Name & " (" & number & ")")
                number += 1
            Loop
            Dim copySheet As Worksheet = Book.NewSheet(Name & " (" & number & ")")
            copySheet.Visible = Visible
            copySheet.Gridlines = Gridlines
            copySheet.Headings = Headings
            For Each columnWidth As KeyValuePair(Of Integer, Double) In Widths
                copySheet.Widths.Add(columnWidth.Key, columnWidth.Value)
            Next
            For Each sourceCell As Font In CellMap.Values
                Dim cell As Font = copySheet.Cells(sourceCell.Row, sourceCell.Column).Cell()
                cell.Value = sourceCell.Value
                cell.Name = sourceCell.Name
                cell.Size = sourceCell.Size
                cell.Italic = sourceCell.Italic
                cell.Link = sourceCell.Link
            Next
            For Each embedded As OLEObject In OLEObjects.List
                copySheet.OLEObjects.NewObject(embedded.Doc.Rtf, embedded.Left, embedded.Top, embedded.Width, embedded.Height).Locked = embedded.Locked
            Next
            Book.Worksheets.Insert(copySheet, Before, After)
        End Sub

        Friend Function ToXml() As XElement
            Return <sheet name=<%= Name %> visible=<%= CInt(Visible) %> gridlines=<%= Gridlines %> headings=<%= Headings %> protected=<%= IsProtected %>>
                       <%= From columnWidth In Widths Select <col c=<%= columnWidth.Key %> width=<%= columnWidth.Value %>/> %>
                       <%= From cell In CellMap.Values Where cell.Value IsNot Nothing OrElse cell.Link IsNot Nothing
                           Select <cell r=<%= cell.Row %> c=<%= cell.Column %> t=<%= TypeCode(cell.Value) %> font=<%= cell.Name %> size=<%= cell.Size %> italic=<%= cell.Italic %> link=<%= cell.Link %>><%= cell.Value %></cell> %>
                       <%= From embedded In OLEObjects.List
                           Select <ole left=<%= embedded.Left %> top=<%= embedded.Top %> width=<%= embedded.Width %> height=<%= embedded.Height %> locked=<%= embedded.Locked %>><%= embedded.Doc.Rtf %></ole> %>
                   </sheet>
        End Function

        Private Shared Function TypeCode(ByVal value As Object) As String
            If TypeOf value Is Double Then Return "n"
            If TypeOf value Is Boolean Then Return "b"
            If TypeOf value Is Date Then Return "d"
            Return "s"
        End Function
    End Class

    ''' <summary>
    ''' One cell of a sheet, or all of them from this cell on (Cells): Item(row, column) counts from it.
    ''' Value, Font and ColumnWidth act on this cell and its column.
    ''' </summary>
    Public Class Range
        Friend Sheet As Worksheet
        Friend Row As Integer
        Friend Column As Integer
        Public Property NumberFormat As Object

        ''' <summary>
        ''' With ColumnIndex left out, this stub counts RowIndex as a row, so Cells(5) gives A5. In
        ''' Excel a single index counts cells across the rows, so Cells(5) gives E1.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                Return New Global.Old.Excel9.Interop.Range With {.Sheet = Sheet, .Row = Row + CInt(RowIndex) - 1, .Column = Column + If(ColumnIndex Is Nothing, 1, CInt(ColumnIndex)) - 1}
            End Get
        End Property

        Friend Function Cell() As Font
            Dim key As String = Row & "," & Column
            If Not Sheet.CellMap.ContainsKey(key) Then Sheet.CellMap(key) = New Font With {.Row = Row, .Column = Column}
            Return Sheet.CellMap(key)
        End Function

        ''' <summary>Text, a Boolean or a date as given; any other number as a Double, as Excel keeps numbers.</summary>
        Public Property Value As Object
            Get
                Return Cell().Value
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    value = Nothing
                ElseIf Not (TypeOf value Is String OrElse TypeOf value Is Boolean OrElse TypeOf value Is Date) AndAlso IsNumeric(value) Then
                    value = CDbl(value)
                End If
                Cell().Value = value
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return Cell()
            End Get
        End Property

        Public Property ColumnWidth As Double
            Get
                Return If(Sheet.Widths.ContainsKey(Column), Sheet.Widths(Column), 8.43)
            End Get
            Set(ByVal value As Double)
                Sheet.Widths(Column) = value
            End Set
        End Property
    End Class

    ''' <summary>A cell's font; the stand-in keeps the cell's value and hyperlink beside it.</summary>
    Public Class Font
        Friend Row As Integer
        Friend Column As Integer
        Friend Value As Object
        Friend Link As String
        Public Property Name As String
        Public Property Size As Object
        Public Property Italic As Object
    End Class

    Public Class Hyperlinks
        ''' <summary>Links the Anchor cell to Address, or to SubAddress inside the workbook (kept as #SubAddress).</summary>
        Public Sub Add(ByVal Anchor As Object, ByVal Address As String, Optional ByVal SubAddress As Object = Nothing, Optional ByVal ScreenTip As Object = Nothing, Optional ByVal TextToDisplay As Object = Nothing)
            Dim cell As Font = CType(Anchor, Range).Cell()
            cell.Link = Address & If(SubAddress Is Nothing, "", "#" & CStr(SubAddress))
            If TextToDisplay IsNot Nothing Then cell.Value = CStr(TextToDisplay)
        End Sub
    End Class

    ''' <summary>A sheet's embedded objects (also its Shapes), indexed from 1.</summary>
    Public Class OLEObjects
        Private ReadOnly _sheet As Worksheet
        Friend ReadOnly List As New List(Of OLEObject)

        Friend Sub New(ByVal sheet As Worksheet)
            _sheet = sheet
        End Sub

        ''' <summary>
        ''' This stub accepts only a number, unlike Excel, which also finds an object by its name.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As OLEObject
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Embeds a Word document holding the RTF file Filename (empty without one).</summary>
        Public Function Add(Optional ByVal ClassType As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal Link As Object = Nothing, Optional ByVal DisplayAsIcon As Object = Nothing) As OLEObject
            ' ClassType, Link and DisplayAsIcon are ignored in this stub, which always embeds a
            ' Word document, unlike Excel, which embeds an object of the class that is asked for.
            Dim embedded As OLEObject = NewObject(Nothing, 0, 0, 150, 100)
            If Filename IsNot Nothing Then embedded.Doc.Rtf = File.ReadAllText(CStr(Filename))
            Return embedded
        End Function

        Friend Function NewObject(ByVal rtf As String, ByVal left As Double, ByVal top As Double, ByVal width As Double, ByVal height As Double) As OLEObject
            Dim embedded As New Global.Old.Excel9.Interop.OLEObject With {.Sheet = _sheet, .Left = left, .Top = top, .Width = width, .Height = height}
            If rtf IsNot Nothing Then embedded.Doc.Rtf = rtf
            List.Add(embedded)
            Return embedded
        End Function
    End Class

    Public Class Shape
        Public Property Left As Double
        Public Property Top As Double
        Public Property Width As Double
        Public Property Height As Double
    End Class

    ''' <summary>An embedded Word document.</summary>
    Public Class OLEObject
        Inherits Shape

        Friend Sheet As Worksheet
        Friend ReadOnly Doc As New Global.Old.Word9.Interop.Document
        Public Property Locked As Boolean = True

        ''' <summary>The Word document, once Verb has opened it.</summary>
        Public ReadOnly Property [Object] As Object
            Get
                Return Doc
            End Get
        End Property

        Public ReadOnly Property ShapeRange As ShapeRange
            Get
                Return New Global.Old.Excel9.Interop.ShapeRange With {.Shape = Me}
            End Get
        End Property

        ''' <summary>Opens the document in the Word that the Excel application hosts.</summary>
        Public Sub Verb(Optional ByVal verbCode As XlOLEVerb = XlOLEVerb.xlVerbOpen)
            Doc.Open(Sheet.Book.App.Word)
        End Sub

        Public Sub [Select]()
            Sheet.Book.App.Selection = Me
        End Sub
    End Class

    Public Class ShapeRange
        Friend Shape As Shape

        Public ReadOnly Property Height As Double
            Get
                Return Shape.Height
            End Get
        End Property

        Public Sub IncrementLeft(ByVal Increment As Double)
            Shape.Left += Increment
        End Sub

        Public Sub IncrementTop(ByVal Increment As Double)
            Shape.Top += Increment
        End Sub
    End Class

End Namespace
