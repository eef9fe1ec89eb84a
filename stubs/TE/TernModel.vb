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
        Private _ck As String

        Function Clone() As Fmt
            Dim c = DirectCast(MemberwiseClone(), Fmt)
            c._ck = Nothing
            Return c
        End Function
        Function CharKey() As String
            If _ck Is Nothing Then _ck = String.Join("|", New Object() {Font, Size, Bits, Fore.ToArgb(), Back.ToArgb(), Link, Field, Pict})
            Return _ck
        End Function
        Function Key() As String
            Return CharKey() & "#" & String.Join("|", New Object() {Style, Align, LeftInd, RightInd, FirstInd, SpBefore, SpAfter, SpBetween, LineSp,
                List, Level, Bullet, PageBreak, SectBreak, Landscape, MarL, MarR, MarT, MarB, Table, Row, Col, Border, CellWidth})
        End Function
        Sub TakeChar(s As Fmt)
            Font = s.Font : Size = s.Size : Bits = s.Bits : Fore = s.Fore : Back = s.Back : _ck = Nothing
        End Sub
        Sub TakePara(s As Fmt)
            Align = s.Align : LeftInd = s.LeftInd : RightInd = s.RightInd : FirstInd = s.FirstInd : SpBefore = s.SpBefore
            SpAfter = s.SpAfter : SpBetween = s.SpBetween : LineSp = s.LineSp : List = s.List : Level = s.Level : Bullet = s.Bullet
        End Sub
        ''' <summary>A format with these character properties and the default paragraph part.</summary>
        Function CharOnly(Optional keepSpecial As Boolean = False) As Fmt
            Dim c As New Fmt
            c.TakeChar(Me)
            If keepSpecial Then c.Link = Link : c.Field = Field : c.Pict = Pict
            Return c
        End Function
    End Class

    Friend Class TDoc
        Public Const LF As Char = ChrW(10)
        Public Text As String = LF
        Public Formats As New List(Of Integer) From {0}
        Public Anchor, Caret As Integer
        Private _st As List(Of Integer)

        Sub Changed()
            _st = Nothing
        End Sub
        ''' <summary>Start position of each line (paragraph).</summary>
        ReadOnly Property Starts As List(Of Integer)
            Get
                If _st Is Nothing Then
                    _st = New List(Of Integer) From {0}
                    Dim i = Text.IndexOf(LF)
                    While i >= 0 AndAlso i < Text.Length - 1
                        _st.Add(i + 1)
                        i = Text.IndexOf(LF, i + 1)
                    End While
                End If
                Return _st
            End Get
        End Property
        ReadOnly Property Lines As Integer
            Get
                Return Starts.Count
            End Get
        End Property
        Function LineOf(p As Integer) As Integer
            Dim k = Starts.BinarySearch(Math.Max(0, p))
            Return If(k >= 0, k, (Not k) - 1)
        End Function
        Function LineStart(l As Integer) As Integer
            Return Starts(Math.Max(0, Math.Min(l, Lines - 1)))
        End Function
        ''' <summary>Position of the line feed that ends line l.</summary>
        Function MarkAt(l As Integer) As Integer
            l = Math.Max(0, Math.Min(l, Lines - 1))
            Return If(l + 1 < Lines, Starts(l + 1) - 1, Text.Length - 1)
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
        Private _img As Image
        Function Img() As Image
            If _img Is Nothing Then
                Try
                    _img = Image.FromStream(New MemoryStream(Data))
                Catch
                End Try
            End If
            Return _img
        End Function
    End Class
End Namespace
