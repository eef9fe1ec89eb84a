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

        Public Sub Quit()
            Workbooks.List.Clear()
        End Sub
    End Class

    Public Class ApplicationClass : Inherits Application : End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Friend ReadOnly List As New List(Of Workbook)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing) As Workbook
            Dim wb As New Global.Old.Excel9.Interop.Workbook
            wb.App = _app
            Using f As FileStream = File.OpenRead(Filename)
                wb.Load(XDocument.Load(f).Root)
            End Using
            List.Add(wb)
            Return wb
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

        Public ReadOnly Property Windows(Index As Integer) As Window
            Get
                Return New Window(Me)
            End Get
        End Property

        Public Sub SaveAs(Filename As String)
            Dim x As XElement = <workbook tabs=<%= Tabs %> active=<%= Worksheets.List.IndexOf(Active) + 1 %>>
                                    <%= From ws In Worksheets.List Select ws.ToXml() %>
                                </workbook>
            Using f As FileStream = File.Create(Filename)
                x.Save(f)
            End Using
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            App.Workbooks.List.Remove(Me)
        End Sub

        Friend Sub Load(x As XElement)
            Tabs = CBool(x.Attribute("tabs"))
            For Each s As XElement In x.<sheet>
                Dim ws As Worksheet = NewSheet(s.@name)
                ws.Visible = CInt(s.@visible)
                ws.Gridlines = CBool(s.Attribute("gridlines"))
                ws.Headings = CBool(s.Attribute("headings"))
                ws.IsProtected = CBool(s.Attribute("protected"))
                For Each c As XElement In s.<col>
                    ws.Widths(CInt(c.@c)) = CDbl(c.Attribute("width"))
                Next
                For Each c As XElement In s.<cell>
                    Dim cell As Font = ws.Cells(CInt(c.@r), CInt(c.@c)).Cell()
                    Select Case c.@t
                        Case "n" : cell.Value = CDbl(c)
                        Case "b" : cell.Value = CBool(c)
                        Case "d" : cell.Value = CDate(c)
                        Case Else : cell.Value = c.Value
                    End Select
                    cell.Name = c.@font
                    If c.@size IsNot Nothing Then cell.Size = CDbl(c.Attribute("size"))
                    If c.@italic IsNot Nothing Then cell.Italic = CBool(c.Attribute("italic"))
                    cell.Link = c.@link
                Next
                For Each o As XElement In s.<ole>
                    ws.OLEObjects.NewObject(o.Value, CDbl(o.Attribute("left")), CDbl(o.Attribute("top")),
                                            CDbl(o.Attribute("width")), CDbl(o.Attribute("height"))).Locked = CBool(o.Attribute("locked"))
                Next
                Worksheets.List.Add(ws)
            Next
            Active = Worksheets.List(CInt(x.@active) - 1)
        End Sub

        Friend Function NewSheet(name As String) As Worksheet
            Dim ws As New Global.Old.Excel9.Interop.Worksheet
            ws.Book = Me
            ws.NameValue = name
            Return ws
        End Function

        Friend Function NameTaken(name As String, Optional except As Worksheet = Nothing) As Boolean
            Return Worksheets.List.Exists(Function(ws) ws IsNot except AndAlso String.Compare(ws.Name, name, True) = 0)
        End Function
    End Class

    Public Class Sheets
        Private ReadOnly _wb As Workbook
        Friend ReadOnly List As New List(Of Worksheet)

        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>A sheet by its 1-based index or by its name, compared without regard to case.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    Dim found As Worksheet = List.Find(Function(ws) String.Compare(ws.Name, CStr(Index), True) = 0)
                    If found Is Nothing Then Throw New ArgumentException("There is no sheet named " & CStr(Index) & ".")
                    Return found
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Adds a new empty sheet before Before, after After, or else before the active sheet.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing) As Worksheet
            Dim n As Integer = List.Count + 1
            Do While _wb.NameTaken("Sheet" & n)
                n += 1
            Loop
            Dim ws As Worksheet = _wb.NewSheet("Sheet" & n)
            Insert(ws, Before, After)
            Return ws
        End Function

        Friend Sub Insert(ws As Worksheet, Before As Object, After As Object)
            Dim at As Integer
            If Before IsNot Nothing Then
                at = List.IndexOf(CType(Before, Worksheet))
            ElseIf After IsNot Nothing Then
                at = List.IndexOf(CType(After, Worksheet)) + 1
            Else
                at = Math.Max(List.IndexOf(_wb.Active), 0)
            End If
            List.Insert(at, ws)
            _wb.Active = ws
        End Sub
    End Class

    ''' <summary>The workbook's window: the gridline and heading switches act on the active sheet.</summary>
    Public Class Window
        Private ReadOnly _wb As Workbook

        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub

        Public Property DisplayGridlines As Boolean
            Get
                Return _wb.Active.Gridlines
            End Get
            Set(value As Boolean)
                _wb.Active.Gridlines = value
            End Set
        End Property

        Public Property DisplayHeadings As Boolean
            Get
                Return _wb.Active.Headings
            End Get
            Set(value As Boolean)
                _wb.Active.Headings = value
            End Set
        End Property

        Public Property DisplayWorkbookTabs As Boolean
            Get
                Return _wb.Tabs
            End Get
            Set(value As Boolean)
                _wb.Tabs = value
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
            Set(value As String)
                If Book.NameTaken(value, Me) Then Throw New ArgumentException("Cannot rename a sheet to the same name as another sheet.")
                NameValue = value
            End Set
        End Property

        ''' <summary>All the cells, indexed from A1: Cells(row, column).</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Global.Old.Excel9.Interop.Range With {.Sheet = Me, .R = 1, .C = 1}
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

        Public Sub Delete()
            Book.Worksheets.List.Remove(Me)
            If Book.Active Is Me Then Book.Active = Book.Worksheets.List.FirstOrDefault()
        End Sub

        Public Sub Protect(Optional Password As Object = Nothing)
            IsProtected = True
        End Sub

        ''' <summary>Copies the sheet, cells and embedded objects, before Before or after After; the copy becomes active.</summary>
        Public Sub Copy(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            Dim n As Integer = 2
            Do While Book.NameTaken(Name & " (" & n & ")")
                n += 1
            Loop
            Dim ws As Worksheet = Book.NewSheet(Name & " (" & n & ")")
            ws.Visible = Visible
            ws.Gridlines = Gridlines
            ws.Headings = Headings
            For Each w As KeyValuePair(Of Integer, Double) In Widths
                ws.Widths.Add(w.Key, w.Value)
            Next
            For Each c As Font In CellMap.Values
                Dim cell As Font = ws.Cells(c.R, c.C).Cell()
                cell.Value = c.Value : cell.Name = c.Name : cell.Size = c.Size : cell.Italic = c.Italic : cell.Link = c.Link
            Next
            For Each o As OLEObject In OLEObjects.List
                ws.OLEObjects.NewObject(o.Doc.Rtf, o.Left, o.Top, o.Width, o.Height).Locked = o.Locked
            Next
            Book.Worksheets.Insert(ws, Before, After)
        End Sub

        Friend Function ToXml() As XElement
            Return <sheet name=<%= Name %> visible=<%= CInt(Visible) %> gridlines=<%= Gridlines %> headings=<%= Headings %> protected=<%= IsProtected %>>
                       <%= From w In Widths Select <col c=<%= w.Key %> width=<%= w.Value %>/> %>
                       <%= From c In CellMap.Values Where c.Value IsNot Nothing OrElse c.Link IsNot Nothing
                           Select <cell r=<%= c.R %> c=<%= c.C %> t=<%= TypeCode(c.Value) %> font=<%= c.Name %> size=<%= c.Size %> italic=<%= c.Italic %> link=<%= c.Link %>><%= c.Value %></cell> %>
                       <%= From o In OLEObjects.List
                           Select <ole left=<%= o.Left %> top=<%= o.Top %> width=<%= o.Width %> height=<%= o.Height %> locked=<%= o.Locked %>><%= o.Doc.Rtf %></ole> %>
                   </sheet>
        End Function

        Private Shared Function TypeCode(value As Object) As String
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
        Friend R As Integer
        Friend C As Integer
        Public Property NumberFormat As Object

        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Return New Global.Old.Excel9.Interop.Range With {.Sheet = Sheet, .R = R + CInt(RowIndex) - 1, .C = C + If(ColumnIndex Is Nothing, 1, CInt(ColumnIndex)) - 1}
            End Get
        End Property

        Friend Function Cell() As Font
            Dim key As String = R & "," & C
            If Not Sheet.CellMap.ContainsKey(key) Then Sheet.CellMap(key) = New Font With {.R = R, .C = C}
            Return Sheet.CellMap(key)
        End Function

        ''' <summary>Text, a Boolean or a date as given; any other number as a Double, as Excel keeps numbers.</summary>
        Public Property Value As Object
            Get
                Return Cell().Value
            End Get
            Set(value As Object)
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
                Return If(Sheet.Widths.ContainsKey(C), Sheet.Widths(C), 8.43)
            End Get
            Set(value As Double)
                Sheet.Widths(C) = value
            End Set
        End Property
    End Class

    ''' <summary>A cell's font; the stand-in keeps the cell's value and hyperlink beside it.</summary>
    Public Class Font
        Friend R As Integer
        Friend C As Integer
        Friend Value As Object
        Friend Link As String
        Public Property Name As String
        Public Property Size As Object
        Public Property Italic As Object
    End Class

    Public Class Hyperlinks
        ''' <summary>Links the Anchor cell to Address, or to SubAddress inside the workbook (kept as #SubAddress).</summary>
        Public Sub Add(Anchor As Object, Address As String, Optional SubAddress As Object = Nothing, Optional ScreenTip As Object = Nothing, Optional TextToDisplay As Object = Nothing)
            Dim cell As Font = CType(Anchor, Range).Cell()
            cell.Link = Address & If(SubAddress Is Nothing, "", "#" & CStr(SubAddress))
            If TextToDisplay IsNot Nothing Then cell.Value = CStr(TextToDisplay)
        End Sub
    End Class

    ''' <summary>A sheet's embedded objects (also its Shapes), indexed from 1.</summary>
    Public Class OLEObjects
        Private ReadOnly _ws As Worksheet
        Friend ReadOnly List As New List(Of OLEObject)

        Friend Sub New(ws As Worksheet)
            _ws = ws
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As OLEObject
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Embeds a Word document holding the RTF file Filename (empty without one).</summary>
        Public Function Add(Optional ClassType As Object = Nothing, Optional Filename As Object = Nothing, Optional Link As Object = Nothing, Optional DisplayAsIcon As Object = Nothing) As OLEObject
            Dim o As OLEObject = NewObject(Nothing, 0, 0, 150, 100)
            If Filename IsNot Nothing Then o.Doc.Rtf = File.ReadAllText(CStr(Filename))
            Return o
        End Function

        Friend Function NewObject(rtf As String, left As Double, top As Double, width As Double, height As Double) As OLEObject
            Dim o As New Global.Old.Excel9.Interop.OLEObject With {.Sheet = _ws, .Left = left, .Top = top, .Width = width, .Height = height}
            If rtf IsNot Nothing Then o.Doc.Rtf = rtf
            List.Add(o)
            Return o
        End Function
    End Class

    Public Class Shape
        Public Property Left As Double
        Public Property Top As Double
        Public Property Width As Double
        Public Property Height As Double
    End Class

    ''' <summary>An embedded Word document.</summary>
    Public Class OLEObject : Inherits Shape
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
        Public Sub Verb(Optional verbCode As XlOLEVerb = XlOLEVerb.xlVerbOpen)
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

        Public Sub IncrementLeft(Increment As Double)
            Shape.Left += Increment
        End Sub

        Public Sub IncrementTop(Increment As Double)
            Shape.Top += Increment
        End Sub
    End Class

End Namespace
