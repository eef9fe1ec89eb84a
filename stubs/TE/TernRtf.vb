' Stand-in for the SubSystems.TE Tern control: reads and writes its documents as RTF (text, fonts, sizes,
' bold/italic/underline/strike, colours, alignment, indents, spacing, named styles, lists and bullets, page and
' section breaks, page set-up, tables, hyperlinks, merge and page fields, pictures, header and footer),
' and as HTML through RtfPipe. Nested "{\rtf1 ...}" documents inside one buffer are read with their own tables.
Namespace SubSystems.TE
    Partial Public Class Tern
        Private Const LF As Char = TDoc.LF

#Region "Writing"
        ''' <summary>RTF of the characters [a, b) of d. whole adds the style sheet, page set-up, header and
        ''' footer; view writes only what the on-screen RichTextBox shows, text unchanged.</summary>
        Friend Function WriteRtf(ByVal d As TDoc, ByVal a As Integer, ByVal b As Integer, ByVal whole As Boolean, ByVal view As Boolean) As String
            Dim fonts As New List(Of String), colors As New List(Of Integer)
            Dim body As New StringBuilder
            WriteParas(body, d, a, b, whole, view, fonts, colors)
            Dim extra As New StringBuilder
            If whole AndAlso Not view Then
                extra.Append("{\stylesheet")
                For i = 0 To _styles.Count - 1
                    extra.Append("{\s" & i & ParaProps(_styles(i).Format, False, fonts) & CharProps(_styles(i).Format, False, fonts, colors) & " " & Esc(_styles(i).Name) & ";}")
                Next
                extra.Append("}")
                Dim f0 = _formats(d.Formats(d.MarkAt(0)))
                extra.Append(If(f0.Landscape, "\landscape\paperw15840\paperh12240", "\paperw12240\paperh15840"))
                extra.Append("\margl" & f0.MarL & "\margr" & f0.MarR & "\margt" & f0.MarT & "\margb" & f0.MarB & "\sectd" & SectProps(f0))
                If _pageBack <> Color.Empty Then extra.Append("{\*\background{\shp{\*\shpinst{\sp{\sn fillColor}{\sv " & (_pageBack.R + _pageBack.G * 256 + _pageBack.B * 65536) & "}}}}}")
                For Each hf In {_header, _footer}
                    If hf.Text.Length > 1 Then
                        extra.Append(If(hf Is _header, "{\header ", "{\footer "))
                        WriteParas(extra, hf, 0, hf.Text.Length, False, False, fonts, colors)
                        extra.Append("}")
                    End If
                Next
            End If
            Dim o As New StringBuilder("{\rtf1\ansi\ansicpg1252\deff0{\fonttbl")
            For i = 0 To fonts.Count - 1
                o.Append("{\f" & i & "\fnil " & fonts(i) & ";}")
            Next
            o.Append("}{\colortbl;")
            For Each c In colors
                Dim cc = Color.FromArgb(c)
                o.Append("\red" & cc.R & "\green" & cc.G & "\blue" & cc.B & ";")
            Next
            o.Append("}").Append(extra).Append(vbCrLf).Append(body).Append("}")
            Return o.ToString()
        End Function

        Private Sub WriteParas(ByVal o As StringBuilder, ByVal d As TDoc, ByVal a As Integer, ByVal b As Integer, ByVal whole As Boolean, ByVal view As Boolean, ByVal fonts As List(Of String), ByVal colors As List(Of Integer))
            If b <= a Then Return
            Dim nums = If(view, Nothing, ListNumbers(d))
            Dim lastRow = ""
            For line = d.LineOf(a) To d.LineOf(b - 1)
                Dim ls = d.Starts(line), m = d.MarkAt(line), mf = _formats(d.Formats(m))
                If Not view Then
                    If whole AndAlso mf.SectBreak AndAlso line > 0 Then o.Append("\sect\sectd" & SectProps(mf))
                    Dim rk = If(mf.Table <> 0, mf.Table & "." & mf.Row, "")
                    If rk <> "" AndAlso rk <> lastRow Then o.Append(RowDef(d, line))
                    lastRow = rk
                End If
                o.Append("\pard" & ParaProps(mf, view, fonts))
                If Not view AndAlso nums.ContainsKey(line) Then o.Append("{\listtext " & Esc(nums(line)) & "\tab}")
                WriteRuns(o, d, Math.Max(ls, a), Math.Min(m, b), view, fonts, colors)
                If m >= b OrElse (view AndAlso m = d.Text.Length - 1) Then Continue For
                If view OrElse mf.Table = 0 Then
                    o.Append(If(view AndAlso _marks, "\u182?", "") & "\par" & vbCrLf)
                Else
                    Dim nf = If(line + 1 < d.Lines, _formats(d.Formats(d.MarkAt(line + 1))), Nothing)
                    If nf IsNot Nothing AndAlso nf.Table = mf.Table AndAlso nf.Row = mf.Row AndAlso nf.Col = mf.Col Then
                        o.Append("\par" & vbCrLf)
                    Else
                        o.Append("\cell" & If(nf Is Nothing OrElse nf.Table <> mf.Table OrElse nf.Row <> mf.Row, "\row", "") & vbCrLf)
                    End If
                End If
            Next
        End Sub

        ''' <summary>Row definition for the table row that starts at line: one \cellx per cell.</summary>
        Private Function RowDef(ByVal d As TDoc, ByVal line As Integer) As String
            Dim f = _formats(d.Formats(d.MarkAt(line)))
            Dim cells As New List(Of Fmt)
            For l = line To d.Lines - 1
                Dim g = _formats(d.Formats(d.MarkAt(l)))
                If g.Table <> f.Table OrElse g.Row <> f.Row Then Exit For
                If cells.Count = 0 OrElse cells(cells.Count - 1).Col <> g.Col Then cells.Add(g)
            Next
            Dim s As New StringBuilder("\trowd\trgaph108\trleft0")
            Dim x = 0, defW = Math.Max(600, (12240 - f.MarL - f.MarR) \ Math.Max(1, cells.Count))
            For Each c In cells
                If c.Border > 0 Then
                    For Each side In {"t", "l", "b", "r"}
                        s.Append("\clbrdr" & side & "\brdrs\brdrw" & Math.Min(75, c.Border * 2))
                    Next
                End If
                x += If(c.CellWidth > 0, c.CellWidth, defW)
                s.Append("\cellx" & x)
            Next
            Return s.ToString()
        End Function

        Private Sub WriteRuns(ByVal o As StringBuilder, ByVal d As TDoc, ByVal a As Integer, ByVal b As Integer, ByVal view As Boolean, ByVal fonts As List(Of String), ByVal colors As List(Of Integer), Optional ByVal inField As Boolean = False)
            Dim k = a
            While k < b
                Dim f = _formats(d.Formats(k))
                If Not view AndAlso Not inField AndAlso (f.Link IsNot Nothing OrElse f.Field IsNot Nothing) Then
                    Dim j = k + 1
                    While j < b AndAlso _formats(d.Formats(j)).Link = f.Link AndAlso _formats(d.Formats(j)).Field = f.Field
                        j += 1
                    End While
                    o.Append("{\field{\*\fldinst " & If(f.Link IsNot Nothing, "HYPERLINK """ & Esc(f.Link) & """", Esc(f.Field)) & "}{\fldrslt ")
                    WriteRuns(o, d, k, j, False, fonts, colors, True)
                    o.Append("}}")
                    k = j
                    Continue While
                End If
                Dim e = k + 1
                While e < b AndAlso (d.Formats(e) = d.Formats(k) OrElse _formats(d.Formats(e)).CharKey() = f.CharKey())
                    e += 1
                End While
                o.Append("{" & CharProps(f, view, fonts, colors) & " ")
                For i = k To e - 1
                    Dim ch = d.Text(i)
                    Dim p = _formats(d.Formats(i)).Pict
                    If p > 0 AndAlso p <= _pictures.Count AndAlso Not view Then
                        Dim pc = _pictures(p - 1)
                        o.Append("{\pict\" & If(pc.Kind = "jpeg", "jpegblip", If(pc.Kind = "emf", "emfblip", If(pc.Kind = "wmf", "wmetafile8", "pngblip"))))
                        o.Append("\picwgoal" & pc.Width & "\pichgoal" & pc.Height & vbCrLf)
                        For Each bt In pc.Data
                            o.Append(bt.ToString("x2"))
                        Next
                        o.Append("}")
                    Else
                        o.Append(Esc(ch))
                    End If
                Next
                o.Append("}")
                k = e
            End While
        End Sub

        Private Function CharProps(ByVal f As Fmt, ByVal view As Boolean, ByVal fonts As List(Of String), ByVal colors As List(Of Integer)) As String
            Dim fi = fonts.IndexOf(f.Font)
            If fi < 0 Then fonts.Add(f.Font) : fi = fonts.Count - 1
            Dim s = "\f" & fi & "\fs" & CInt(f.Size * 2)
            If (f.Bits And 2) <> 0 Then s &= "\b"
            If (f.Bits And 4) <> 0 Then s &= "\i"
            If (f.Bits And 1) <> 0 Then s &= "\ul"
            If (f.Bits And 8) <> 0 Then s &= "\strike"
            If (f.Bits And 512) <> 0 AndAlso Not view Then s &= "\protect"
            If (f.Bits And 256) <> 0 AndAlso Not view Then s &= "\tegrey"
            Dim fore = If(f.Fore.IsEmpty AndAlso (f.Bits And 256) <> 0, Color.Gray, f.Fore)
            If Not fore.IsEmpty Then s &= "\cf" & ColorNo(fore, colors)
            If Not f.Back.IsEmpty AndAlso Not view Then s &= "\highlight" & ColorNo(f.Back, colors)
            Return s
        End Function

        Private Shared Function ColorNo(ByVal c As Color, ByVal colors As List(Of Integer)) As Integer
            Dim i = colors.IndexOf(c.ToArgb())
            If i < 0 Then colors.Add(c.ToArgb()) : i = colors.Count - 1
            Return i + 1
        End Function

        Private Shared Function ParaProps(ByVal f As Fmt, ByVal view As Boolean, ByVal fonts As List(Of String)) As String
            Dim s = If(view OrElse f.Style = 0, "", "\s" & f.Style)
            s &= {"", "\qc", "\qr", "\qj"}(Math.Max(0, Math.Min(f.Align, 3)))
            If view Then Return s
            If f.LeftInd <> 0 Then s &= "\li" & f.LeftInd
            If f.RightInd <> 0 Then s &= "\ri" & f.RightInd
            If f.FirstInd <> 0 Then s &= "\fi" & f.FirstInd
            If f.SpBefore <> 0 Then s &= "\sb" & f.SpBefore
            If f.SpAfter <> 0 Then s &= "\sa" & f.SpAfter
            If f.LineSp <> 0 Then s &= "\sl" & f.LineSp & "\slmult0"
            If f.List > 0 Then s &= "\ls" & f.List & "\ilvl" & f.Level
            If f.Bullet = 1 Then s &= "{\*\pn\pnlvlblt{\pntxtb\'b7}}"
            If f.Bullet = 2 Then s &= "{\*\pn\pnlvlbody\pndec\pnstart1{\pntxta .}}"
            If f.PageBreak Then s &= "\pagebb"
            If f.Table <> 0 Then s &= "\intbl"
            Return s
        End Function

        Private Shared Function SectProps(ByVal f As Fmt) As String
            Return If(f.Landscape, "\lndscpsxn\pgwsxn15840\pghsxn12240", "\pgwsxn12240\pghsxn15840") &
                "\marglsxn" & f.MarL & "\margrsxn" & f.MarR & "\margtsxn" & f.MarT & "\margbsxn" & f.MarB
        End Function

        Private Shared Function Esc(ByVal s As String) As String
            Dim o As New StringBuilder
            For Each ch In s
                Select Case ch
                    Case "\"c, "{"c, "}"c : o.Append("\" & ch)
                    Case vbTab(0) : o.Append("\tab ")
                    Case LF : o.Append("\line ")
                    Case Else
                        If AscW(ch) > 127 OrElse AscW(ch) < 32 Then o.Append("\u" & CShort(If(AscW(ch) > 32767, AscW(ch) - 65536, AscW(ch))) & "?") Else o.Append(ch)
                End Select
            Next
            Return o.ToString()
        End Function

        ''' <summary>The number or bullet text of each listed paragraph, by line.</summary>
        Friend Function ListNumbers(ByVal d As TDoc) As Dictionary(Of Integer, String)
            Dim res As New Dictionary(Of Integer, String), counts As New Dictionary(Of Integer, Integer()), run = 0
            For line = 0 To d.Lines - 1
                Dim f = _formats(d.Formats(d.MarkAt(line)))
                If f.List > 0 Then
                    ' The paragraphs of every override of one list number on together.
                    Dim list As Integer = If(f.List <= _listOverrides.Count, _listOverrides(f.List - 1), -f.List)
                    If Not counts.ContainsKey(list) Then counts(list) = New Integer(8) {}
                    Dim c = counts(list), lv = Math.Max(0, Math.Min(8, f.Level))
                    c(lv) += 1
                    For k = lv + 1 To 8
                        c(k) = 0
                    Next
                    Dim t = ListTemplate(f.List, lv)
                    For k = 1 To 9
                        t = t.Replace("~" & k & "~", Math.Max(1, c(k - 1)).ToString())
                    Next
                    res(line) = t
                    run = 0
                ElseIf f.Bullet = 1 Then
                    res(line) = ChrW(8226)
                ElseIf f.Bullet = 2 Then
                    run += 1
                    res(line) = run & "."
                Else
                    run = 0
                End If
            Next
            Return res
        End Function

        Private Function ListTemplate(ByVal orId As Integer, ByVal level As Integer) As String
            If orId <= _listOverrides.Count Then
                Dim lst = _listOverrides(orId - 1)
                If lst > 0 AndAlso lst <= _lists.Count AndAlso Not String.IsNullOrEmpty(_lists(lst - 1)(level)) Then Return _lists(lst - 1)(level)
            End If
            Dim t = "~1~"
            For k = 2 To level + 1
                t &= ".~" & k & "~"
            Next
            Return t
        End Function

        Private Function ToHtml() As String
            Return "<html><head><meta charset=""utf-8""></head><body>" & RtfPipe.Rtf.ToHtml(WriteRtf(_body, 0, _body.Text.Length, True, False)) & "</body></html>"
        End Function
