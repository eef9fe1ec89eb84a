' Stand-in for the Microsoft Word interop library (Word is a host program and is not to be had).
' A Document holds RTF. The Selection pastes the clipboard's RTF into the selected document and sets
' its paragraph spacing; SaveAs writes the RTF to a file. The window members are only kept.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace Microsoft.Office.Interop.Word

    Public Enum WdSaveFormat
        wdFormatRTF = 6
    End Enum

    Public Enum WdWindowState
        wdWindowStateNormal = 0
    End Enum

    Public Class Application
        Public Property Visible As Boolean
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Width As Integer
        Public Property Height As Integer
        Public Property WindowState As WdWindowState
        Public Property FileValidation As Global.Microsoft.Office.Core.MsoFileValidationMode
        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property Selection As Selection
        Friend ActiveDocument As Document

        Public Sub New()
            Documents = New Documents(Me)
            Selection = New Global.Old.Word9.Interop.Selection With {.App = Me}
        End Sub

        ''' <summary>Closes every open document; the content of documents embedded in a workbook stays there.</summary>
        Public Sub Quit(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            Documents.List.Clear()
            ActiveDocument = Nothing
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Documents
        Private ReadOnly _app As Application
        Friend ReadOnly List As New List(Of Document)

        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub

        Public Function Add(Optional ByVal Template As Object = Nothing, Optional ByVal NewTemplate As Object = Nothing, Optional ByVal DocumentType As Object = Nothing, Optional ByVal Visible As Object = Nothing) As Document
            Dim doc As New Global.Old.Word9.Interop.Document
            doc.Open(_app)
            Return doc
        End Function
    End Class

    Public Class Document
        Friend App As Application
        Friend Const EmptyRtf As String = "{\rtf1\ansi\pard\par}"
        Friend Rtf As String = EmptyRtf

        Public ReadOnly Property Application As Application
            Get
                Return App
            End Get
        End Property

        ''' <summary>Opens the document in app and makes it the active one, with the cursor at its end.</summary>
        Friend Sub Open(ByVal app As Application)
            Me.App = app
            If Not app.Documents.List.Contains(Me) Then app.Documents.List.Add(Me)
            app.ActiveDocument = Me
            app.Selection.Whole = False
        End Sub

        ''' <summary>Selects the whole document.</summary>
        Public Sub [Select]()
            Open(App)
            App.Selection.Whole = True
        End Sub

        Public Sub SaveAs(ByVal FileName As Object, Optional ByVal FileFormat As Object = Nothing)
            File.WriteAllText(CStr(FileName), Rtf)
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            App.Documents.List.Remove(Me)
            If App.ActiveDocument Is Me Then App.ActiveDocument = Nothing
        End Sub
    End Class

    ''' <summary>The active document, either all of it selected or the cursor at its end.</summary>
    Public Class Selection
        Friend App As Application
        Friend Whole As Boolean

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(Me)
            End Get
        End Property

        ''' <summary>Puts the clipboard's RTF (or its text) in place of the selection.</summary>
        Public Sub Paste()
            Dim doc As Document = App.ActiveDocument
            Dim clipboardRtf As String = If(TryCast(Clipboard.GetData(DataFormats.Rtf), String), TextToRtf(Clipboard.GetText()))
            If Whole OrElse doc.Rtf = Document.EmptyRtf Then
                doc.Rtf = clipboardRtf
            Else
                Using rtfBox As New RichTextBox With {.Rtf = doc.Rtf}
                    rtfBox.Select(rtfBox.TextLength, 0)
                    rtfBox.SelectedRtf = clipboardRtf
                    doc.Rtf = rtfBox.Rtf
                End Using
            End If
            Whole = False
        End Sub

        Private Shared Function TextToRtf(ByVal text As String) As String
            text = Regex.Replace(text, "[\\{}]", "\$0").Replace(vbCrLf, vbLf).Replace(vbLf, "\par ")
            Return "{\rtf1\ansi " & Regex.Replace(text, "[^\x00-\x7F]", Function(match) "\u" & (AscW(match.Value) - If(AscW(match.Value) > 32767, 65536, 0)) & "?") & "}"
        End Function

        ''' <summary>Gives every paragraph of the selected document the RTF paragraph control word name with value.</summary>
        Friend Sub SetParagraphWord(ByVal name As String, ByVal value As Integer)
            Dim doc As Document = App.ActiveDocument
            doc.Rtf = Regex.Replace(doc.Rtf, "\\" & name & "-?\d+", "\" & name & value)
            doc.Rtf = Regex.Replace(doc.Rtf, "\\pard(?![a-z])", "\pard\" & name & value)
        End Sub
    End Class

    ''' <summary>Paragraph spacing of the selection, in points (LineSpacingRule: 0 single, 1 one and a half, 2 double).</summary>
    Public Class ParagraphFormat
        Private ReadOnly _selection As Selection

        Friend Sub New(ByVal selection As Selection)
            _selection = selection
        End Sub

        Public WriteOnly Property LineSpacingRule As Integer
            Set(ByVal value As Integer)
                _selection.SetParagraphWord("slmult", If(value = 0, 0, 1))
                _selection.SetParagraphWord("sl", If(value = 0, 0, 240 + 120 * value))
            End Set
        End Property

        Public WriteOnly Property SpaceBefore As Single
            Set(ByVal value As Single)
                _selection.SetParagraphWord("sb", CInt(value * 20))
            End Set
        End Property

        Public WriteOnly Property SpaceAfter As Single
            Set(ByVal value As Single)
                _selection.SetParagraphWord("sa", CInt(value * 20))
            End Set
        End Property
    End Class

End Namespace
