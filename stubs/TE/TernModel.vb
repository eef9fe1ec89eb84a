' Stand-in for the SubSystems.TE Tern control: the document model behind it. A document is a string whose
' paragraphs end with a line feed (the last one always present) and, for each character, an index into the
' control's table of formats. A paragraph's own format (alignment, indents, style, list, page and section
' breaks, table cell) is the one on its line feed; a section's page set-up sits on its first paragraph.
Namespace SubSystems.TE
    Friend Class Fmt
        ' character part
        Public Font As String = "Arial", Size As Single = 11, Bits As Integer ' 1 underline, 2 bold, 4 italic, 8 strike, 256 grey, 512 protected
        Public Fore As Color = Color.Empty, Back As Color = Color.Empty
        Public Link, Field As String ' hyperlink target; field instruction ("MERGEFIELD x", "PAGE", or a name of the program's)
        Public Pict As Integer ' 1-based picture number
        ' paragraph part (twips)
        Public Style, Align, LeftInd, RightInd, FirstInd, SpBefore, SpAfter, SpBetween, LineSp, List, Level, Bullet As Integer
        Public PageBreak, SectBreak, Landscape As Boolean
        Public MarL As Integer = 1440, MarR As Integer = 1440, MarT As Integer = 1440, MarB As Integer = 1440
        Public Table, Row, Col, Border, CellWidth As Integer
        Private _charKey As String

        Function Clone() As Fmt
            Dim copy As Fmt = DirectCast(MemberwiseClone(), Fmt)
            copy._charKey = Nothing
            Return copy
        End Function
        Function CharKey() As String
            If _charKey Is Nothing Then _charKey = String.Join("|", New Object() {Font, Size, Bits, Fore.ToArgb(), Back.ToArgb(), Link, Field, Pict})
            Return _charKey
        End Function
        Function Key() As String
            Return CharKey() & "#" & String.Join("|", New Object() {Style, Align, LeftInd, RightInd, FirstInd, SpBefore, SpAfter, SpBetween, LineSp,
                List, Level, Bullet, PageBreak, SectBreak, Landscape, MarL, MarR, MarT, MarB, Table, Row, Col, Border, CellWidth})
        End Function
        Sub TakeChar(ByVal source As Fmt)
            Font = source.Font
            Size = source.Size
            Bits = source.Bits
            Fore = source.Fore
            Back = source.Back
            _charKey = Nothing
        End Sub
        Sub TakePara(ByVal source As Fmt)
            Align = source.Align
            LeftInd = source.LeftInd
            RightInd = source.RightInd
            FirstInd = source.FirstInd
            SpBefore = source.SpBefore
            SpAfter = source.SpAfter
            SpBetween = source.SpBetween
            LineSp = source.LineSp
            List = source.List
            Level = source.Level
            Bullet = source.Bullet
        End Sub
        ''' <summary>A format with these character properties and the default paragraph part.</summary>
        Function CharOnly(Optional ByVal keepSpecial As Boolean = False) As Fmt
            Dim copy As New Fmt
            copy.TakeChar(Me)
            If keepSpecial Then
                copy.Link = Link
                copy.Field = Field
                copy.Pict = Pict
            End If
            Return copy
        End Function
    End Class

    Friend Class TDoc
        Public Const LF As Char = ChrW(10)
        Public Text As String = LF
        Public Formats As New List(Of Integer) From {0}
        Public Anchor, Caret As Integer
        Private _starts As List(Of Integer)

        Sub Changed()
            _starts = Nothing
        End Sub
        ''' <summary>Start position of each line (paragraph).</summary>
        ReadOnly Property Starts As List(Of Integer)
            Get
                If _starts Is Nothing Then
                    _starts = New List(Of Integer) From {0}
                    Dim position As Integer = Text.IndexOf(LF)
                    While position >= 0 AndAlso position < Text.Length - 1
                        _starts.Add(position + 1)
                        position = Text.IndexOf(LF, position + 1)
                    End While
                End If
                Return _starts
            End Get
        End Property
        ReadOnly Property Lines As Integer
            Get
                Return Starts.Count
            End Get
        End Property
        Function LineOf(ByVal position As Integer) As Integer
            Dim index As Integer = Starts.BinarySearch(Math.Max(0, position))
            Return If(index >= 0, index, (Not index) - 1)
        End Function
        Function LineStart(ByVal line As Integer) As Integer
            Return Starts(Math.Max(0, Math.Min(line, Lines - 1)))
        End Function
        ''' <summary>Position of the line feed that ends the line.</summary>
        Function MarkAt(ByVal line As Integer) As Integer
            line = Math.Max(0, Math.Min(line, Lines - 1))
            Return If(line + 1 < Lines, Starts(line + 1) - 1, Text.Length - 1)
        End Function
        Function Snapshot() As TDoc
            Return New TDoc With {.Text = Text, .Formats = New List(Of Integer)(Formats), .Anchor = Anchor, .Caret = Caret}
        End Function
        ReadOnly Property SelStart As Integer
            Get
                Return Math.Min(Anchor, Caret)
            End Get
        End Property
        ReadOnly Property SelEnd As Integer
            Get
                Return Math.Max(Anchor, Caret)
            End Get
        End Property
    End Class

    Friend Class TStyle
        Public Name As String, Format As Fmt
    End Class

    Friend Class Pic
        Public Data As Byte(), Kind As String, Width, Height As Integer ' Kind: png, jpeg, emf, wmf; Width and Height in twips
        Private _image As Image
        Function Img() As Image
            If _image Is Nothing Then
                Try
                    _image = Image.FromStream(New MemoryStream(Data))
                Catch
                End Try
            End If
            Return _image
        End Function
    End Class
End Namespace