#End Region

#Region "Reading"
        Friend Shared Function IsRtf(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso s.TrimStart().StartsWith("{\rtf", StringComparison.Ordinal)
        End Function

        ''' <summary>Reads RTF into text and format indexes of this control (styles and pictures join its tables).</summary>
        Private Class Reader
            Friend Class Target
                Public Text As New StringBuilder, Formats As New List(Of Integer), PendPage, PendSect As Boolean
            End Class
            Private Class Tables
                Public Fonts As New Dictionary(Of Integer, String), Colors As New List(Of Color), Styles As New Dictionary(Of Integer, Integer)
                Public Deff As Integer, Name As New StringBuilder, R, G, B As Integer, HaveRgb As Boolean
            End Class
            Private Class Field
                Public Inst As New StringBuilder, Emitted As Boolean
            End Class
            Private Class PicCtx
                Public Hex As New StringBuilder, Kind As String, Width, Height As Integer
            End Class
            Private Class St
                Public F As New Fmt, Tb As New Tables, Dest As String = "", Tg As Target, Fld As Field, Pic As PicCtx
                Public Uc As Integer = 1, InTbl, Star As Boolean, FontNo, StyleNo As Integer, Buf As StringBuilder
                Function Clone() As St
                    Dim c = DirectCast(MemberwiseClone(), St)
                    c.F = F.Clone()
                    Return c
                End Function
            End Class

            Private ReadOnly _t As Tern, _s As String
            Private _i, _tbl, _row, _col, _ver, _cacheVer, _cacheIdx As Integer, _inTbl, _sawRtf As Boolean, _cacheSt As St
            Public Body As New Target, Header, Footer As Target, Last As Fmt

            Sub New(ByVal t As Tern, ByVal s As String)
                _t = t : _s = s
                Parse()
            End Sub

            Private Sub Parse()
                Dim st As New St With {.Tg = Body}
                st.F.Size = 12
                Dim stack As New Stack(Of St)
                While _i < _s.Length
                    Dim c = _s(_i)
                    If c = "{"c Then
                        _i += 1
                        stack.Push(st)
                        st = st.Clone()
                        If st.Dest = "stylesheet" Then st.Dest = "style" : st.Buf = New StringBuilder : st.F = New Fmt : st.StyleNo = 0
                    ElseIf c = "}"c Then
                        _i += 1
                        If stack.Count = 0 Then Exit While
                        Dim p = stack.Pop()
                        EndGroup(st, p)
                        st = p
                    ElseIf c = "\"c Then
                        Control(st)
                    Else
                        _i += 1
                        If c <> vbCr(0) AndAlso c <> LF Then Txt(st, c)
                    End If
                End While
                Last = st.F
            End Sub

            Private Sub EndGroup(ByVal st As St, ByVal p As St)
                If st.Dest = p.Dest Then Return
                Select Case st.Dest
                    Case "style"
                        Dim name = st.Buf.ToString().Trim().TrimEnd(";"c).Trim()
                        If name <> "" Then st.Tb.Styles(st.StyleNo) = _t.StyleFromRtf(name, st.F)
                    Case "pict"
                        If st.Pic.Kind IsNot Nothing AndAlso st.Pic.Hex.Length > 1 Then
                            Dim h = st.Pic.Hex.ToString(), bytes(h.Length \ 2 - 1) As Byte
                            For k = 0 To bytes.Length - 1
                                bytes(k) = Convert.ToByte(h.Substring(k * 2, 2), 16)
                            Next
                            Dim f = p.F.CharOnly()
                            f.Pict = _t.AddPic(New Pic With {.Data = bytes, .Kind = st.Pic.Kind, .Width = st.Pic.Width, .Height = st.Pic.Height})
                            Add(p.Tg, ChrW(&HFFFC), _t.Intern(f))
                        End If
                    Case "field"
                        Dim inst = FieldInst(st.Fld)
                        If Not st.Fld.Emitted AndAlso inst IsNot Nothing AndAlso Not inst.StartsWith("HYPERLINK") Then
                            Dim f = p.F.CharOnly()
                            f.Field = inst
                            For Each ch In If(inst = "PAGE", "#", ChrW(171) & inst.Substring(inst.IndexOf(" "c) + 1) & ChrW(187))
                                Add(p.Tg, ch, _t.Intern(f))
                            Next
                        End If
                    Case "header" : Header = st.Tg
                    Case "footer" : Footer = st.Tg
                    Case "pn" : p.F.Bullet = st.F.Bullet
                End Select
            End Sub

            Private Sub Control(ByVal st As St)
                _i += 1
                If _i >= _s.Length Then Return
                Dim c = _s(_i)
                If Not Char.IsLetter(c) Then
                    _i += 1
                    Select Case c
                        Case "'"c
                            If _i + 2 <= _s.Length AndAlso Uri.IsHexDigit(_s(_i)) AndAlso Uri.IsHexDigit(_s(_i + 1)) Then
                                Dim v = Convert.ToByte(_s.Substring(_i, 2), 16)
                                _i += 2
                                Txt(st, If(v < 128, ChrW(v), Ansi.GetString(New Byte() {v})(0)))
                            End If
                        Case "\"c, "{"c, "}"c : Txt(st, c)
                        Case "~"c : Txt(st, ChrW(160))
                        Case "_"c : Txt(st, "-"c)
                        Case "*"c : st.Star = True
                        Case vbCr(0), LF : Word(st, "par", 0, False)
                    End Select
                    Return
                End If
                Dim s0 = _i
                While _i < _s.Length AndAlso Char.IsLetter(_s(_i))
                    _i += 1
                End While
                Dim w = _s.Substring(s0, _i - s0), neg = False, hasP = False, p As Long = 0
                If _i < _s.Length AndAlso _s(_i) = "-"c Then neg = True : _i += 1
                While _i < _s.Length AndAlso Char.IsDigit(_s(_i))
                    If p < 100000000 Then p = p * 10 + AscW(_s(_i)) - 48
                    hasP = True : _i += 1
                End While
                If _i < _s.Length AndAlso _s(_i) = " "c Then _i += 1
                Word(st, w, CInt(If(neg, -p, p)), hasP)
            End Sub

            Private Sub Word(ByVal st As St, ByVal w As String, ByVal p As Integer, ByVal hasP As Boolean)
                If w = "bin" Then _i += Math.Max(0, p) : Return
                If st.Dest = "skip" Then Return
                _ver += 1
                Dim star = st.Star, isOn = Not hasP OrElse p <> 0
                st.Star = False
                Dim f = st.F
                Select Case w
                    Case "rtf"
                        If _sawRtf Then st.Tb = New Tables
                        _sawRtf = True
                    Case "fonttbl" : st.Dest = "fonttbl"
                    Case "colortbl" : st.Dest = "colortbl"
                    Case "stylesheet" : st.Dest = "stylesheet"
                    Case "pict" : st.Dest = "pict" : st.Pic = New PicCtx
                    Case "field" : st.Dest = "field" : st.Fld = New Field
                    Case "fldinst" : st.Dest = "fldinst"
                    Case "fldrslt" : st.Dest = ""
                    Case "header", "headerl", "headerr", "headerf", "footer", "footerl", "footerr", "footerf"
                        st.Dest = If(w.StartsWith("h"), "header", "footer") : st.Tg = New Target
                    Case "pn" : st.Dest = "pn"
                    Case "shppict", "shprslt", "result", "fldrslts" ' content kept
                    Case "info", "listtable", "listoverridetable", "listtext", "pntext", "nonshppict", "shpinst", "footnote", "objdata", "themedata",
                         "colorschememapping", "latentstyles", "datastore", "xmlnstbl", "rsidtbl", "generator", "bkmkstart", "bkmkend",
                         "pgdsctbl", "mmathPr", "filetbl", "revtbl", "xe", "tc", "annotation", "atnid", "atnauthor", "falt", "panose", "background"
                        st.Dest = "skip"
                    Case "deff" : st.Tb.Deff = p
                    Case "par", "line" : Par(st, False)
                    Case "cell" : Par(st, True)
                    Case "row" : _row += 1 : _col = 0
                    Case "trowd"
                        If Not _inTbl Then _tbl = _t.NewTableId() : _row = 0 : _col = 0 : _inTbl = True
                    Case "page", "sect"
                        If st.Dest <> "" AndAlso st.Dest <> "header" AndAlso st.Dest <> "footer" Then Return
                        If st.Tg.Text.Length > 0 AndAlso st.Tg.Text(st.Tg.Text.Length - 1) <> LF Then Par(st, False)
                        If w = "page" Then st.Tg.PendPage = True Else st.Tg.PendSect = True
                    Case "tab" : Txt(st, vbTab(0))
                    Case "emdash" : Txt(st, ChrW(8212))
                    Case "endash" : Txt(st, ChrW(8211))
                    Case "bullet" : Txt(st, ChrW(8226))
                    Case "lquote" : Txt(st, ChrW(8216))
                    Case "rquote" : Txt(st, ChrW(8217))
                    Case "ldblquote" : Txt(st, ChrW(8220))
                    Case "rdblquote" : Txt(st, ChrW(8221))
                    Case "u"
                        Txt(st, ChrW(p And &HFFFF))
                        For k = 1 To st.Uc ' skip the stand-in characters
                            If _i < _s.Length AndAlso _s(_i) = "\"c AndAlso _i + 1 < _s.Length AndAlso _s(_i + 1) = "'"c Then
                                _i += 4
                            ElseIf _i < _s.Length AndAlso _s(_i) <> "\"c AndAlso _s(_i) <> "{"c AndAlso _s(_i) <> "}"c Then
                                _i += 1
                            End If
                        Next
                    Case "uc" : st.Uc = p
                    Case "chpgn"
                        Dim g = f.CharOnly()
                        g.Field = "PAGE"
                        Add(st.Tg, "#"c, _t.Intern(g))
                    Case "plain"
                        Dim nf As New Fmt With {.Size = 12}
                        nf.TakePara(f) : nf.Style = f.Style : nf.PageBreak = f.PageBreak : nf.Landscape = f.Landscape
                        nf.MarL = f.MarL : nf.MarR = f.MarR : nf.MarT = f.MarT : nf.MarB = f.MarB
                        If st.Tb.Fonts.ContainsKey(st.Tb.Deff) Then nf.Font = st.Tb.Fonts(st.Tb.Deff)
                        st.F = nf
                    Case "b" : SetBit(f, 2, isOn)
                    Case "i" : SetBit(f, 4, isOn)
                    Case "ul", "uld", "uldb", "ulw" : SetBit(f, 1, isOn)
                    Case "ulnone" : SetBit(f, 1, False)
                    Case "strike" : SetBit(f, 8, isOn)
                    Case "protect" : SetBit(f, 512, isOn)
                    Case "tegrey" : SetBit(f, 256, isOn)
                    Case "f"
                        If st.Dest = "fonttbl" Then
                            st.FontNo = p
                        ElseIf st.Tb.Fonts.ContainsKey(p) Then
                            f.Font = st.Tb.Fonts(p)
                        End If
                    Case "fs" : If p > 0 Then f.Size = p / 2.0F
                    Case "cf" : f.Fore = ColorOf(st, p)
                    Case "cb", "highlight", "chcbpat" : f.Back = ColorOf(st, p)
                    Case "red" : st.Tb.R = p : st.Tb.HaveRgb = True
                    Case "green" : st.Tb.G = p : st.Tb.HaveRgb = True
                    Case "blue" : st.Tb.B = p : st.Tb.HaveRgb = True
                    Case "pard"
                        f.TakePara(New Fmt) : f.Style = 0 : f.PageBreak = False : st.InTbl = False
                    Case "ql" : f.Align = 0
                    Case "qc" : f.Align = 1
                    Case "qr" : f.Align = 2
                    Case "qj" : f.Align = 3
                    Case "li" : f.LeftInd = p
                    Case "ri" : f.RightInd = p
                    Case "fi" : f.FirstInd = p
                    Case "sb" : f.SpBefore = p
                    Case "sa" : f.SpAfter = p
                    Case "sl" : f.LineSp = p
                    Case "s"
                        If st.Dest = "style" Then
                            st.StyleNo = p
                        ElseIf st.Tb.Styles.ContainsKey(p) Then
                            f.Style = st.Tb.Styles(p)
                        End If
                    Case "ls" : f.List = p
                    Case "ilvl" : f.Level = p
                    Case "pnlvlblt" : f.Bullet = 1
                    Case "pnlvlbody" : f.Bullet = 2
                    Case "pagebb" : f.PageBreak = True
                    Case "intbl" : st.InTbl = True
                    Case "sectd" : f.Landscape = False
                    Case "lndscpsxn", "landscape" : f.Landscape = True
                    Case "margl", "marglsxn" : f.MarL = p
                    Case "margr", "margrsxn" : f.MarR = p
                    Case "margt", "margtsxn" : f.MarT = p
                    Case "margb", "margbsxn" : f.MarB = p
                    Case "pngblip" : If st.Pic IsNot Nothing Then st.Pic.Kind = "png"
                    Case "jpegblip" : If st.Pic IsNot Nothing Then st.Pic.Kind = "jpeg"
                    Case "emfblip" : If st.Pic IsNot Nothing Then st.Pic.Kind = "emf"
                    Case "wmetafile" : If st.Pic IsNot Nothing Then st.Pic.Kind = "wmf"
                    Case "picwgoal" : If st.Pic IsNot Nothing Then st.Pic.Width = p
                    Case "pichgoal" : If st.Pic IsNot Nothing Then st.Pic.Height = p
                    Case Else
                        If star Then st.Dest = "skip"
                End Select
            End Sub

            Private Shared Sub SetBit(ByVal f As Fmt, ByVal bit As Integer, ByVal isOn As Boolean)
                f.Bits = If(isOn, f.Bits Or bit, f.Bits And Not bit)
            End Sub

            Private Shared Function ColorOf(ByVal st As St, ByVal n As Integer) As Color
                Return If(n > 0 AndAlso n < st.Tb.Colors.Count, st.Tb.Colors(n), Color.Empty)
            End Function

            Private Sub Txt(ByVal st As St, ByVal c As Char)
                Select Case st.Dest
                    Case "", "header", "footer"
                        If st Is _cacheSt AndAlso _ver = _cacheVer Then Add(st.Tg, c, _cacheIdx) : Return
                        Dim f = st.F.CharOnly()
                        If st.Fld IsNot Nothing Then
                            Dim inst = FieldInst(st.Fld)
                            If inst IsNot Nothing AndAlso inst.StartsWith("HYPERLINK") Then
                                f.Link = inst.Substring(9).Trim().Trim(""""c)
                            Else
                                f.Field = inst
                            End If
                            st.Fld.Emitted = True
                        End If
                        _cacheSt = st : _cacheVer = _ver : _cacheIdx = _t.Intern(f)
                        Add(st.Tg, c, _cacheIdx)
                    Case "fonttbl"
                        If c = ";"c Then st.Tb.Fonts(st.FontNo) = st.Tb.Name.ToString().Trim() : st.Tb.Name.Clear() Else st.Tb.Name.Append(c)
                    Case "colortbl"
                        If c = ";"c Then
                            st.Tb.Colors.Add(If(st.Tb.HaveRgb, Color.FromArgb(st.Tb.R, st.Tb.G, st.Tb.B), Color.Empty))
                            st.Tb.HaveRgb = False : st.Tb.R = 0 : st.Tb.G = 0 : st.Tb.B = 0
                        End If
                    Case "style" : st.Buf.Append(c)
                    Case "fldinst" : st.Fld.Inst.Append(c)
                    Case "pict" : If Uri.IsHexDigit(c) Then st.Pic.Hex.Append(c)
                End Select
            End Sub

            ''' <summary>The field instruction as kept in a format: HYPERLINK "x", MERGEFIELD name, PAGE, or the
            ''' program's own name; Nothing for fields whose result is plain text (TOC, REF...).</summary>
            Private Shared Function FieldInst(ByVal fl As Field) As String
                Dim s = fl.Inst.ToString().Trim()
                Dim w = s.Split(" "c)(0).ToUpperInvariant()
                Select Case w
                    Case "HYPERLINK" : Return s
                    Case "MERGEFIELD" : Return "MERGEFIELD " & s.Substring(10).Trim().Split(" "c)(0).Trim(""""c)
                    Case "PAGE" : Return "PAGE"
                    Case "", "TOC", "REF", "PAGEREF", "SEQ", "DATE", "TIME", "NUMPAGES", "INCLUDEPICTURE", "SYMBOL", "FORMTEXT", "EQ" : Return Nothing
                    Case Else : Return s
                End Select
            End Function

            Private Sub Par(ByVal st As St, ByVal cell As Boolean)
                If st.Dest <> "" AndAlso st.Dest <> "header" AndAlso st.Dest <> "footer" Then Return
                Dim f = st.F.Clone(), tg = st.Tg
                f.Link = Nothing : f.Field = Nothing : f.Pict = 0
                If tg.PendPage Then f.PageBreak = True : tg.PendPage = False
                If tg.PendSect Then f.SectBreak = True : tg.PendSect = False
                If st.InTbl OrElse cell Then
                    If Not _inTbl Then _tbl = _t.NewTableId() : _row = 0 : _col = 0 : _inTbl = True
                    f.Table = _tbl : f.Row = _row : f.Col = _col
                Else
                    _inTbl = False
                End If
                Add(tg, LF, _t.Intern(f))
                If cell Then _col += 1
            End Sub

            Private Shared Sub Add(ByVal tg As Target, ByVal c As Char, ByVal fi As Integer)
                tg.Text.Append(c)
                tg.Formats.Add(fi)
            End Sub

            Private Shared ReadOnly Ansi As Encoding = GetAnsi()
            Private Shared Function GetAnsi() As Encoding
                Try
                    Return Encoding.GetEncoding(1252)
                Catch
                    Return Encoding.GetEncoding(28591)
                End Try
            End Function
        End Class
#End Region
    End Class
End Namespace
